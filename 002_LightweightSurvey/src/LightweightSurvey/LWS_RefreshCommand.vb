' Recolours the mass points from their type's multiplier and refreshes the result panel.
' RunTkCommand calls the shared FixDocument with console feedback on; other callers can pass
' Feedback as false to run it silently.
Imports System.Drawing
Imports Rhino
Imports Rhino.Commands
Imports Rhino.DocObjects
Imports Rhino.PlugIns
Imports Rhino.Runtime.InProcess
Imports Rhino.UI
Imports System.Runtime.InteropServices

Namespace LightweightSurvey
<Guid("5aa99fc0-20dd-44fd-97a7-4487e856fc5f")> _
Public Class LWS_RefreshCommand
        Inherits SelteRen.SelteRenCommand

        Public Overrides ReadOnly Property EnglishName As String
            Get
                Return "LWS_Refresh"
            End Get
        End Property

    Protected Overrides ReadOnly Property CommandContextHelpUrl As String
        Get
            Return "https://wiki.selteren.example/doku.php?id=start:plugins:lightweightsurvey:lws-usermanual#lws_refresh"
        End Get
    End Property

    Protected Overrides Function RunTkCommand(doc As RhinoDoc, mode As RunMode) As Result

            Return FixDocument(doc, True)

        End Function
    Public Shared Function FixDocument(doc As RhinoDoc, Feedback As Boolean) As Result
        LWS_Common.SetLWSLayers("LWS_Refresh", doc)

        ' The plugin is found by its fixed id to read the user's colour settings.
        Dim LWS_Plugin = DirectCast(PlugIn.Find(New Guid("d754b94b-d5b3-42dc-9a0a-de67bb76911d")), LightweightSurveyPlugIn)


        If Feedback Then RhinoApp.WriteLine("Updating every MassPoints' colors...")
        If Feedback Then RhinoApp.WriteLine("Checking every MassPoints' decks...")
        For Each MP In MassPointData.GetExistingMassPoints(doc, Nothing)

            ' The colour source is set to the object so that the ObjectColor assigned below is the
            ' one displayed.
            MP.Attributes.ColorSource = Rhino.DocObjects.ObjectColorSource.ColorFromObject
            Try
                Dim m = TryCast(MP.Geometry.UserData.Find(GetType(MassPointData)), MassPointData)
                If Not IsNothing(m) Then
                    ' The sign of the type's multiplier picks the colour: negative uses the
                    ' missing-mass setting (default 128,255,128), positive uses the excess-mass
                    ' setting (default 255,128,128), and zero gives black.
                    If m.MPType.Multiplier < 0 Then
                        MP.Attributes.ObjectColor = LWS_Plugin.Settings.GetColor("LWS_Setting_MissingMassColor", Color.FromArgb(128, 255, 128))
                    ElseIf m.MPType.Multiplier > 0 Then
                        MP.Attributes.ObjectColor = LWS_Plugin.Settings.GetColor("LWS_Setting_ExcessMassColor", Color.FromArgb(255, 128, 128))
                    Else
                        MP.Attributes.ObjectColor = Color.Black
                    End If
                    ' CommitChanges writes the new attributes back to the document object,
                    ' including the colour source set above.
                    MP.CommitChanges()
                Else
                    Return Commands.Result.Success
                End If
            Catch ex As Exception
            End Try


        Next

        ' The panel is refreshed only when one is found for this document.
        Dim resultPanel = TryCast(UI.Panels.GetPanel(LWS_ResultPanel.ID, doc), LWS_ResultPanel)

        If resultPanel IsNot Nothing Then
            If Feedback Then RhinoApp.WriteLine("Updating result panel...")
            resultPanel.UpdateResults(doc)
        End If

        Return Commands.Result.Success
    End Function
End Class
End Namespace
