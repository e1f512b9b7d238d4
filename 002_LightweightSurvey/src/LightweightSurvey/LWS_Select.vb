Imports Rhino
Imports Rhino.Commands
Imports Rhino.DocObjects
Imports Rhino.DocObjects.Tables
Imports Rhino.Input
Imports Rhino.Input.Custom
Imports Rhino.Geometry
Imports Rhino.UI
Imports LightweightSurvey.SelteRen
Imports System.Linq
Imports RhinoWindows

Namespace LightweightSurvey
''' <summary>
''' Command and shared helpers for picking MassPoints. Picking goes through GetMassPointObject,
''' optionally selects the picked objects in the document, and passes them back through ByRef
''' arguments.
''' </summary>
Public Class LWS_Select
    Inherits SelteRenCommand

    Public Overrides ReadOnly Property EnglishName As String
        Get
            Return "LWS_Select"
        End Get
    End Property

    Protected Overrides Function RunTkCommand(doc As RhinoDoc, mode As RunMode) As Result

        Dim MassPointObject As New List(Of RhinoObject)
        ' The list is filled by PickMassPoints, but the command itself uses only the returned
        ' status.
        Return PickMassPoints(doc, mode, MassPointObject, True)

    End Function

    Protected Overrides ReadOnly Property CommandContextHelpUrl As String
        Get
            Return "https://wiki.vendor.example/doku.php?id=start:plugins:lightweightsurvey:lws-usermanual#lws_select"
        End Get
    End Property

    ''' <summary>
    ''' Picks up to 1000 MassPoints. Returns Failure if picking is cancelled or fails, Nothing if
    ''' the user finishes without picking anything, and Success otherwise. MassPointObject is always
    ''' replaced by a new list, so it is empty unless Success is returned.
    ''' </summary>
    Public Shared Function PickMassPoints(ByVal doc As RhinoDoc,
                                     ByVal mode As RunMode,
                                     ByRef MassPointObject As List(Of RhinoObject),
                                     Optional ByVal SelectMassPoints As Boolean = True) As Result

        MassPointObject = New List(Of RhinoObject)

        Dim Go As New GetMassPointObject

        Go.SetCommandPrompt("Please select a MassPoint")
        ' Objects that are already selected when the command starts are accepted as the pick.
        Go.EnablePreSelect(True, False)
        Go.SubObjectSelect = False

        ' A minimum of 0 lets the user press Enter without picking anything; the ObjectCount test
        ' below turns that into Result.Nothing.
        Go.GetMultiple(0, 1000)
        If Go.CommandResult <> Result.Success Then
            Return Result.Failure
        End If

        If Go.ObjectCount = 0 Then
            Return Result.Nothing
        End If

        For i As Integer = 0 To Go.ObjectCount - 1

            ' The object reference from the getter is selected in the document only when
            ' SelectMassPoints is True. The object is added to the list either way.
            If SelectMassPoints Then doc.Objects.Select(Go.Object(i), True, True, True, True, True, False)
            MassPointObject.Add(Go.Object(i).Object())

        Next

        Return Result.Success
    End Function

    ''' <summary>
    ''' Resolves exactly one MassPoint. A single pick is returned directly. With several picks, the
    ''' user chooses one by its annotation text in a list dialog. MassPointObject stays Nothing on
    ''' every path except Success.
    ''' </summary>
    Public Shared Function PickOneMassPoint(ByVal doc As RhinoDoc,
                                            ByVal mode As RunMode,
                                            ByRef MassPointObject As RhinoObject,
                                            Optional ByVal SelectMassPoint As Boolean = True) As Result
        ' The plug-in instance is looked up by its Guid so that annotation texts can be built with
        ' it below.
        Dim LWSPlugin As LightweightSurveyPlugIn = Rhino.PlugIns.PlugIn.Find(New Guid("d754b94b-d5b3-42dc-9a0a-de67bb76911d"))
        MassPointObject = Nothing

        Dim Go As New GetMassPointObject

        Go.SetCommandPrompt("Please select a MassPoint")
        Go.EnablePreSelect(True, False)
        Go.SubObjectSelect = False

        Go.GetMultiple(0, 1000)
        If Go.CommandResult <> Result.Success Then
            Return Result.Failure
        End If

        If Go.ObjectCount = 0 Then
            Return Result.Nothing
        End If

        If Go.ObjectCount = 1 Then
            If SelectMassPoint Then doc.Objects.Select(Go.Object(0), True, True, True, True, True, False)
            MassPointObject = Go.Object(0).Object()
            Return Result.Success
        End If


        ' Each picked point is described by its annotation text so the user can tell the points
        ' apart in the choice form.
        If Go.ObjectCount > 1 Then
            Dim AnnotationText As New List(Of String)
            For i As Integer = 0 To Go.ObjectCount - 1
                AnnotationText.Add(LWS_Common.GetAnnotationText(Go.Object(i).Object(), LWSPlugin, doc))
            Next

            Dim LWS_SelectChoicesForm1 As New LWS_SelectChoicesForm(LWS_SelectChoicesForm.OptionListType.ListOfString,
                                                                        My.Resources.LogoLWS_v3,
                                                                        "Which MassPoint do you want to select?",
                                                                        AnnotationText, False, -1, False, 120, 0.0)
            LWS_SelectChoicesForm1.ShowDialog(RhinoWinApp.MainWindow)
            LWS_SelectChoicesForm1.Dispose()

            ' Only the form's Failure status is treated as a cancel. Any other status continues to
            ' the text match using ResultStr.
            If LWS_SelectChoicesForm1.ResultStatus = LWS_SelectChoicesForm.GOF_Result.Failure Then
                Return Result.Failure
            End If

            For i As Integer = 0 To Go.ObjectCount - 1
                ' The choice is mapped back to an object by comparing texts in pick order. If two
                ' points share the same annotation text, the first of them is returned.
                If LWS_Common.GetAnnotationText(Go.Object(i).Object(), LWSPlugin, doc) = LWS_SelectChoicesForm1.ResultStr Then
                    If SelectMassPoint Then doc.Objects.Select(Go.Object(i), True, True, True, True, True, False)
                    MassPointObject = Go.Object(i).Object()
                    Return Result.Success
                End If
            Next

            ' Reached when the chosen text matches none of the picked points.
            Return Result.Failure
        End If

        Return Result.Failure
    End Function

    ''' <summary>
    ''' Earlier single-pick variant. It uses Get instead of GetMultiple, so there is no empty-pick
    ''' or multiple-pick handling; success is assumed to mean one object at index 0.
    ''' </summary>
    <Obsolete("Obsolete command")>
    Public Shared Function PickMassPoint(ByVal doc As RhinoDoc,
                                         ByVal mode As RunMode,
                                         ByRef MassPointObject As RhinoObject,
                                         Optional ByVal SelectMassPoint As Boolean = True) As Result

        MassPointObject = Nothing
        Dim Go As New GetMassPointObject
        Go.SetCommandPrompt("Please select a MassPoint")
        Go.EnablePreSelect(True, False)
        Go.SubObjectSelect = False

        Go.Get()
        If Go.CommandResult <> Result.Success Then
            Return Result.Failure
        End If

        If SelectMassPoint Then doc.Objects.Select(Go.Object(0), True, True, True, True, True, False)
        MassPointObject = Go.Object(0).Object()

        Return Result.Success
    End Function

End Class

End Namespace
