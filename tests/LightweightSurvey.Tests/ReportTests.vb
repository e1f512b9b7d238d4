Imports System.IO
Imports NPOI.XSSF.UserModel

''' <summary>LWS_VisualReport and the exports from its menu.</summary>
Public Class ReportTests
    ''' <summary>
    ''' The model's picture folder, kept so the HTML export can be checked for not containing it.
    ''' </summary>
    Private ReadOnly PicDir As String

    ''' <summary>Deck A holds a pump with two pictures in the model's picture folder; Deck B is empty.</summary>
    Public Sub New()
        ' xUnit builds a new instance for each test, so each test starts from this fresh document.
        Dim doc = NewDoc("ship.3dm")
        AddDeck(doc, "Deck A", New Point3d(0, 0, 0), "Galley")
        ' Deck B lies 3000 above Deck A and has a room but no mass point.
        AddDeck(doc, "Deck B", New Point3d(0, 0, 3000), "Mess")
        Dim obj = AddMassPoint(doc, "Deck A", "Masses en Trop", 1, "Pump", "Galley", 12.5D, 2D, New Point3d(1, 2, 0))
        PicDir = MassPointData.GetModelPictureDirectory(doc)
        Directory.CreateDirectory(PicDir)
        Dim data = MassPointData.GetMassPointData(obj)
        ' The names are set on the data first, then JPEG files with those names are written into
        ' the picture folder, then the data is stored back on the object.
        data.PictureNames = New List(Of String) From {"front.jpg", "back.jpg"}
        For Each name In data.PictureNames
            Using bmp As New Bitmap(8, 8)
                bmp.Save(Path.Combine(PicDir, name), Imaging.ImageFormat.Jpeg)
            End Using
        Next
        data.WriteToObject(obj)
    End Sub

    ''' <summary>Runs the report, clicks the menu item and answers its save dialog with a file in a temp folder.</summary>
    Private Function Export(item As String, dialogTitle As String, fileName As String) As String
        Dim saved = Path.Combine(TempDir(), fileName)
        WhenFormShows(Of LWS_VisualReportForm)(
            Sub(report)
                WhenFormShows(Function(f) f.Text = dialogTitle,
                              Sub(dialog)
                                  ' The save dialog's file-name box is found by its proposed text,
                                  ' the report name built from the model file ship.3dm, and
                                  ' replaced by the temp path.
                                  Find(dialog, "LWS-Report_ship" & Path.GetExtension(fileName)).Text = saved
                                  Click(dialog, "Save")
                              End Sub)
                ' The handler above is armed first because the menu item's save dialog is modal;
                ' the item itself is read by reflection as a non-public instance property of the
                ' report form.
                CType(report.GetType().GetProperty(item, Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).GetValue(report), ToolStripItem).PerformClick()
                report.Close()
            End Sub)
        ' Run returns once the handler has closed the report form.
        Run("LWS_VisualReport")
        Return saved
    End Function

    <Fact>
    Public Sub VisualReportShowsLogoTablesAndGalleries()
        ' A second point on Deck A whose name holds &, < and >, to check that the table cells
        ' escape them.
        AddMassPoint(RhinoDoc.ActiveDoc, "Deck A", "Masses en Trop", 1, "Fan & <Co>", "Galley", 1D, 1D, New Point3d(3, 2, 0))
        Dim html As String = Nothing
        WhenFormShows(Of LWS_VisualReportForm)(
            Sub(report)
                ' HTMLContent is read by reflection while the form is still open.
                html = report.GetType().GetField("HTMLContent", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).GetValue(report)
                report.Close()
            End Sub)
        Run("LWS_VisualReport")
        Assert.Contains("table.LWSTableReportStyle", html)
        Assert.Contains("alt=""logo""", html)
        Assert.Contains("<caption>Masses en Trop</caption>", html)
        Assert.Contains("<caption>GLOBAL RESULTS</caption>", html)
        Assert.Contains("<td>Pump</td>", html)
        Assert.Contains("<td>Fan &amp; &lt;Co&gt;</td>", html)
        ' One capture (Deck B has no mass point) and the two pictures, captioned.
        Assert.Equal(3, html.Split({"<figure"}, StringSplitOptions.None).Length - 1)
        Assert.Equal(2, html.Split({"<figcaption>"}, StringSplitOptions.None).Length - 1)
    End Sub

    <Fact>
    Public Sub HtmlExportLinksPicturesBesideTheReport()
        Dim html = File.ReadAllText(Export("ToolStripMenuItem_HTML", "Save HTML report as", "report.html"))
        Assert.Contains("<td>Pump</td>", html)
        ' Pictures are linked relative to the report, in a folder named after the model, not by
        ' their absolute folder.
        Assert.Contains("href=""./ship-Pictures/front.jpg""", html)
        Assert.DoesNotContain(PicDir, html)
    End Sub

    <Fact>
    Public Sub XlsxExportStacksPictureLinksUnderTheirRow()
        Using fs = File.OpenRead(Export("ToolStripMenuItem_XLSX", "Save Excel report as", "report.xlsx"))
            Dim sheet = New XSSFWorkbook(fs).GetSheet("Masses en Trop")
            ' Rows are zero-based: the header is row 0 and the pump row 1, its second picture link
            ' goes on row 2 under the first, and the total on row 3.
            Assert.Equal("Pump", sheet.GetRow(1).GetCell(1).StringCellValue)
            Assert.Contains("front.jpg", sheet.GetRow(1).GetCell(7).CellFormula)
            Assert.Contains("back.jpg", sheet.GetRow(2).GetCell(7).CellFormula)
            Assert.Equal("Total", sheet.GetRow(3).GetCell(1).StringCellValue)
            Assert.Equal(7, sheet.NumMergedRegions)
        End Using
    End Sub

    <Fact>
    Public Sub CsvExportWritesEachTableWithPictureNames()
        Dim csv = File.ReadAllText(Export("ToolStripMenuItem_CSV", "Save csv report as", "report.csv"))
        Assert.Contains("Masses en Trop" & vbCrLf & "Deck;Name;Room;Mass;X;Y;Z;Pictures;", csv)
        Assert.Contains("Deck A;Pump;Galley;", csv)
        ' Picture names are joined with " // " in one field.
        Assert.Contains(";front.jpg // back.jpg // ;", csv)
    End Sub
End Class
