' Builds one HTML report in the constructor and shows it in a docked WebBrowser. The report holds
' a stylesheet read from beside the plug-in assembly, an optional logo, the escaped document
' title, the current time, the dataset as a table and two image galleries. The finished markup
' stays in HTMLContent for the HTML export. The dataset and document kept from the constructor
' feed the CSV and Excel exports and the default save names. Clicked links pass through the
' Navigating handler, which opens a file only after checking it lies inside the model picture
' directory.
Imports System.IO
Imports Rhino
Imports RhinoWindows

Public Class LWS_VisualReportForm
    Dim MyWebBrower As WebBrowser
    Private HTMLContent As String = ""
    Private _doc As Rhino.RhinoDoc
    Private _MySet As DataSet
    Private PictureCaptions As New List(Of String)
    Private Pictures As New List(Of Image)
    Private ReadOnly Property LWS_Plugin As Global.LightweightSurvey.LightweightSurvey.LightweightSurveyPlugIn
        Get
            ' Looks up the loaded plug-in by its id each time it is read; the constructor uses it
            ' for the assembly folder and the settings store.
            Return CType(Rhino.PlugIns.PlugIn.Find(New Guid("d754b94b-d5b3-42dc-9a0a-de67bb76911d")), Global.LightweightSurvey.LightweightSurvey.LightweightSurveyPlugIn)
        End Get
    End Property

    ''' <summary>
    ''' Ceci définit ma classe de rapport
    ''' </summary>
    ''' <param name="MySet"></param>
    ''' <param name="doc"></param>

    Sub New(MySet As DataSet, DocTitle As String, doc As Rhino.RhinoDoc, captures As List(Of Bitmap), PictureCaptions As List(Of String), Pictures As List(Of Image))
        ' Cet appel est requis par le concepteur.
        Call InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        _doc = doc
        _MySet = MySet
        MyWebBrower = New WebBrowser
        Panel_VR.Controls.Add(MyWebBrower)
        MyWebBrower.Dock = DockStyle.Fill
        ' Make HTML

        ' 1/ Add style from .CSS file

        Try

            ' The stylesheet text becomes the very start of HTMLContent. If it cannot be read, the
            ' report continues unstyled and a line goes to the command history.
            Dim CssPath As String = Path.Combine(My.Computer.FileSystem.GetFileInfo(LWS_Plugin.Assembly.Location).DirectoryName, "ReportStyle.css")
            HTMLContent = My.Computer.FileSystem.ReadAllText(CssPath)
        Catch ex As Exception
            RhinoApp.WriteLine("LWS error: impossible to read ""ReportStyle.css""")
        End Try

        ' 2/Add the header
        HTMLContent = HTMLContent & "<div class=""header"">"
        ' a/ attempt to add logo
        Dim LogoPath As String
        ' A stored report-logo setting wins; otherwise Logo.png next to the plug-in assembly is
        ' used.
        LogoPath = LWS_Plugin.Settings.GetString("LWS_Setting_ReportLogo", Path.Combine(My.Computer.FileSystem.GetFileInfo(LWS_Plugin.Assembly.Location).DirectoryName, "Logo.png"))
        Dim TheLogo As Image = Nothing
        ' A missing or unreadable logo leaves TheLogo as Nothing, and the header then carries no
        ' image.
        Try
            TheLogo = Image.FromFile(LogoPath)
        Catch ex As Exception
        End Try
        If TheLogo IsNot Nothing Then
            ' The logo is always re-encoded as JPEG, whatever its source format, so it matches the
            ' jpeg type in the data URI.
            Dim Mybase64 As String = "data:image/jpeg;base64," & TomKod.TomKodHtml.ImageToBase64(TheLogo, Drawing.Imaging.ImageFormat.Jpeg)
            'We add this at the beginning of the header
            HTMLContent = HTMLContent & "<img src=""" & Mybase64 & """ alt=""logo""/>"
            ' Disposed once encoded, because Image.FromFile keeps the source file locked while the
            ' image is alive.
            TheLogo.Dispose()
        End If

        'add the title
        HTMLContent = HTMLContent & "<hl>" & System.Net.WebUtility.HtmlEncode(DocTitle) & "<br>" & "Mass Summary Report" & "</hl>"
        'add date and time
        HTMLContent = HTMLContent & "</div>"
        ' Month/day/year, two spaces, then 24-hour time.
        HTMLContent = HTMLContent & "<Body>" & Date.Now.ToString("MM/dd/yyyy  HH:mm") & "<br><br></Body>"

        'add summary of blocks instances
        HTMLContent = HTMLContent & DatasetConverters.DataSetToHTML(MySet)

        'add Rhino screenshots

        HTMLContent = HTMLContent & "<Body>"
        'insert base64 image
        HTMLContent = HTMLContent & TomKod.TomKodHtml.GetHtmlGalleryFromImages(captures, Nothing, False, TomKod.TomKodHtml.HtmlGalleryOption.Wide)
        HTMLContent = HTMLContent & "<br><br>"

        'add Pictures 

        HTMLContent = HTMLContent & TomKod.TomKodHtml.GetHtmlGalleryFromImages(Pictures, PictureCaptions, False, TomKod.TomKodHtml.HtmlGalleryOption.ThreeColumns)
        HTMLContent = HTMLContent & "<br><br></Body>"

        ' Loading DocumentText navigates to about:blank, which is why the Navigating handler lets
        ' that address through.
        MyWebBrower.DocumentText = HTMLContent

        ' Note that the content of webbrower cannot be read (for HTML report editing)

        AddHandler MyWebBrower.Navigating, AddressOf MyWebBrower_Navigating
    End Sub

    ''' <summary>
    ''' Every navigation in the embedded browser but the blank page that DocumentText loads is
    ''' cancelled. Only local files inside the model picture directory are opened, and they open
    ''' outside the form.
    ''' </summary>
    Private Sub MyWebBrower_Navigating(sender As Object, e As System.Windows.Forms.WebBrowserNavigatingEventArgs)
        'This allows to open in standard browser clickable links
        If e.Url IsNot Nothing AndAlso e.Url.ToString = "about:blank" Then Return
        ' Cancelling before any check means that every non-file link, and any file outside the
        ' picture directory, is simply dropped.
        e.Cancel = True
        If e.Url Is Nothing OrElse Not e.Url.IsFile Then Return
        Dim myUrl As String = e.Url.LocalPath
        If Not IsInPictureDirectory(myUrl) Then Return

        Dim psi As New ProcessStartInfo
        psi.FileName = myUrl
        psi.UseShellExecute = True
        ' Shell execution opens the file with whatever application the system associates with its
        ' type, outside this form.
        Process.Start(psi)
    End Sub

    Private Function IsInPictureDirectory(filePath As String) As Boolean
        Try
            Dim baseDir As String = MassPointData.GetModelPictureDirectory(_doc)
            If String.IsNullOrEmpty(baseDir) OrElse String.IsNullOrEmpty(filePath) Then Return False
            ' The trailing separator stops a sibling folder from matching: with base C:\Pics, the
            ' path C:\Pics2\a.jpg fails the test while C:\Pics\a.jpg passes.
            Dim fullBase As String = Path.GetFullPath(baseDir).TrimEnd(Path.DirectorySeparatorChar, Path.AltDirectorySeparatorChar) & Path.DirectorySeparatorChar
            Dim fullPath As String = Path.GetFullPath(filePath)
            ' Both paths are made absolute first, so relative segments such as ..\ cannot lead out
            ' of the base. The comparison ignores case.
            Return fullPath.StartsWith(fullBase, StringComparison.OrdinalIgnoreCase)
        Catch ex As Exception
            ' Any path error, such as illegal characters or a failed picture-directory lookup,
            ' counts as outside the directory.
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Previews and prints the report as the browser currently renders it.
    ''' </summary>
    Private Sub ToolStripMenuItem_Print_Click(sender As Object, e As EventArgs) Handles ToolStripMenuItem_Print.Click
        MyWebBrower.ShowPrintPreviewDialog()
    End Sub
    ''' <summary>
    ''' The file name and folder come from the report's own document, while the picture directory
    ''' used for rewriting comes from the active document.
    ''' </summary>
    Private Sub ToolStripMenuItem_HTML_Click(sender As Object, e As EventArgs) Handles ToolStripMenuItem_HTML.Click

        Dim doc As RhinoDoc = RhinoDoc.ActiveDoc

        Dim directory As String = System.IO.Path.GetDirectoryName(_doc.Path)

        Dim filterDialog As New SaveFileDialog() With {
             .Filter = "WebPage|*.html",
             .DefaultExt = ".html",
             .InitialDirectory = directory,
             .FileName = "LWS-Report_" & _doc.Name.Replace(".3dm", ".html"),
             .AddExtension = True,
             .Title = "Save HTML report as"}

        Dim result As DialogResult = filterDialog.ShowDialog(RhinoWinApp.MainWindow)

        If result = System.Windows.Forms.DialogResult.OK Then
            Dim savePath As String = filterDialog.FileName
            Dim content = HTMLContent.Replace("file:///" & MassPointData.GetModelPictureDirectory(doc), "./" & MassPointData.GetModelPictureDirectoryShortName(doc))
            content = content.Replace(MassPointData.GetModelPictureDirectory(doc), "./" & MassPointData.GetModelPictureDirectoryShortName(doc))
            File.WriteAllText(savePath, content)

        End If

    End Sub
    ''' <summary>
    ''' Exports the dataset kept from the constructor rather than the rendered HTML.
    ''' </summary>
    Private Sub ToolStripMenuItem_XLSX_Click(sender As Object, e As EventArgs) Handles ToolStripMenuItem_XLSX.Click

        Dim directory As String = System.IO.Path.GetDirectoryName(_doc.Path)

        Dim xlsxFilterDialog As New SaveFileDialog() With {
             .Filter = "Comma Separated Value File|*.xlsx",
             .DefaultExt = ".xlsx",
             .InitialDirectory = directory,
             .FileName = "LWS-Report_" & _doc.Name.Replace(".3dm", ".xlsx"),
             .AddExtension = True,
             .Title = "Save Excel report as"}

        Dim xlsxResult As DialogResult = xlsxFilterDialog.ShowDialog(RhinoWinApp.MainWindow)

        If xlsxResult = System.Windows.Forms.DialogResult.OK Then
            Dim xlsxSavePath As String = xlsxFilterDialog.FileName
            DatasetConverters.ExportDataSetToExcel2007(_MySet, True, "Pictures", xlsxSavePath)
        End If

    End Sub
    Private Sub ToolStripMenuItem_CSV_Click(sender As System.Object, e As System.EventArgs) Handles ToolStripMenuItem_CSV.Click

        ' The semicolon-separated text is built before the dialog opens, so it is produced even
        ' when the user cancels.
        Dim csvContent As String = DatasetConverters.DataSetToCsv(_MySet, ";")
        Dim directory As String = System.IO.Path.GetDirectoryName(_doc.Path)

        Dim filterDialog As New SaveFileDialog() With {
             .Filter = "Comma Separated Value File|*.csv",
             .DefaultExt = ".csv",
             .InitialDirectory = directory,
             .FileName = "LWS-Report_" & _doc.Name.Replace(".3dm", ".csv"),
             .AddExtension = True,
             .Title = "Save csv report as"}

        Dim result As DialogResult = filterDialog.ShowDialog(RhinoWinApp.MainWindow)

        If result = System.Windows.Forms.DialogResult.OK Then
            Dim savePath As String = filterDialog.FileName
            File.WriteAllText(savePath, csvContent)
        End If
    End Sub

End Class
