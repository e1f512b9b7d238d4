Imports Rhino
Imports Rhino.Commands
Imports Rhino.DocObjects
Imports Rhino.DocObjects.Tables
Imports Rhino.Input
Imports Rhino.Input.Custom
Imports Rhino.Geometry
Imports Rhino.UI
Imports LightweightSurvey.SelteRen
Imports LightweightSurvey.MySQL

Namespace LightweightSurvey
''' <summary>
''' Command that opens the project options form for the active document.
''' </summary>
Public Class LWS_Options
    Inherits SelteRenCommand

    Public Overrides ReadOnly Property EnglishName As String
        Get
            Return "LWS_Options"
        End Get
    End Property

    Protected Overrides Function RunTkCommand(doc As RhinoDoc, mode As RunMode) As Result

        ' doc.Name is empty until the document has been saved, and project setup is refused in
        ' that case.
        If String.IsNullOrEmpty(doc.Name) Then
            Rhino.UI.Dialogs.ShowMessage("The document needs to be saved to hard drive before setting up a LWS project.", "Cancel", ShowMessageButton.OK, ShowMessageIcon.Exclamation)
            Return Result.Cancel
        End If

        ' The form is shown semi-modally, and the command reports Success whatever the user then
        ' does in it.
        Rhino.UI.Dialogs.ShowSemiModal(New LWS_OptionsForm(doc))

        Return Result.Success
    End Function

    Protected Overrides ReadOnly Property CommandContextHelpUrl As String
        Get
            Return "https://wiki.vendor.example/doku.php?id=start:plugins:lightweightsurvey:lws-usermanual#lws_options"
        End Get
    End Property

End Class
End Namespace
