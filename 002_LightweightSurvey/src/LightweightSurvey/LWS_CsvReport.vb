' Exports the mass point report as semicolon-separated text. RunTkCommand builds the report table
' from the mass point data, converts it to text and writes it to a file. Scripted runs write
' beside the saved model without asking, and interactive runs ask for a path through a save
' dialog. The file name is derived from the model name, so a model called Hull.3dm gives
' LWS-Report_Hull.csv.
Imports System.Runtime.CompilerServices
Imports Rhino
Imports Rhino.Commands
Imports Rhino.DocObjects
Imports Rhino.Geometry
Imports Rhino.Input
Imports Rhino.Input.Custom
Imports Rhino.UI
Imports Rhino.PlugIns
Imports System.Diagnostics
Imports Newtonsoft.Json
Imports System.IO

#Disable Warning BC42105 ' Function doesn't return a value on all code paths
Imports Rhino.Runtime.InProcess
Imports BriveRo
Imports Rhino.NodeInCode
Imports System.Data
Imports System.Windows.Forms
Imports LightweightSurvey.SelteRen.SelteRen_DotNetFunctions
Imports LightweightSurvey.SelteRen
Imports Rhino.UI.Dialogs
Imports System.ComponentModel
Namespace LightweightSurvey
<System.Runtime.InteropServices.Guid("1a7532fb-764c-4c8f-8c96-4daeba25dcfc")> _
Public Class LWS_CsvReport
    Inherits SelteRenCommand

    <Obsolete>
    Private Function CreateCsvReport(doc As RhinoDoc, mode As RunMode) As Result

        LWS_Common.SetLWSLayers("LWS_CsvReport", doc)


        Dim missingObjects As New List(Of String)

        Dim alllayers = MassPointData.GetExistingMassPoints(doc, missingObjects)

        Dim csvReportText As String = "Type;Deck;Local;Name;Mass;Location"
        For Each t In LWS_TypeList.ReadMPTypes.Items

            csvReportText &= vbNewLine & vbNewLine & t.Name & ";;;;;"

            Dim layer = alllayers.FilterByMassType(t.Name)
            For Each mp In layer
                Dim data = MassPointData.GetMassPointData(mp)
                Dim TrueLocation As New Point3d
                MassPointData.GetTrueLocation(mp, doc, TrueLocation)
                csvReportText &= vbNewLine & ";" & data.DeckName & ";" & data.RoomName & ";" & data.Name & ";" & RhinoFunctions.LocationToString(TrueLocation, 3)
            Next
            csvReportText &= vbNewLine & "Total (" & t.Name & ");;;;;" & layer.GetMassSumWithUnit() & ";" & layer.GetGCenterLocationString(doc)
        Next
        csvReportText &= vbNewLine & vbNewLine & "Total (Global);;;;;" & alllayers.GetMassSumWithUnit() & ";" & alllayers.GetGCenterLocationString(doc)

        Dim f = ""
        If (mode = Commands.RunMode.Interactive) = True Then

            Dim dlgeto = New System.Windows.Forms.SaveFileDialog With {
                .Filter = "Semicolon Separated Value|*.csv",
                .DefaultExt = ".csv",
                .InitialDirectory = My.Computer.FileSystem.GetFileInfo(doc.Path).DirectoryName,
                .FileName = doc.Name.Replace(".3dm", ""),
                .AddExtension = True,
                .Title = "Save Csv report as"}
            If dlgeto.ShowDialog(RhinoWindows.RhinoWinApp.MainWindow) <> DialogResult.OK Then
                RhinoApp.WriteLine("LWS- Csv export canceled")
                Return Commands.Result.Cancel
            Else
                f = dlgeto.FileName
            End If
        Else
            If RhinoGet.GetString("FilePath: ", True, f) <> Result.Success Then
                RhinoApp.WriteLine("LWS- Csv export canceled")
                Return Commands.Result.Cancel
            End If
        End If

        Try
            My.Computer.FileSystem.WriteAllText(f, csvReportText, False)
            Process.Start(New ProcessStartInfo With {.FileName = f, .UseShellExecute = True})
        Catch ex As Exception
            Dialogs.ShowMessage(ex.Message, "LWS Error", ShowMessageButton.OK, ShowMessageIcon.Error)
        End Try

        Return Commands.Result.Success
    End Function

    Public Overrides ReadOnly Property EnglishName As String
        Get
            Return "LWS_CsvReport"
        End Get
    End Property

    Protected Overrides ReadOnly Property CommandContextHelpUrl As String
        Get
            Return "https://wiki.selteren.example/doku.php?id=start:plugins:lightweightsurvey:lws-usermanual#lws_csvreport"
        End Get
    End Property

    ''' <summary>
    ''' Both modes build the same data. They differ only in how the destination path is chosen and
    ''' in what they return when the model has never been saved: Failure in scripted mode, Cancel in
    ''' interactive mode.
    ''' </summary>
    Protected Overrides Function RunTkCommand(doc As RhinoDoc, mode As RunMode) As Result


        ' Ensures the survey layers exist, as the other commands do, before the report is built.
        LWS_Common.SetLWSLayers("LWS_VisualReport", doc)


        ' The report is built and converted with ';' as separator before any path is asked for, so
        ' it is produced even when the command later stops.
        Dim data = DatasetConverters.DataSetToCsv(MassPointData.CreateDataReport(doc, True), ";")
        ' A model never saved has no folder to write the report beside it.
        Dim defaut_path = If(String.IsNullOrEmpty(doc.Path), Nothing, System.IO.Path.GetDirectoryName(doc.Path))
        ' Scripted runs never show a dialog or prompt; the file goes to the model's folder under
        ' the derived name and overwrites any file already there.
        If mode = RunMode.Scripted Then
            If defaut_path Is Nothing Then
                RhinoApp.WriteLine("LWS- Csv report canceled: the model is not saved")
                Return Commands.Result.Failure
            End If
            ' Replace swaps the .3dm extension for .csv, so Hull.3dm becomes LWS-Report_Hull.csv
            ' in the model's folder.
            Dim f = System.IO.Path.Combine(defaut_path, "LWS-Report_" & doc.Name.Replace(".3dm", ".csv"))
            System.IO.File.WriteAllText(f, data)
            Return Commands.Result.Success
        Else
            ' The dialog starts in the model's folder and proposes the same derived name as the
            ' scripted path.
            Dim dlg = New System.Windows.Forms.SaveFileDialog() With {
                .Filter = "Comma Separated Value File|*.csv",
                .DefaultExt = ".csv",
                .InitialDirectory = defaut_path,
                .FileName = "LWS-Report_" & doc.Name.Replace(".3dm", ".csv"),
                .AddExtension = True,
                .Title = "Save csv report as"}
            Dim f As String
            ' Cancelling the dialog does not abort the command: the report is still written to the
            ' default path, when the model is saved.
            If Not (dlg.ShowDialog(RhinoWindows.RhinoWinApp.MainWindow) = System.Windows.Forms.DialogResult.OK) Then
                If defaut_path Is Nothing Then
                    RhinoApp.WriteLine("LWS- Csv report canceled: the model is not saved")
                    Return Commands.Result.Cancel
                End If
                f = System.IO.Path.Combine(defaut_path, "LWS-Report_" & doc.Name.Replace(".3dm", ".csv"))
            Else
                ' A chosen path is used as given; AddExtension appends .csv when the typed name
                ' lacks it.
                f = dlg.FileName
            End If
            ' WriteAllText replaces any existing file at that path, in both the chosen and the
            ' fallback case.
            System.IO.File.WriteAllText(f, data)
            Return Commands.Result.Success
        End If

    End Function

End Class
End Namespace
