' Stands in for the DevExpress report document builder (not served): lays the report's bands out on pages
' (report header once, page header on each page, group headers when a group value changes, a detail band per
' data row, the margin bands at the page edges) and draws them with GDI+ into one bitmap per page.
Imports System.Collections
Imports System.Drawing
Imports System.Drawing.Drawing2D
Imports System.IO
Imports DevExpress.XtraPrinting

Namespace DevExpress.XtraReports.UI

    Friend Class ReportEngine
        Private Class Placed
            Public Band As Band, Y As Single, Row As DataRow
        End Class

        Private ReadOnly r As XtraReport
        Private ReadOnly pages As New List(Of List(Of Placed))
        Private y, bottom As Single, startCount As Integer

        Friend Sub New(report As XtraReport)
            r = report
        End Sub

        ''' <summary>The rows of DataSource/DataMember; Nothing when the report has no data source.</summary>
        Friend Shared Function MainTable(rep As XtraReport) As DataTable
            Dim ds = TryCast(rep.DataSource, DataSet)
            If ds IsNot Nothing Then
                Dim name = If(rep.DataMember, "").Split("."c)(0)
                Return If(name <> "" AndAlso ds.Tables.Contains(name), ds.Tables(name), If(ds.Tables.Count > 0, ds.Tables(0), Nothing))
            End If
            Return If(TryCast(rep.DataSource, DataTable), TryCast(rep.DataSource, DataView)?.ToTable())
        End Function

        Private Shared Function Height(b As Band) As Single
            Return Math.Max(b.H, If(b.Controls.Count = 0, 0, b.Controls.Max(Function(c) c.Y + c.H)))
        End Function

        Friend Function Render() As List(Of Bitmap)
            Dim t = MainTable(r)
            Dim rows As IEnumerable(Of DataRow) = If(t Is Nothing, {CType(Nothing, DataRow)}, t.Rows.Cast(Of DataRow)())
            ' outermost group first: the first group header added is the innermost
            Dim groups = r.Bands.OfType(Of GroupHeaderBand)().Reverse().ToList()
            Dim keys = groups.SelectMany(Function(g) g.GroupFields).Where(Function(f) t IsNot Nothing AndAlso t.Columns.Contains(f.FieldName)).ToList()
            If keys.Count > 0 Then
                Dim cmp = Function(a As Object, b As Object) If(TypeOf a Is DBNull, If(TypeOf b Is DBNull, 0, -1), If(TypeOf b Is DBNull, 1, Comparer.Default.Compare(a, b)))
                Dim list = rows.ToList()
                Dim idx = list.Select(Function(x, i) New KeyValuePair(Of DataRow, Integer)(x, i)).ToDictionary(Function(p) p.Key, Function(p) p.Value)
                list.Sort(Function(a, b)
                              For Each k In keys
                                  Dim c = cmp(a(k.FieldName), b(k.FieldName))
                                  If c <> 0 Then Return If(k.SortOrder = XRColumnSortOrder.Descending, -c, c)
                              Next
                              Return idx(a).CompareTo(idx(b))
                          End Function)
                rows = list
            End If
            Dim detail = r.Bands(BandKind.Detail), header = r.Bands(BandKind.ReportHeader)
            NewPage(rows.FirstOrDefault(), Nothing, header)
            Dim prev As DataRow = Nothing, first = True
            For Each row In rows
                Dim level = If(first, 0, groups.Count)
                For i = 0 To groups.Count - 1
                    If Not first AndAlso groups(i).GroupFields.Any(Function(f) row IsNot Nothing AndAlso row.Table.Columns.Contains(f.FieldName) AndAlso Not Equals(row(f.FieldName), prev(f.FieldName))) Then level = i : Exit For
                Next
                Dim current = row
                Dim repeat = groups.Where(Function(g) g.RepeatEveryPage).Select(Function(g) New Placed With {.Band = g, .Row = current}).ToList()
                For i = level To groups.Count - 1 : Place(groups(i), row, repeat) : Next
                If detail IsNot Nothing Then Place(detail, row, repeat)
                prev = row : first = False
            Next
            Dim footer = r.Bands(BandKind.ReportFooter)
            If footer IsNot Nothing Then Place(footer, prev, Nothing)
            Return Enumerable.Range(0, pages.Count).Select(Function(i) Draw(i)).ToList()
        End Function

        ''' <summary>Starts a page: the report header (first page only), the page header, the repeated group headers.</summary>
        Private Sub NewPage(row As DataRow, repeat As List(Of Placed), Optional reportHeader As Band = Nothing)
            pages.Add(New List(Of Placed))
            startCount = Integer.MaxValue
            y = r.Margins.Top
            bottom = r.PageHeight - r.Margins.Bottom - If(r.Bands(BandKind.PageFooter) Is Nothing, 0, Height(r.Bands(BandKind.PageFooter)))
            If reportHeader IsNot Nothing Then Place(reportHeader, row, Nothing)
            Dim ph = r.Bands(BandKind.PageHeader)
            If ph IsNot Nothing Then Place(ph, row, Nothing)
            If repeat IsNot Nothing Then
                For Each p In repeat : Place(p.Band, p.Row, Nothing) : Next
            End If
            startCount = pages.Last().Count
        End Sub

        Private Sub Place(b As Band, row As DataRow, repeat As List(Of Placed))
            Dim h = Height(b)
            If y + h > bottom AndAlso pages.Last().Count > startCount Then NewPage(row, repeat?.TakeWhile(Function(p) p.Band IsNot b).ToList())
            pages.Last().Add(New Placed With {.Band = b, .Y = y, .Row = row})
            y += h
        End Sub

        Private Function Draw(index As Integer) As Bitmap
            Dim bmp As New Bitmap(r.PageWidth, r.PageHeight)
            bmp.SetResolution(100, 100)
            Using g = Graphics.FromImage(bmp)
                g.Clear(Color.White)
                g.SmoothingMode = SmoothingMode.AntiAlias
                g.TextRenderingHint = Text.TextRenderingHint.AntiAlias
                Dim ctx As New DrawContext With {.G = g, .Page = index + 1, .Pages = pages.Count, .Report = r}
                Dim rowOne = pages(index).Select(Function(p) p.Row).FirstOrDefault(Function(x) x IsNot Nothing)
                Dim top = r.Bands(BandKind.TopMargin), bot = r.Bands(BandKind.BottomMargin)
                If top IsNot Nothing Then DrawBand(ctx, top, 0, rowOne)
                For Each p In pages(index) : DrawBand(ctx, p.Band, p.Y, p.Row) : Next
                If bot IsNot Nothing Then DrawBand(ctx, bot, r.PageHeight - r.Margins.Bottom, rowOne)
                Dim pf = r.Bands(BandKind.PageFooter)
                If pf IsNot Nothing Then DrawBand(ctx, pf, r.PageHeight - r.Margins.Bottom - Height(pf), rowOne)
            End Using
            Return bmp
        End Function

        Private Class DrawContext
            Public G As Graphics, Page, Pages As Integer, Report As XtraReport
        End Class

        Private Sub DrawBand(ctx As DrawContext, b As Band, top As Single, row As DataRow)
            For Each c In b.Controls : DrawControl(ctx, c, New RectangleF(r.Margins.Left + c.X, top + c.Y, c.W, c.H), row) : Next
        End Sub

        Private Sub DrawControl(ctx As DrawContext, c As XRControl, rect As RectangleF, row As DataRow)
            If c.BackColor <> Color.Empty AndAlso c.BackColor <> Color.Transparent Then
                Using br As New SolidBrush(c.BackColor) : ctx.G.FillRectangle(br, rect) : End Using
            End If
            If TypeOf c Is XRTable Then
                Dim rh = rect.Height / Math.Max(1, c.Controls.Count)
                For i = 0 To c.Controls.Count - 1
                    DrawControl(ctx, c.Controls(i), New RectangleF(rect.X, rect.Y + i * rh, rect.Width, rh), row)
                Next
                Return
            ElseIf TypeOf c Is XRTableRow Then
                Dim x = rect.X
                For Each cell In c.Controls
                    DrawControl(ctx, cell, New RectangleF(x, rect.Y, cell.W, rect.Height), row)
                    x += cell.W
                Next
                Return
            End If
            Dim pad = c.Padding
            Dim inner As New RectangleF(rect.X + pad.Left, rect.Y + pad.Top, rect.Width - pad.Left - pad.Right, rect.Height - pad.Top - pad.Bottom)
            Dim pic = TypeOf c Is XRPictureBox
            Dim value = BoundValue(c, If(pic, "Image", "Text"), row)
            If pic Then
                Dim img = TryCast(value, Image)
                If TypeOf value Is Byte() Then img = Image.FromStream(New MemoryStream(CType(value, Byte())))
                If img Is Nothing Then img = CType(c, XRPictureBox).Image
                If img Is Nothing AndAlso File.Exists(CType(c, XRPictureBox).ImageUrl) Then img = Image.FromFile(CType(c, XRPictureBox).ImageUrl)
                If img IsNot Nothing Then DrawImage(ctx.G, img, CType(c, XRPictureBox), inner)
            Else
                Dim text As String
                If TypeOf c Is XRPageInfo Then
                    Dim pi = CType(c, XRPageInfo)
                    Dim v As Object = If(pi.PageInfo = PageInfo.DateTime, DateTime.Now, If(pi.PageInfo = PageInfo.UserName, Environment.UserName, CObj(ctx.Page)))
                    Dim fmt = If(pi.Format <> "", pi.Format, If(pi.PageInfo = PageInfo.NumberOfTotal, "{0} / {1}", "{0}"))
                    text = If(pi.PageInfo = PageInfo.None, pi.Text, String.Format(fmt, v, ctx.Pages))
                Else
                    text = If(c.DataBindings("Text") Is Nothing, c.Text, If(value Is Nothing OrElse TypeOf value Is DBNull OrElse TypeOf value Is Byte(), "", value.ToString()))
                End If
                Dim n = c.TextAlignment.ToString()
                Using f = c.Font.ToFont(), br As New SolidBrush(c.ForeColor), sf As New StringFormat With {.Trimming = StringTrimming.EllipsisCharacter,
                    .Alignment = If(n.EndsWith("Center"), StringAlignment.Center, If(n.EndsWith("Right"), StringAlignment.Far, StringAlignment.Near)),
                    .LineAlignment = If(n.StartsWith("Middle"), StringAlignment.Center, If(n.StartsWith("Bottom"), StringAlignment.Far, StringAlignment.Near))}
                    ctx.G.DrawString(text, f, br, inner, sf)
                End Using
            End If
            Dim bs = c.Borders
            If bs <> BorderSide.None Then
                ' Each border is drawn in black, one unit wide, because the stub's controls have
                ' no BorderColor or BorderWidth; DevExpress controls have both, and the real
                ' document draws borders with them.
                Using pen As New Pen(Color.Black, 1)
                    If (bs And BorderSide.Left) <> 0 Then ctx.G.DrawLine(pen, rect.Left, rect.Top, rect.Left, rect.Bottom)
                    If (bs And BorderSide.Top) <> 0 Then ctx.G.DrawLine(pen, rect.Left, rect.Top, rect.Right, rect.Top)
                    If (bs And BorderSide.Right) <> 0 Then ctx.G.DrawLine(pen, rect.Right, rect.Top, rect.Right, rect.Bottom)
                    If (bs And BorderSide.Bottom) <> 0 Then ctx.G.DrawLine(pen, rect.Left, rect.Bottom, rect.Right, rect.Bottom)
                End Using
            End If
        End Sub

        Private Shared Sub DrawImage(g As Graphics, img As Image, pb As XRPictureBox, box As RectangleF)
            Dim w As Single = img.Width, h As Single = img.Height
            Dim scale = Math.Min(box.Width / w, box.Height / h)
            Select Case pb.Sizing
                Case ImageSizeMode.StretchImage
                    w = box.Width : h = box.Height
                Case ImageSizeMode.ZoomImage
                    w *= scale : h *= scale
                Case ImageSizeMode.Squeeze
                    If scale < 1 Then w *= scale : h *= scale
            End Select
            Dim n = If(pb.ImageAlignment = ImageAlignment.Default, If(pb.Sizing = ImageSizeMode.CenterImage, "MiddleCenter", "TopLeft"), pb.ImageAlignment.ToString())
            Dim x = box.X + If(n.EndsWith("Center"), (box.Width - w) / 2, If(n.EndsWith("Right"), box.Width - w, 0))
            Dim yy = box.Y + If(n.StartsWith("Middle"), (box.Height - h) / 2, If(n.StartsWith("Bottom"), box.Height - h, 0))
            Dim state = g.Save()
            g.SetClip(box)
            g.DrawImage(img, x, yy, w, h)
            g.Restore(state)
        End Sub

        ''' <summary>
        ''' The value of a binding: "FIELD" from the current row, "TABLE.FIELD" from the current row when TABLE
        ''' is the report's table, else from the first row of that table of the DataSet.
        ''' </summary>
        Private Function BoundValue(c As XRControl, prop As String, row As DataRow) As Object
            Dim b = c.DataBindings(prop)
            If b Is Nothing OrElse String.IsNullOrEmpty(b.DataMember) Then Return Nothing
            Dim parts = b.DataMember.Split("."c)
            Dim field = parts.Last()
            Dim table As DataTable = row?.Table
            If parts.Length > 1 AndAlso (table Is Nothing OrElse table.TableName <> parts(0)) Then
                Dim ds = If(TryCast(b.DataSource, DataSet), TryCast(r.DataSource, DataSet))
                table = If(ds IsNot Nothing AndAlso ds.Tables.Contains(parts(0)), ds.Tables(parts(0)), Nothing)
                row = If(table IsNot Nothing AndAlso table.Rows.Count > 0, table.Rows(0), Nothing)
            End If
            Return If(row IsNot Nothing AndAlso row.Table.Columns.Contains(field), row(field), Nothing)
        End Function
    End Class

End Namespace
