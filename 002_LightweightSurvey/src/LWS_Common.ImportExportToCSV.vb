' Turns a DataSet into report output in three forms: an HTML string of tables, a CSV string, and
' an .xlsx file written with NPOI. Each form walks the tables in order and each table's columns by
' position. The column named by ListLinksHeader (Pictures for HTML and CSV) is read as a List(Of
' String) of file paths, and only paths of files that exist are written, as links or names. The
' HTML and Excel forms can treat the last row as a footer, styled apart from the body. The CSV
' form passes every written value through CsvField for quoting.
Imports System.Text
Imports System.IO
Imports NPOI.XSSF.UserModel
Imports NPOI.SS.UserModel

Module DatasetConverters
    ''' <summary>
    ''' Concatenates each table's HTML with two &lt;br&gt; after it, so the result ends with them; a
    ''' DataSet with no tables gives an empty string.
    ''' </summary>
    Function DataSetToHTML(ByVal MySet As DataSet) As String
        Dim SheetString As String = ""

        For Each DType As DataTable In MySet.Tables
            SheetString += DataTableToHTMLTable(DType)
            SheetString += "<br><br>"
        Next

        Return SheetString

    End Function

    ''' <summary>
    ''' Builds one table: the encoded table name as caption, a header from the column names, then
    ''' the body. The last row always goes to a tfoot, and links are read from the Pictures column.
    ''' </summary>
    Function DataTableToHTMLTable(ByVal inTable As DataTable) As String

        Dim sb As New StringBuilder()
        sb.Append("<table class=""LWSTableReportStyle"">")
        sb.Append("<caption>" & System.Net.WebUtility.HtmlEncode(inTable.TableName) & "</caption>")
        sb.Append(DataTableHeaderToHtml(inTable))
        sb.Append(DataTableBodyAndFooterToHtml(inTable, True, "Pictures"))
        sb.Append("</table>")

        Return sb.ToString
    End Function

    Private Function DataTableHeaderToHtml(ByVal dTable As DataTable) As String
        Dim sb As New StringBuilder()

        sb.Append("<thead><tr>")
        For Each dColumn As DataColumn In dTable.Columns
            sb.AppendFormat("<th>{0}</th>", System.Net.WebUtility.HtmlEncode(dColumn.ColumnName))
        Next
        sb.Append("</tr></thead>")

        Return sb.ToString()
    End Function

    ''' <summary>
    ''' Writes the tbody and, when asked, the tfoot. Rows before the last are written cell by cell.
    ''' The last row, in either place, has every column written as encoded text, so its
    ''' ListLinksHeader cell shows the value's ToString rather than links.
    ''' </summary>
    Private Function DataTableBodyAndFooterToHtml(ByVal dTable As DataTable, ByVal LastRowIsFooter As Boolean, ByVal ListLinksHeader As String) As String
        Dim sb As New StringBuilder()

        sb.Append("<tbody>")
        ' Stops one row short, because the last row is written separately as either a body row or
        ' the footer. A table without rows has no last row to write.
        For i As Integer = 0 To dTable.Rows.Count - 2
            Dim dRow As DataRow = dTable.Rows(i)
            sb.Append("<tr>")
            For j As Integer = 0 To dTable.Columns.Count - 1
                If dTable.Columns(j).ColumnName = ListLinksHeader Then
                    ' TryCast yields Nothing for DBNull or any value that is not a List(Of
                    ' String), and the cell is then written empty.
                    Dim LinkList As List(Of String) = TryCast(dRow.Item(j), List(Of String))
                    Dim FinalString As String = ""
                    If LinkList IsNot Nothing Then
                        For Each myLink As String In LinkList
                            If My.Computer.FileSystem.FileExists(myLink) Then
                                Dim name As String = My.Computer.FileSystem.GetFileInfo(myLink).Name
                                Dim linkString As String = ("<a href=""file:///" & myLink & """>" & System.Net.WebUtility.HtmlEncode(name) & "</a>")
                                FinalString += (linkString & "<br>")
                            End If
                        Next
                    End If
                    ' FinalString is already markup and is not encoded again.
                    sb.AppendFormat("<td>{0}</td>", FinalString)
                Else
                    sb.AppendFormat("<td>{0}</td>", System.Net.WebUtility.HtmlEncode(dRow.Item(j).ToString))
                End If
            Next
            sb.Append("</tr>")
        Next

        ' With 3 rows, rows 0 and 1 were written above; row 2 goes here when it is not a footer,
        ' or into the tfoot below when it is. The Count > 0 check keeps an empty table from
        ' reading row -1.
        If LastRowIsFooter = False AndAlso dTable.Rows.Count > 0 Then
            Dim dRow As DataRow = dTable.Rows(dTable.Rows.Count - 1)
            sb.Append("<tr>")
            For j As Integer = 0 To dTable.Columns.Count - 1
                sb.AppendFormat("<td>{0}</td>", System.Net.WebUtility.HtmlEncode(dRow.Item(j).ToString))
            Next
            sb.Append("</tr>")
        End If

        sb.Append("</tbody>")

        If LastRowIsFooter = True AndAlso dTable.Rows.Count > 0 Then
            sb.Append(ControlChars.NewLine)
            sb.Append("<tfoot>")
            Dim dRow As DataRow = dTable.Rows(dTable.Rows.Count - 1)
            sb.Append("<tr>")
            For j As Integer = 0 To dTable.Columns.Count - 1
                sb.AppendFormat("<td>{0}</td>", System.Net.WebUtility.HtmlEncode(dRow.Item(j).ToString))
            Next
            sb.Append("</tr>")
            sb.Append("</tfoot>")
        End If

        Return sb.ToString()
    End Function

    ' This function returns a CSV version of a Project DataSet. Every Datable within the dataset will be returned as one block of text starting by the DataTable name followed by the headers and then the values
    ' separated by the user defined separator (Coma/SemiColon).
    Function DataSetToCsv(ByVal MySet As DataSet, ByVal Separator As String) As String

        Dim SheetString As String = ""

        For Each DType As DataTable In MySet.Tables
            SheetString += DataTableToCsv(DType, Separator)
            ' Each table's block already ends with line breaks, so the two added here leave blank
            ' lines between tables.
            SheetString += ControlChars.NewLine & ControlChars.NewLine
        Next

        Return SheetString

    End Function

    ''' <summary>
    ''' Writes the table name, the header line and the body, each followed by a line break. The
    ''' header and body strings already end with one, so an empty line follows each of them. The
    ''' picture column is always the one named Pictures.
    ''' </summary>
    Function DataTableToCsv(ByVal inTable As DataTable, ByVal Separator As String) As String
        Dim sb As New StringBuilder()
        sb.Append(CsvField(inTable.TableName, Separator) & ControlChars.NewLine)
        sb.Append(DataTableHeaderToCsv(inTable, Separator) & ControlChars.NewLine)
        sb.Append(DataTableBodyToCsv(inTable, "Pictures", Separator) & ControlChars.NewLine)

        Return sb.ToString
    End Function

    Private Function DataTableHeaderToCsv(ByVal dTable As DataTable, ByVal Separator As String) As String
        Dim sb As New StringBuilder()

        For Each dColumn As DataColumn In dTable.Columns
            ' Every name is followed by the separator, so the line ends with a trailing one:
            ' columns A and B with ";" give A;B;.
            sb.AppendFormat("{0}{1}", CsvField(dColumn.ColumnName, Separator), Separator)
        Next

        sb.Append(ControlChars.NewLine)
        Return sb.ToString()
    End Function

    Private Function DataTableBodyToCsv(ByVal dTable As DataTable, ByVal ListLinksHeader As String, ByVal Separator As String) As String
        Dim sb As New StringBuilder()

        ' Unlike the HTML form, every row, the last included, is written the same way.
        For i As Integer = 0 To dTable.Rows.Count - 1
            Dim dRow As DataRow = dTable.Rows(i)

            For j As Integer = 0 To dTable.Columns.Count - 1
                If dTable.Columns(j).ColumnName = ListLinksHeader Then
                    Dim LinkList As List(Of String) = TryCast(dRow.Item(j), List(Of String))
                    Dim FinalString As String = ""
                    If LinkList IsNot Nothing Then
                        For Each myLink As String In LinkList
                            If My.Computer.FileSystem.FileExists(myLink) Then
                                Dim name As String = My.Computer.FileSystem.GetFileInfo(myLink).Name
                                ' The file names of existing pictures are joined with " // "
                                ' inside one field.
                                FinalString += (name & " // ")
                            End If
                        Next
                    End If
                    ' The joined names keep a trailing " // " (a.jpg // b.jpg // ). CsvField
                    ' quotes the whole field only if a name holds the separator, a quote or a line
                    ' break.
                    sb.AppendFormat("{0}{1}", CsvField(FinalString, Separator), Separator)
                Else
                    sb.AppendFormat("{0}{1}", CsvField(dRow.Item(j).ToString, Separator), Separator)
                End If
            Next
            sb.Append(ControlChars.NewLine)
        Next

        Return sb.ToString()
    End Function

    ''' <summary>
    ''' A value holding the separator, a quote or a line break is quoted, its quotes doubled.
    ''' </summary>
    Private Function CsvField(ByVal Value As String, ByVal Separator As String) As String
        ' Example with ";": a;"b" becomes "a;""b""", while a plain abc is returned as is.
        If Value.Contains(Separator) OrElse Value.IndexOfAny({""""c, ControlChars.Cr, ControlChars.Lf}) >= 0 Then
            Return """" & Value.Replace("""", """""") & """"
        End If
        Return Value
    End Function

    ''' <summary>
    ''' Writes each table to its own sheet named after the table, then saves the workbook to
    ''' OutPutPath. Sheet row 0 holds the styled column names and each data row follows. A data row
    ''' with several picture links gets an extra row under it for each link after its first, which
    ''' shifts all later rows down.
    ''' </summary>
    Sub ExportDataSetToExcel2007(ByVal MySet As DataSet, ByVal LastRowIsFooter As Boolean, ByVal ListLinksHeader As String, ByVal OutPutPath As String)
        Dim workbook As IWorkbook = New XSSFWorkbook()

        For Each myTable As DataTable In MySet.Tables
            ' NPOI rejects a sheet name the workbook already holds, so table names have to be
            ' distinct.
            Dim sheet1 As ISheet = workbook.CreateSheet(myTable.TableName)
            ' RowCount is the offset from a table row index to its sheet row index. It starts at 1
            ' for the header and gains one for each extra link row inserted so far.
            Dim RowCount As Integer = 0

            ' Creating the special style of areheader lines
            Dim highlighted As NPOI.XSSF.UserModel.XSSFCellStyle = workbook.CreateCellStyle()
            highlighted.FillForegroundColor = IndexedColors.PaleBlue.Index
            highlighted.FillPattern = FillPattern.SolidForeground
            highlighted.Alignment = HorizontalAlignment.Center
            highlighted.VerticalAlignment = VerticalAlignment.Center
            highlighted.BorderRight = BorderStyle.Thin
            highlighted.BorderLeft = BorderStyle.Thin
            highlighted.BorderBottom = BorderStyle.Medium
            highlighted.BorderTop = BorderStyle.Medium

            Dim headerRow As IRow = sheet1.CreateRow(RowCount)
            RowCount += 1

            ' handling header.
            For Each headerColumn As DataColumn In myTable.Columns
                ' Cells are placed by column Ordinal, so the sheet column index matches the
                ' DataTable column position.
                Dim myCell As ICell = headerRow.CreateCell(headerColumn.Ordinal)
                myCell.SetCellValue(headerColumn.ColumnName)
                myCell.CellStyle = highlighted
            Next

            ' Creating the general style of row lines
            Dim classic As NPOI.XSSF.UserModel.XSSFCellStyle = workbook.CreateCellStyle()
            classic.FillPattern = FillPattern.NoFill
            classic.Alignment = HorizontalAlignment.Center
            classic.VerticalAlignment = VerticalAlignment.Center
            classic.BorderRight = BorderStyle.Thin
            classic.BorderLeft = BorderStyle.Thin
            classic.BorderBottom = BorderStyle.Thin
            classic.BorderTop = BorderStyle.Thin
            classic.WrapText = True

            ' Creating the special style of footer lines
            Dim HighLight2 As NPOI.XSSF.UserModel.XSSFCellStyle = workbook.CreateCellStyle()
            HighLight2.FillForegroundColor = IndexedColors.Grey25Percent.Index
            HighLight2.FillPattern = FillPattern.SolidForeground
            HighLight2.Alignment = HorizontalAlignment.Center
            HighLight2.VerticalAlignment = VerticalAlignment.Center
            HighLight2.BorderRight = BorderStyle.Thin
            HighLight2.BorderLeft = BorderStyle.Thin
            HighLight2.BorderBottom = BorderStyle.Thin
            HighLight2.BorderTop = BorderStyle.Thin

            ' Worked example: row 0 with three existing pictures goes to sheet row 1 with the
            ' first link. The other two links add rows 2 and 3, so RowCount becomes 3 and LastRow
            ' 3. Table row 1 then lands on sheet row 4.
            For I As Integer = 0 To myTable.Rows.Count - 1
                Dim excelRow As IRow = sheet1.CreateRow(I + RowCount)
                ' TrueRow stays at the data row's sheet index while LastRow grows with each extra
                ' link row; together they give the span merged below.
                Dim TrueRow As Integer = I + RowCount
                Dim LastRow As Integer = I + RowCount

                For J As Integer = 0 To myTable.Columns.Count - 1
                    Dim myColumn As DataColumn = myTable.Columns(J)
                    Dim CellData As ICell = excelRow.CreateCell(myColumn.Ordinal)

                    ' Every cell gets the body style first; the footer style may replace it at the
                    ' end of the column loop.
                    CellData.CellStyle = classic

                    If myTable.Columns(J).ColumnName = ListLinksHeader Then

                        Dim LinkList As List(Of String) = TryCast(myTable.Rows(I)(J), List(Of String))

                        ' An empty, missing or non-list value leaves the cell blank.
                        If LinkList IsNot Nothing AndAlso LinkList.Count > 0 Then
                            CellData.SetCellType(CellType.Formula)
                            Dim FirstLinkPlaced As Boolean = False

                            For LinkIndex As Integer = 0 To LinkList.Count - 1
                                Dim myLink As String = LinkList.Item(LinkIndex)
                                If My.Computer.FileSystem.FileExists(myLink) Then
                                    Dim name As String = My.Computer.FileSystem.GetFileInfo(myLink).Name
                                    ' The first existing picture's link goes in the data row's own cell.
                                    If Not FirstLinkPlaced Then
                                        FirstLinkPlaced = True
                                        Dim formulaSB As New StringBuilder
                                        ' The formula is HYPERLINK(path, name), with the path and
                                        ' name placed between quotes exactly as they are.
                                        formulaSB.Append("HYPERLINK(""")
                                        formulaSB.Append(myLink)
                                        formulaSB.Append(""",""")
                                        formulaSB.Append(name)
                                        formulaSB.Append(""")")
                                        CellData.SetCellFormula(formulaSB.ToString)
                                    Else
                                        ' Each further link takes a new sheet row right under the
                                        ' previous one, moving all later table rows down by one.
                                        RowCount += 1
                                        Dim DataRow2 As IRow = sheet1.CreateRow(I + RowCount)
                                        LastRow += 1

                                        Dim formulaSB As New StringBuilder
                                        formulaSB.Append("HYPERLINK(""")
                                        formulaSB.Append(myLink)
                                        formulaSB.Append(""",""")
                                        formulaSB.Append(name)
                                        formulaSB.Append(""")")
                                        ' The extra row gets a styled cell in every column so the
                                        ' borders continue. Only the link column gets the formula;
                                        ' the others are blank and are later covered by the
                                        ' merges.
                                        For ColumnIndex As Integer = 0 To myTable.Columns.Count - 1
                                            Dim TempCell As ICell = DataRow2.CreateCell(ColumnIndex)
                                            TempCell.CellStyle = classic
                                            DataRow2.Height = 300

                                            If ColumnIndex = myColumn.Ordinal Then
                                                TempCell.SetCellFormula(formulaSB.ToString)
                                            Else
                                                TempCell.SetCellType(CellType.Blank)
                                            End If
                                        Next

                                    End If
                                End If
                            Next

                        Else
                            CellData.SetCellType(CellType.Blank)
                        End If
                    Else
                        CellData.SetCellValue(myTable.Rows(I)(J).ToString)
                    End If

                    ' Only the main row of the last table row gets the footer style; its extra
                    ' link rows keep the body style.
                    If LastRowIsFooter AndAlso I = myTable.Rows.Count - 1 Then
                        CellData.CellStyle = HighLight2
                    End If
                Next
                ' Row height is in twentieths of a point, so 300 is 15 points.
                excelRow.Height = 300

                ' When link rows were added, each non-picture column is merged from TrueRow to
                ' LastRow so its value spans all the picture rows. The picture column stays
                ' unmerged so each link keeps its own cell.
                If TrueRow < LastRow Then
                    For J As Integer = 0 To myTable.Columns.Count - 1
                        If myTable.Columns(J).ColumnName <> ListLinksHeader Then
                            Dim MyCellRange As New NPOI.SS.Util.CellRangeAddress(TrueRow, LastRow, J, J)
                            sheet1.AddMergedRegion(MyCellRange)
                        End If
                    Next
                End If


            Next

            ' Evaluates every formula cell of the whole workbook so the HYPERLINK cells get cached
            ' results. Because this runs inside the table loop, sheets made for earlier tables are
            ' evaluated again.
            NPOI.SS.Formula.BaseFormulaEvaluator.EvaluateAllFormulaCells(workbook)

            ' Widths are fitted after all cells and merges exist, so they reflect the written
            ' content.
            For columnct As Integer = 0 To myTable.Columns.Count - 1
                sheet1.AutoSizeColumn(columnct)
            Next
        Next

        ' File.Create overwrites an existing file, and the Using block closes the stream even when
        ' Write throws.
        Using FS As FileStream = File.Create(OutPutPath)
            workbook.Write(FS)
            FS.Close()
        End Using
    End Sub

End Module
