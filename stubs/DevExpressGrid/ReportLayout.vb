' Stands in for the DevExpress report layout files (.repx, not served): SaveLayout and LoadLayout use this
' stand-in's own plain text format:
'
'   first line "XtraReportLayout 1"; then one element per line: its kind, then TAB-separated Key=Value pairs
'   (in values "\\" is a backslash, "\t" a tab, "\n" a line break; lines starting with # are comments).
'   Report    PageWidth, PageHeight, Margins=left,right,top,bottom, DataMember, DisplayName
'   Style     Name, and the appearance keys
'   Band      Kind (TopMargin, ReportHeader, PageHeader, GroupHeader, Detail, PageFooter, ReportFooter,
'             BottomMargin), Height, RepeatEveryPage=True, Group=FIELD,Ascending|Descending (may repeat)
'   Label, Picture, PageInfo, Table   a control of the last Band; Row: a row of the last Table; Cell: a cell
'             of the last Row. Keys: Name, Bounds=x,y,width,height (Cell: Width), Text, Style (style name),
'             Bind=Property:Member (may repeat, e.g. Bind=Text:dtReport.NAME or Bind=Image:dtMap.MAP_IMAGE),
'             Picture: Sizing, ImageAlign, ImageUrl; PageInfo: PageInfo, Format
'   appearance keys: BackColor, ForeColor (colour name or #RRGGBB), Font=name;size;style (style e.g. Bold),
'             Padding=left,right,top,bottom, Borders (e.g. Left, Top or All), TextAlignment (e.g. MiddleCenter)
'
' Units are 1/100 inch. LoadLayout replaces bands, controls and styles; the report keeps its DataSource (and
' its DataMember when the file names none).
Imports System.Drawing
Imports System.Globalization
Imports System.IO
Imports DevExpress.Drawing
Imports DevExpress.XtraPrinting

