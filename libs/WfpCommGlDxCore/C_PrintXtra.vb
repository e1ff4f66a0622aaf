Imports System.Drawing
Imports DevExpress.Drawing
Imports DevExpress.XtraBars
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraPrinting
Imports DevExpress.XtraReports.UI

''' <summary>
''' Print preview and export of a grid: what is printed or written are the grid's visible columns and its rows
''' as the grid shows them (after filter and sort).
''' </summary>
Public Class C_PrintXtra

    ''' <summary>
    ''' Shows the print preview of the grid's rows under the title strTitel. intQuerformat 1 prints A4
    ''' landscape, any other value A4 portrait.
    ''' </summary>
    Public Shared Sub DruckPreview(ByVal gc As GridControl, ByVal strTitel As String, ByVal intQuerformat As Integer)
        Using rep As XtraReport = GridReport(CType(gc.MainView, GridView), strTitel, intQuerformat = 1)
            Using tool As New ReportPrintTool(rep)
                tool.ShowPreviewDialog()
            End Using
        End Using
    End Sub

    ''' <summary>
    ''' The report of the preview: the title, a header row of the column captions on each page, one table row
    ''' per grid row and the page number.
    ''' </summary>
    Public Shared Function GridReport(ByVal gv As GridView, ByVal strTitel As String, ByVal bolQuerformat As Boolean) As XtraReport
        Dim cols = gv.VisibleColumns
        Dim dt As New DataTable("Grid")
        For i As Integer = 0 To cols.Count - 1
            dt.Columns.Add("C" & i, GetType(String))
        Next
        For h As Integer = 0 To gv.DataRowCount - 1
            Dim row = h
            dt.Rows.Add(cols.Select(Function(c) CObj(gv.GetRowCellDisplayText(row, c))).ToArray())
        Next

        Dim rep As New XtraReport With {.DataSource = dt, .DataMember = dt.TableName, .DisplayName = strTitel,
            .PaperKind = DevExpress.Drawing.Printing.DXPaperKind.A4, .Margins = New DXMargins(40, 40, 50, 50),
            .PageWidth = If(bolQuerformat, 1169, 827), .PageHeight = If(bolQuerformat, 827, 1169)}
        Dim breite As Single = rep.PageWidth - rep.Margins.Left - rep.Margins.Right
        Dim zelle As Single = breite / Math.Max(cols.Count, 1)

        Dim kopf As New ReportHeaderBand With {.HeightF = 40}
        kopf.Controls.Add(New XRLabel With {.Text = strTitel, .Font = New DXFont("Arial", 14, DXFontStyle.Bold), .SizeF = New SizeF(breite, 30)})
        Dim seitenKopf As New PageHeaderBand With {.HeightF = 20}
        Dim detail As New DetailBand With {.HeightF = 20}
        Dim fuss As New BottomMarginBand With {.HeightF = rep.Margins.Bottom}
        fuss.Controls.Add(New XRPageInfo With {.PageInfo = PageInfo.NumberOfTotal, .Format = "Seite {0} von {1}", .SizeF = New SizeF(breite, 23), .TextAlignment = TextAlignment.MiddleRight})

        Dim tKopf As New XRTable With {.SizeF = New SizeF(breite, 20), .BackColor = Color.LightGray, .Borders = BorderSide.All, .Font = New DXFont("Arial", 9, DXFontStyle.Bold),
            .Padding = New PaddingInfo(3, 3, 1, 1, 100), .TextAlignment = TextAlignment.MiddleLeft}
        Dim tDaten As New XRTable With {.SizeF = New SizeF(breite, 20), .Borders = BorderSide.Left Or BorderSide.Right Or BorderSide.Bottom, .Font = New DXFont("Arial", 9),
            .Padding = New PaddingInfo(3, 3, 1, 1, 100), .TextAlignment = TextAlignment.MiddleLeft}
        Dim rKopf As New XRTableRow, rDaten As New XRTableRow
        For i As Integer = 0 To cols.Count - 1
            rKopf.Cells.Add(New XRTableCell With {.WidthF = zelle, .Text = cols(i).Caption})
            Dim cell As New XRTableCell With {.WidthF = zelle}
            cell.DataBindings.Add("Text", Nothing, "C" & i)
            rDaten.Cells.Add(cell)
        Next
        tKopf.Rows.Add(rKopf)
        tDaten.Rows.Add(rDaten)
        seitenKopf.Controls.Add(tKopf)
        detail.Controls.Add(tDaten)

        rep.Bands.AddRange(New Band() {New TopMarginBand With {.HeightF = rep.Margins.Top}, kopf, seitenKopf, detail, fuss})
        Return rep
    End Function

    ''' <summary>
    ''' Writes the grid to strPfad\strName with the format of the clicked item (its name or caption ends with
    ''' PDF, XLSX, HTML, Text, MHT, XLS or RTF) and gives back the file written ("" for another item).
    ''' </summary>
    Public Shared Function ExportTo(ByVal gc As GridControl, ByVal gv As GridView, ByVal item As BarItem, ByVal strPfad As String, ByVal strName As String) As String
        Dim strArt As String = If(String.IsNullOrEmpty(item.Name), item.Caption, item.Name).ToUpperInvariant()
        Dim strDatei As String = IO.Path.Combine(strPfad, strName)
        If strArt.EndsWith("PDF") Then
            strDatei &= ".pdf" : gv.ExportToPdf(strDatei)
        ElseIf strArt.EndsWith("XLSX") Then
            strDatei &= ".xlsx" : gv.ExportToXlsx(strDatei)
        ElseIf strArt.EndsWith("XLS") Then
            strDatei &= ".xls" : gv.ExportToXls(strDatei)
        ElseIf strArt.EndsWith("HTML") Then
            strDatei &= ".html" : gv.ExportToHtml(strDatei)
        ElseIf strArt.EndsWith("MHT") Then
            strDatei &= ".mht" : gv.ExportToMht(strDatei)
        ElseIf strArt.EndsWith("TEXT") Then
            strDatei &= ".txt" : gv.ExportToText(strDatei)
        ElseIf strArt.EndsWith("RTF") Then
            strDatei &= ".rtf" : gv.ExportToRtf(strDatei)
        Else
            Return ""
        End If
        Return strDatei
    End Function

End Class
