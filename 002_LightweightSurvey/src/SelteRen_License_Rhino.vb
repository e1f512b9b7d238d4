Imports Rhino
Imports Rhino.Commands
Imports Rhino.DocObjects
Imports Rhino.DocObjects.Tables
Imports Rhino.Geometry
Imports Rhino.Input
Imports Rhino.Input.Custom
Imports LightweightSurvey.SelteRen
Imports System
Imports System.Net
Imports System.Net.NetworkInformation
Imports System.Text.RegularExpressions

''' <summary>
''' Helper that looks up the machine's public IPv4 address from an external web page.
''' </summary>
Module SelteRen_License_Rhino

    Public Function GetExternalIp() As String
        Try
            Dim externalip = New WebClient().DownloadString("http://checkip.dyndns.org/")
            ' Takes the first dotted group of 1 to 3 digits found in the page. If nothing matches,
            ' the index access throws, and the Catch turns that, like any other failure, into
            ' "Unknown".
            externalip = (New Regex("\d{1,3}\.\d{1,3}\.\d{1,3}\.\d{1,3}")).Matches(externalip)(0).ToString()
            Return externalip
        Catch
            Return "Unknown"
        End Try
    End Function

End Module
