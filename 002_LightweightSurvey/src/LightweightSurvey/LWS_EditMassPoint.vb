Imports Rhino
Imports Rhino.Commands
Imports Rhino.DocObjects
Imports Rhino.DocObjects.Tables
Imports Rhino.Input
Imports Rhino.Input.Custom
Imports Rhino.Geometry
Imports Rhino.UI.Controls
Imports Rhino.UI.Dialogs
Imports Rhino.UI
Imports LightweightSurvey.SelteRen
Imports RhinoWindows

Namespace LightweightSurvey
''' <summary>
''' Command that lets the user pick one MassPoint and then edit or delete it through a dialog. An
''' edit is applied by deleting the old point object and its annotation and adding a new MassPoint
''' built from the dialog's data.
''' </summary>
Public Class LWS_EditMassPoint
    Inherits SelteRenCommand

    Public Overrides ReadOnly Property EnglishName As String
        Get
            Return "LWS_EditMassPoint"
        End Get
    End Property

    Protected Overrides Function RunTkCommand(doc As RhinoDoc, mode As RunMode) As Result

        Dim CurrentMassPointToSelect As RhinoObject = Nothing
        ' The pick result is not checked here: the object, which may still be Nothing, is passed
        ' on and validated inside EditMassPoint2.
        LWS_Select.PickOneMassPoint(doc, RunMode.Interactive, CurrentMassPointToSelect, True)

        Dim LWS_plugin As LightweightSurveyPlugIn = Me.PlugIn

        Return EditMassPoint2(doc, LWS_plugin, CurrentMassPointToSelect)

    End Function

    Protected Overrides ReadOnly Property CommandContextHelpUrl As String
        Get
            Return "https://wiki.vendor.example/doku.php?id=start:plugins:lightweightsurvey:lws-usermanual#lws_editmasspoint"
        End Get
    End Property

    ''' <summary>
    ''' Shared, so callers that already hold a MassPoint object can edit it without going through
    ''' picking. Returns Failure when the object is not a valid MassPoint or the dialog is not
    ''' closed with OK. Returns Success after either a removal or an edit.
    ''' </summary>
    Public Shared Function EditMassPoint2(doc As RhinoDoc, LWS_Plugin As LightweightSurveyPlugIn, MassPointObj As RhinoObject) As Result

        Dim MPPoint As Point = Nothing
        Dim MPData As MassPointData = Nothing

        ' CheckMassPoint fills MPPoint and MPData through its ByRef arguments. Only the Error
        ' status stops the command; any other status continues with the filled values.
        If MassPointData.CheckMassPoint(MassPointObj, MPPoint, MPData) = MassPointData.MassPointStatus.Error Then
            RhinoApp.WriteLine("LWS_EditMassPoint cancelled: Not a valid MassPoint")
            Return Result.Failure
        End If

        Dim MPLocation As Point3d = MPPoint.Location

        ' The last argument restores the keyboard-hidden choice saved by the previous edit, or
        ' False if it was never stored. It is written back right after the dialog closes.
        Dim LWS_SetMassPointsParamsForm1 As New LWS_SetMassPointsParamsForm(MPData, MPLocation, doc,
                                                                            LWS_Plugin.Settings.GetBool("OptHideKeyBoard", False))
        If LWS_SetMassPointsParamsForm1.ShowDialog(RhinoWinApp.MainWindow) <> DialogResult.OK Then Return Result.Failure

        '' Keep track of KeyBoard preferences
        LWS_Plugin.Settings.SetBool("OptHideKeyBoard", LWS_SetMassPointsParamsForm1.KeyBoardHidden)

        ' On removal the annotation is deleted first, then the point object, and the command ends
        ' before any new MassPoint is added.
        If LWS_SetMassPointsParamsForm1.MarkedForRemoval Then
            '' Delete Annotation
            doc.Objects.Delete(MPData.AnnotationID, True)
            '' Delete MassPoint object
            doc.Objects.Delete(MassPointObj)
            Return Result.Success
        End If

        '' Update Data
        Dim DeckLayerData As LWS_DeckLayerData = LWS_DeckLayerData.GetCurrentDeckLayerData(doc)

        ' Only Z is taken from the dialog; X and Y keep the picked point's values. For example, a
        ' point at (10, 5, 2) with 3.5 entered becomes (10, 5, 3.5). The replacement is added on
        ' the MassPoint layer of the current deck, read just before this step, which is not
        ' necessarily the layer of the deleted object.
        MPLocation.Z = LWS_SetMassPointsParamsForm1.EditedMassPointZLocation

        '' Delete Annotation
        doc.Objects.Delete(MPData.AnnotationID, True)
        '' Delete MassPoint object
        doc.Objects.Delete(MassPointObj)

        '' Add New MassPoint
        MassPointData.AddMassPointObject(doc, LWS_SetMassPointsParamsForm1.EditedMassPointData, MPLocation, DeckLayerData.MassPointLayerIndex(doc))

        ' GetPanel gives no LWS_ResultPanel when the panel is not available, so TryCast yields
        ' Nothing and the ?. call skips the refresh.
        Dim LWS_ResultPanel1 As LWS_ResultPanel = TryCast(Panels.GetPanel(LWS_ResultPanel.ID, doc), LWS_ResultPanel)
        LWS_ResultPanel1?.UpdateResults(doc)

        Dim LWS_SelectedMPPanel1 As LWS_SelectedMPPanel = TryCast(Panels.GetPanel(LWS_SelectedMPPanel.ID, doc), LWS_SelectedMPPanel)
        ' The selected-MassPoint panel is rebuilt from the document's current selection, not from
        ' the newly added object.
        LWS_SelectedMPPanel1?.UpdateDisplayFromMassPoint(MassPointData.GetSelectedMassPoints(doc), doc)

        Return Result.Success
    End Function

End Class
End Namespace
