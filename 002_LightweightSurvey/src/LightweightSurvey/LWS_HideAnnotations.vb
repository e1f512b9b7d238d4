' Turns annotation display off by storing False under the plugin setting AnnotationsVisible and
' then redrawing the document's views.
Imports Rhino
Imports Rhino.Commands

Namespace LightweightSurvey
<System.Runtime.InteropServices.Guid("168f7a99-f352-42b6-b7ac-256b07b06173")>
Public Class LWS_HideAnnotations
    Inherits SelteRen.SelteRenCommand

    Public Overrides ReadOnly Property EnglishName As String
        Get
            Return "LWS_HideAnnotations"
        End Get
    End Property

    Protected Overrides ReadOnly Property CommandContextHelpUrl As String
        Get
            Return "https://wiki.selteren.example/doku.php?id=start:plugins:lightweightsurvey:lws-usermanual#lws_hideannotations"
        End Get
    End Property

    Protected Overrides Function RunTkCommand(doc As RhinoDoc, mode As RunMode) As Result
        ' The plugin instance is found by its fixed id to reach its settings; the cast assumes
        ' that id belongs to LightweightSurveyPlugIn.
        Dim LWS_Plugin = DirectCast(Rhino.PlugIns.PlugIn.Find(New Guid("d754b94b-d5b3-42dc-9a0a-de67bb76911d")), LightweightSurveyPlugIn)


        LWS_Plugin.Settings.SetBool("AnnotationsVisible", False)
        ' The views are repainted after the setting changes.
        doc.Views.Redraw()
        Return Commands.Result.Success
    End Function
End Class
End Namespace
