Imports Rhino
Imports Rhino.Commands
Imports Rhino.DocObjects
Imports Rhino.DocObjects.Tables
Imports Rhino.Input
Imports Rhino.Input.Custom
Imports Rhino.Geometry
Imports Rhino.UI
Imports LightweightSurvey.SelteRen

Namespace LightweightSurvey
''' <summary>
''' Command registered under the name LWS_License. All of its behaviour comes from
''' SelteRen_Command_Template_License; this class only supplies the command name.
''' </summary>
Public Class LWS_License
    Inherits SelteRen_Command_Template_License

    Public Overrides ReadOnly Property EnglishName As String
        Get
            Return "LWS_License"
        End Get
    End Property

End Class
End Namespace
