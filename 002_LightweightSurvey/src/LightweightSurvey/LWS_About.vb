Namespace LightweightSurvey
''' <summary>
''' About box command; all its behaviour comes from SelteRen_Command_Template_About.
''' </summary>
<System.Runtime.InteropServices.Guid("69fd93a7-104e-46f8-afe2-1d85112f73f1")> _
Public Class LWS_About
    Inherits  SelteRen.SelteRen_Command_Template_About

    Public Overrides ReadOnly Property EnglishName As String
        Get
            Return "LWS_About"
        End Get
    End Property
End Class
End Namespace
