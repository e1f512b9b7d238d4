' Adds one mass point to the model. It makes sure the survey layers exist, refuses to run without
' a registered deck, lets the user pick a location, then collects the point's parameters in a
' modal form. The point gets the picked X and Y and the Z typed in the form, and goes on the mass
' point layer of the current deck. RunTkCommand only forwards to the shared AddMassPoint, which
' other code can call with DisplayHelper set.
Imports Rhino
Imports Rhino.Commands
Imports Rhino.DocObjects
Imports Rhino.Geometry
Imports Rhino.Input
Imports Rhino.Input.Custom
Imports Rhino.PlugIns
Imports Rhino.Runtime.InProcess
Imports LightweightSurvey.SelteRen
Imports LightweightSurvey.SelteRen.SelteRen_DotNetFunctions


Namespace LightweightSurvey
<System.Runtime.InteropServices.Guid("c0979c54-a8f8-48db-a042-5db44e570c42")> _
Public Class LWS_AddMassPointCommand
    Inherits SelteRenCommand

    Public Overrides ReadOnly Property EnglishName As String
        Get
            Return "LWS_AddMassPoint"
        End Get
    End Property

    Protected Overrides ReadOnly Property CommandContextHelpUrl As String
        Get
            Return "https://wiki.selteren.example/doku.php?id=start:plugins:lightweightsurvey:lws-usermanual#lws_addmasspoint"
        End Get
    End Property

    Protected Overrides Function RunTkCommand(doc As RhinoDoc, mode As RunMode) As Result

        Return AddMassPoint(doc, mode, CType(Me.PlugIn, LightweightSurveyPlugIn), False)

    End Function

    Public Shared Function AddMassPoint(doc As RhinoDoc, mode As RunMode, LWS_Plugin As LightweightSurveyPlugIn, DisplayHelper As Boolean) As Result
        'Get the corresponding LWS layers (Add them if missing)
        LWS_Common.SetLWSLayers("AddMassPoint()", doc)

        ' With no deck there is no mass point layer to put the point on, so the command stops
        ' here.
        If LWS_DeckLayerData.GetDecks(doc).Count = 0 Then
            RhinoApp.WriteLine("Cancelled - No decks detected... Register your project's decks from the option form or using the wizard.")
            Return Commands.Result.Cancel
        End If

        Dim loc As New Point3d
        Dim length1 As Double = 0
        Dim length2 As Double = 0


        Dim CustomGetLocation As New LwsUtilities.CustomGet

        Dim res = CustomGetLocation.CustomGetLocation(loc, length1, length2, doc.ModelUnitSystem, DisplayHelper,LWS_Plugin)

        ' A cancelled or failed pick ends the command with Nothing, not Cancel, and nothing is
        ' added.
        If res <> Result.Success Then Return Commands.Result.[Nothing]

        Dim MpForm As New LWS_SetMassPointsParamsForm(doc, False, LWS_Plugin.Settings.GetBool("OptHideKeyBoard",False))

        If Not MpForm.ShowDialog(RhinoWindows.RhinoWinApp.MainWindow) = Windows.Forms.DialogResult.OK Then
            Return Commands.Result.Failure
        End If
        ' The keyboard visibility chosen in the form is saved so the next form opens the same way;
        ' it is saved only after OK.
        LWS_Plugin.Settings.SetBool("OptHideKeyBoard", MpForm.KeyBoardHidden)

        Dim MPlayer As Integer = LWS_DeckLayerData.GetCurrentDeckLayerData(doc).MassPointLayerIndex(doc)

        loc.Z = MpForm.EditedMassPointZLocation

        MassPointData.AddMassPointObject(doc, MpForm.EditedMassPointData, loc, MPlayer)
        Return Commands.Result.Success


    End Function

End Class
End Namespace