Namespace DevExpress.XtraReports.UI

    Friend Module ReportLayout
        Private Const Magic As String = "XtraReportLayout 1"
        Private ReadOnly Inv As CultureInfo = CultureInfo.InvariantCulture

        Private Function Esc(s As String) As String
            Return s.Replace("\", "\\").Replace(vbTab, "\t").Replace(vbCrLf, "\n").Replace(vbLf, "\n")
        End Function
        Private Function Unesc(s As String) As String
            Return System.Text.RegularExpressions.Regex.Replace(s, "\\(.)", Function(m) If(m.Groups(1).Value = "t", vbTab, If(m.Groups(1).Value = "n", vbLf, m.Groups(1).Value)))
        End Function
        Private Function Num(v As Single) As String
            Return v.ToString("0.###", Inv)
        End Function
        Private Function Nums(s As String) As Single()
            Return s.Split(","c).Select(Function(x) Single.Parse(x.Trim(), Inv)).ToArray()
        End Function

        Private Function Appearance(a As XRAppearance) As IEnumerable(Of String)
            Return a.Own.Select(Function(p)
                                    Dim v = p.Value
                                    If TypeOf v Is Color Then Return p.Key & "=" & ColorTranslator.ToHtml(CType(v, Color))
                                    If TypeOf v Is DXFont Then
                                        Dim f = CType(v, DXFont)
                                        Return p.Key & "=" & f.Name & ";" & Num(f.Size) & ";" & f.Style.ToString()
                                    End If
                                    If TypeOf v Is PaddingInfo Then
                                        Dim pi = CType(v, PaddingInfo)
                                        Return p.Key & "=" & pi.Left & "," & pi.Right & "," & pi.Top & "," & pi.Bottom
                                    End If
                                    Return p.Key & "=" & v.ToString()
                                End Function)
        End Function

        Private Sub SetAppearance(a As XRAppearance, key As String, v As String)
            Select Case key
                Case "BackColor" : a.BackColor = ColorTranslator.FromHtml(v)
                Case "ForeColor" : a.ForeColor = ColorTranslator.FromHtml(v)
                Case "Font"
                    Dim p = v.Split(";"c)
                    a.Font = New DXFont(p(0), Single.Parse(p(1), Inv), If(p.Length > 2, CType([Enum].Parse(GetType(DXFontStyle), p(2)), DXFontStyle), DXFontStyle.Regular))
                Case "Padding"
                    Dim n = Nums(v)
                    a.Padding = New PaddingInfo(CInt(n(0)), CInt(n(1)), CInt(n(2)), CInt(n(3)), 100)
                Case "Borders" : a.Borders = CType([Enum].Parse(GetType(BorderSide), v), BorderSide)
                Case "TextAlignment" : a.TextAlignment = CType([Enum].Parse(GetType(TextAlignment), v), TextAlignment)
            End Select
        End Sub

        ''' <summary>
        ''' Only the properties written below are kept. Any other report, band or control setting is
        ''' lost on a save and load, whereas a DevExpress layout stores the full report definition.
        ''' </summary>
        Friend Sub Save(r As XtraReport, fileName As String)
            Dim lines As New List(Of String) From {Magic}
            Dim add = Sub(kind As String, keys As IEnumerable(Of String)) lines.Add(kind & String.Concat(keys.Select(Function(k) vbTab & Esc(k))))
            add("Report", {"PageWidth=" & r.PageWidth, "PageHeight=" & r.PageHeight, "Margins=" & String.Join(",", {r.Margins.Left, r.Margins.Right, r.Margins.Top, r.Margins.Bottom}.Select(AddressOf Num)),
                "DataMember=" & r.DataMember, "DisplayName=" & r.DisplayName}.Concat(Appearance(r)))
            For Each s In r.StyleSheet : add("Style", {"Name=" & s.Name}.Concat(Appearance(s))) : Next
            For Each b In r.Bands
                Dim gh = TryCast(b, GroupHeaderBand)
                add("Band", {"Kind=" & b.BandKind.ToString(), "Height=" & Num(b.H)}.Concat(
                    If(gh Is Nothing, {}, gh.GroupFields.Select(Function(f) "Group=" & f.FieldName & "," & f.SortOrder.ToString()).Concat({"RepeatEveryPage=" & gh.RepeatEveryPage}))).Concat(Appearance(b)))
                For Each c In b.Controls : SaveControl(c, add) : Next
            Next
            File.WriteAllLines(fileName, lines)
        End Sub

        Private Sub SaveControl(c As XRControl, add As Action(Of String, IEnumerable(Of String)))
            ' Every control that is not a picture, page info or table part is saved as Label, so
            ' it comes back as an XRLabel on Load. DevExpress restores each control's own type.
            Dim kind = If(TypeOf c Is XRPictureBox, "Picture", If(TypeOf c Is XRPageInfo, "PageInfo", If(TypeOf c Is XRTable, "Table", If(TypeOf c Is XRTableRow, "Row", If(TypeOf c Is XRTableCell, "Cell", "Label")))))
            Dim keys As New List(Of String)
            If c.Name <> "" Then keys.Add("Name=" & c.Name)
            If kind <> "Row" Then keys.Add(If(kind = "Cell", "Width=" & Num(c.W), "Bounds=" & String.Join(",", {c.X, c.Y, c.W, c.H}.Select(AddressOf Num))))
            If c.Text <> "" Then keys.Add("Text=" & c.Text)
            If c.StyleName <> "" Then keys.Add("Style=" & c.StyleName)
            keys.AddRange(c.DataBindings.Select(Function(b) "Bind=" & b.PropertyName & ":" & b.DataMember))
            Dim pb = TryCast(c, XRPictureBox), pi = TryCast(c, XRPageInfo)
            If pb IsNot Nothing Then keys.AddRange({"Sizing=" & pb.Sizing.ToString(), "ImageAlign=" & pb.ImageAlignment.ToString()}.Concat(If(pb.ImageUrl = "", {}, {"ImageUrl=" & pb.ImageUrl})))
            If pi IsNot Nothing Then keys.AddRange({"PageInfo=" & pi.PageInfo.ToString()}.Concat(If(pi.Format = "", {}, {"Format=" & pi.Format})))
            add(kind, keys.Concat(Appearance(c)))
            For Each child In c.Controls : SaveControl(child, add) : Next
        End Sub

        ''' <summary>
        ''' This reader accepts only the text format described above and throws InvalidDataException
        ''' for anything else, including a .repx file, which DevExpress LoadLayout reads.
        ''' </summary>
        Friend Sub Load(r As XtraReport, fileName As String)
            Dim lines = File.ReadAllLines(fileName)
            If lines.Length = 0 OrElse lines(0).Trim() <> Magic Then Throw New InvalidDataException("Not a report layout file: " & fileName)
            r.Bands.Clear() : r.StyleSheet.Clear() : r.Own.Clear()
            r.Padding = New PaddingInfo(0, 0, 0, 0, 100)
            Dim band As Band = Nothing, table As XRControl = Nothing, row As XRControl = Nothing
            For Each line In lines.Skip(1)
                If line.Trim() = "" OrElse line.TrimStart().StartsWith("#") Then Continue For
                Dim parts = line.Split(CChar(vbTab))
                Dim kv = parts.Skip(1).Select(Function(p) New KeyValuePair(Of String, String)(p.Split("="c)(0), Unesc(p.Substring(p.IndexOf("="c) + 1)))).ToList()
                Dim target As XRAppearance
                Select Case parts(0).Trim()
                    Case "Report" : target = r
                    Case "Style"
                        target = New XRControlStyle : r.StyleSheet.Add(CType(target, XRControlStyle))
                    Case "Band"
                        Dim kind = CType([Enum].Parse(GetType(BandKind), kv.First(Function(p) p.Key = "Kind").Value), BandKind)
                        band = If(kind = BandKind.GroupHeader, New GroupHeaderBand, If(kind = BandKind.Detail, New DetailBand, If(kind = BandKind.TopMargin, New TopMarginBand,
                            If(kind = BandKind.BottomMargin, New BottomMarginBand, If(kind = BandKind.PageHeader, New PageHeaderBand, If(kind = BandKind.PageFooter, New PageFooterBand,
                            If(kind = BandKind.ReportHeader, CType(New ReportHeaderBand, Band), New ReportFooterBand)))))))
                        r.Bands.Add(band) : target = band
                    Case "Table"
                        table = New XRTable : band.Controls.Add(table) : target = table
                    Case "Row"
                        row = New XRTableRow : table.Controls.Add(row) : target = row
                    Case "Cell"
                        target = New XRTableCell : row.Controls.Add(CType(target, XRControl))
                    Case "Picture", "PageInfo", "Label"
                        target = If(parts(0).Trim() = "Picture", New XRPictureBox, If(parts(0).Trim() = "PageInfo", CType(New XRPageInfo, XRControl), New XRLabel))
                        band.Controls.Add(CType(target, XRControl))
                    Case Else
                        Throw New InvalidDataException("Unknown element in " & fileName & ": " & parts(0))
                End Select
                Dim c = TryCast(target, XRControl)
                For Each p In kv
                    Select Case p.Key
                        Case "PageWidth" : r.PageWidth = CInt(p.Value)
                        Case "PageHeight" : r.PageHeight = CInt(p.Value)
                        Case "Margins"
                            Dim n = Nums(p.Value)
                            r.Margins = New DXMargins(n(0), n(1), n(2), n(3))
                        Case "DataMember" : If p.Value <> "" Then r.DataMember = p.Value
                        Case "DisplayName" : r.DisplayName = p.Value
                        Case "Name" : target.Name = p.Value
                        Case "Height" : c.H = Single.Parse(p.Value, Inv)
                        Case "Width" : c.W = Single.Parse(p.Value, Inv)
                        Case "Bounds"
                            Dim n = Nums(p.Value)
                            c.X = n(0) : c.Y = n(1) : c.W = n(2) : c.H = n(3)
                        Case "Group" : CType(band, GroupHeaderBand).GroupFields.Add(New GroupField(p.Value.Split(","c)(0), CType([Enum].Parse(GetType(XRColumnSortOrder), p.Value.Split(","c)(1)), XRColumnSortOrder)))
                        Case "RepeatEveryPage" : CType(band, GroupHeaderBand).RepeatEveryPage = Boolean.Parse(p.Value)
                        Case "Text" : c.Text = p.Value
                        Case "Style" : c.StyleName = p.Value
                        Case "Bind" : c.DataBindings.Add(p.Value.Split(":"c)(0), Nothing, p.Value.Substring(p.Value.IndexOf(":"c) + 1))
                        Case "Sizing" : CType(c, XRPictureBox).Sizing = CType([Enum].Parse(GetType(ImageSizeMode), p.Value), ImageSizeMode)
                        Case "ImageAlign" : CType(c, XRPictureBox).ImageAlignment = CType([Enum].Parse(GetType(ImageAlignment), p.Value), ImageAlignment)
                        Case "ImageUrl" : CType(c, XRPictureBox).ImageUrl = p.Value
                        Case "PageInfo" : CType(c, XRPageInfo).PageInfo = CType([Enum].Parse(GetType(PageInfo), p.Value), PageInfo)
                        Case "Format" : CType(c, XRPageInfo).Format = p.Value
                        Case Else : SetAppearance(target, p.Key, p.Value)
                    End Select
                Next
            Next
        End Sub
    End Module

End Namespace
