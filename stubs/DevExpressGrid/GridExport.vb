' Stands in for the DevExpress grid export (not served): writes the view's visible columns and its rows (after
' filter and sort) as text (tab separated), HTML, MHT (the HTML in a MIME archive), RTF (a table), PDF (a
' table in the standard Helvetica font, written directly) and XLS/XLSX (written with NPOI).
Imports System.IO
Imports System.Net
Imports System.Text
Imports DevExpress.XtraGrid.Views.Grid
Imports NPOI.SS.UserModel

Namespace DevExpress.XtraGrid

    Friend Module GridExport

        ''' <summary>
        ''' Only the visible columns and the data rows are written, each cell as its display text;
        ''' group rows, summary footers and cell appearance are left out, whereas the DevExpress
        ''' grid export writes group rows and summaries as well.
        ''' </summary>
        Friend Sub Write(view As GridView, path As String, kind As String)
            Dim cols = view.VisibleColumns
            Dim head = cols.Select(Function(c) c.Caption).ToArray()
            Dim rows As New List(Of String())
            For h = 0 To view.DataRowCount - 1
                Dim rh = h
                rows.Add(cols.Select(Function(c) view.GetRowCellDisplayText(rh, c)).ToArray())
            Next
            Select Case kind
                Case "txt"
                    File.WriteAllLines(path, {head}.Concat(rows).Select(Function(r) String.Join(vbTab, r)), Encoding.UTF8)
                Case "html"
                    File.WriteAllText(path, Html(head, rows), Encoding.UTF8)
                Case "mht"
                    Dim b64 = Convert.ToBase64String(Encoding.UTF8.GetBytes(Html(head, rows)), Base64FormattingOptions.InsertLineBreaks)
                    File.WriteAllText(path, "MIME-Version: 1.0" & vbCrLf & "Content-Type: multipart/related; boundary=""----=_NextPart_Export""; type=""text/html""" & vbCrLf & vbCrLf &
                        "------=_NextPart_Export" & vbCrLf & "Content-Type: text/html; charset=""utf-8""" & vbCrLf & "Content-Transfer-Encoding: base64" & vbCrLf &
                        "Content-Location: file:///export.htm" & vbCrLf & vbCrLf & b64 & vbCrLf & vbCrLf & "------=_NextPart_Export--" & vbCrLf, Encoding.ASCII)
                Case "rtf"
                    File.WriteAllText(path, Rtf(head, rows), Encoding.ASCII)
                ' Text is drawn in the standard Helvetica font with WinAnsi encoding, and each
                ' cell is cut to fit its column. Characters outside code page 1252 therefore
                ' become replacement characters, whereas DevExpress embeds the fonts the grid
                ' uses.
                Case "pdf"
                    File.WriteAllBytes(path, Pdf(head, rows))
                ' Numbers become numeric cells and everything else becomes display text. No cell
                ' formats, colours or grouping are carried over from the grid, unlike the
                ' DevExpress data-aware Excel export.
                Case "xls", "xlsx"
                    Excel(view, cols, head, path, kind = "xls")
            End Select
        End Sub

        Private Function Html(head As String(), rows As List(Of String())) As String
            Dim sb As New StringBuilder("<!DOCTYPE html>" & vbCrLf & "<html><head><meta charset=""utf-8""><title>Export</title></head><body>" & vbCrLf & "<table border=""1"" cellspacing=""0"" cellpadding=""3"">" & vbCrLf)
            sb.Append("<tr>").Append(String.Concat(head.Select(Function(x) "<th>" & WebUtility.HtmlEncode(x) & "</th>"))).Append("</tr>" & vbCrLf)
            For Each r In rows
                sb.Append("<tr>").Append(String.Concat(r.Select(Function(x) "<td>" & WebUtility.HtmlEncode(x) & "</td>"))).Append("</tr>" & vbCrLf)
            Next
            Return sb.Append("</table></body></html>" & vbCrLf).ToString()
        End Function

        Private Function RtfText(s As String) As String
            Return String.Concat(s.Select(Function(ch) If(ch = "\"c OrElse ch = "{"c OrElse ch = "}"c, "\" & ch, If(AscW(ch) > 127, "\u" & CShort(AscW(ch) - If(AscW(ch) > 32767, 65536, 0)) & "?", ch.ToString()))))
        End Function

        Private Function Rtf(head As String(), rows As List(Of String())) As String
            Dim w = 13958 \ Math.Max(head.Length, 1)
            Dim rowDef = "\trowd\trgaph60" & String.Concat(Enumerable.Range(1, head.Length).Select(Function(i) "\clbrdrt\brdrs\clbrdrl\brdrs\clbrdrb\brdrs\clbrdrr\brdrs\cellx" & (i * w)))
            Dim sb As New StringBuilder("{\rtf1\ansi\deff0{\fonttbl{\f0\fswiss Arial;}}\landscape\paperw16838\paperh11906\margl1440\margr1440\f0\fs18" & vbCrLf)
            sb.Append(rowDef).Append(String.Concat(head.Select(Function(x) "\pard\intbl{\b " & RtfText(x) & "}\cell"))).Append("\row" & vbCrLf)
            For Each r In rows
                sb.Append(rowDef).Append(String.Concat(r.Select(Function(x) "\pard\intbl " & RtfText(x) & "\cell"))).Append("\row" & vbCrLf)
            Next
            Return sb.Append("}").ToString()
        End Function

        ''' <summary>A4 pages (landscape beyond six columns) with a table in Helvetica 8 pt.</summary>
        Private Function Pdf(head As String(), rows As List(Of String())) As Byte()
            Dim enc = Encoding.GetEncoding(1252)
            Dim pw = If(head.Length > 6, 842, 595), ph = If(head.Length > 6, 595, 842), m = 30, lh = 12
            Dim cw = (pw - 2 * m) / Math.Max(head.Length, 1), perPage = (ph - 2 * m) \ lh - 1
            Dim pdfStr = Function(s As String) "(" & s.Substring(0, Math.Min(s.Length, Math.Max(1, CInt(cw / 4.4) - 1))).Replace("\", "\\").Replace("(", "\(").Replace(")", "\)") & ")"
            Dim pages As New List(Of String)
            For start = 0 To Math.Max(rows.Count - 1, 0) Step perPage
                Dim sb As New StringBuilder("0.5 w" & vbLf)
                Dim lines = {head}.Concat(rows.Skip(start).Take(perPage)).ToList()
                For i = 0 To lines.Count - 1
                    Dim y = ph - m - (i + 1) * lh
                    For j = 0 To lines(i).Length - 1
                        sb.AppendFormat(Globalization.CultureInfo.InvariantCulture, "BT /{0} 8 Tf {1:0.##} {2} Td {3} Tj ET" & vbLf, If(i = 0, "F2", "F1"), m + j * cw + 2, y + 3, pdfStr(lines(i)(j)))
                    Next
                    sb.AppendFormat(Globalization.CultureInfo.InvariantCulture, "{0} {1} m {2} {1} l S" & vbLf, m, y, pw - m)
                Next
                pages.Add(sb.ToString())
            Next
            Dim objs As New List(Of String) From {"<< /Type /Catalog /Pages 2 0 R >>",
                "<< /Type /Pages /Kids [" & String.Join(" ", pages.Select(Function(p, i) (5 + 2 * i) & " 0 R")) & "] /Count " & pages.Count & " >>",
                "<< /Type /Font /Subtype /Type1 /BaseFont /Helvetica /Encoding /WinAnsiEncoding >>",
                "<< /Type /Font /Subtype /Type1 /BaseFont /Helvetica-Bold /Encoding /WinAnsiEncoding >>"}
            For i = 0 To pages.Count - 1
                objs.Add("<< /Type /Page /Parent 2 0 R /MediaBox [0 0 " & pw & " " & ph & "] /Resources << /Font << /F1 3 0 R /F2 4 0 R >> >> /Contents " & (6 + 2 * i) & " 0 R >>")
                objs.Add("<< /Length " & enc.GetByteCount(pages(i)) & " >>" & vbLf & "stream" & vbLf & pages(i) & "endstream")
            Next
            Using ms As New MemoryStream
                Dim put = Sub(s As String)
                              Dim b = enc.GetBytes(s)
                              ms.Write(b, 0, b.Length)
                          End Sub
                put("%PDF-1.4" & vbLf)
                Dim offsets As New List(Of Long)
                For i = 0 To objs.Count - 1
                    offsets.Add(ms.Position)
                    put((i + 1) & " 0 obj" & vbLf & objs(i) & vbLf & "endobj" & vbLf)
                Next
                Dim xref = ms.Position
                put("xref" & vbLf & "0 " & (objs.Count + 1) & vbLf & "0000000000 65535 f " & vbLf & String.Concat(offsets.Select(Function(o) o.ToString("0000000000") & " 00000 n " & vbLf)))
                put("trailer" & vbLf & "<< /Size " & (objs.Count + 1) & " /Root 1 0 R >>" & vbLf & "startxref" & vbLf & xref & vbLf & "%%EOF" & vbLf)
                Return ms.ToArray()
            End Using
        End Function

        ''' <summary>One sheet: a bold header row, numbers as numbers, the rest as text.</summary>
        Private Sub Excel(view As GridView, cols As List(Of Columns.GridColumn), head As String(), path As String, xls As Boolean)
            Dim wb As IWorkbook = If(xls, CType(New NPOI.HSSF.UserModel.HSSFWorkbook(), IWorkbook), New NPOI.XSSF.UserModel.XSSFWorkbook())
            Dim sh = wb.CreateSheet("Export")
            Dim bold = wb.CreateCellStyle(), f = wb.CreateFont()
            f.IsBold = True : bold.SetFont(f)
            Dim hr = sh.CreateRow(0)
            For j = 0 To head.Length - 1
                hr.CreateCell(j).SetCellValue(head(j)) : hr.GetCell(j).CellStyle = bold
                sh.SetColumnWidth(j, Math.Min(60, Math.Max(10, head(j).Length + 2)) * 256)
            Next
            For h = 0 To view.DataRowCount - 1
                Dim r = sh.CreateRow(h + 1)
                For j = 0 To cols.Count - 1
                    Dim v = view.GetRowCellValue(h, cols(j))
                    If TypeOf v Is Byte OrElse TypeOf v Is Short OrElse TypeOf v Is Integer OrElse TypeOf v Is Long OrElse TypeOf v Is Single OrElse TypeOf v Is Double OrElse TypeOf v Is Decimal Then
                        r.CreateCell(j).SetCellValue(CDbl(v))
                    Else
                        r.CreateCell(j).SetCellValue(view.GetRowCellDisplayText(h, cols(j)))
                    End If
                Next
            Next
            Using fs As New FileStream(path, FileMode.Create)
                wb.Write(fs)
            End Using
        End Sub

    End Module

End Namespace
