' Drives the main window's print preview, export buttons, export menu and reports as a user would,
' and checks what the previews show and what files the exports write. OpenScript selects a script
' in the navigation bar. WhenShown runs a click while a timer waits for the window it opens, hands
' that window to a check and closes it, so the test is not left waiting on the window. Shown pulls
' the report out of that window's document viewer. ExportInto points the export folder at a chosen
' directory for one action and lists the Export_* files written there.
Imports System.IO
Imports System.Reflection
Imports System.Text
Imports DevExpress.XtraNavBar
Imports DevExpress.XtraPrinting.Preview
Imports DevExpress.XtraReports.UI
Imports Xunit

''' <summary>T11 print preview and export of the grid, T12 reports, T18 the export menu of the export group's caption button.</summary>
Public Class ReportExportTests
    Implements IDisposable

    Public Sub Dispose() Implements IDisposable.Dispose
        ' xUnit creates one instance per test and disposes it afterwards, so the session is closed
        ' after each test, whether it passed or failed.
        Ui(AddressOf MainSession.Close)
    End Sub

    ''' <summary>Clicks the script's entry in the navigation bar, as the user does.</summary>
    Friend Shared Sub OpenScript(f As F_Main, caption As String)
        ' Walks every group's links in order, and the first link whose caption matches exactly
        ' wins, so a duplicate caption in a later group is never reached.
        For Each g As NavBarGroup In f.nbcMain.Groups
            For Each l As NavBarItemLink In g.ItemLinks
                ' The group is made active and the link selected before the click, so the window
                ' is in the same state as after a real click.
                If l.Caption = caption Then f.nbcMain.ActiveGroup = g : f.nbcMain.SelectedLink = l : l.PerformClick() : Return
            Next
        Next
        ' No link has that caption, so the test fails with the caption as the message instead of
        ' going on with no script open.
        Throw New ArgumentException(caption)
    End Sub

    ''' <summary>
    ''' Runs act on the window's thread; the first window of type T it opens is handed to look and then closed,
    ''' as the user closes it. Gives the message boxes' texts. The window is looked for every pollMs milliseconds.
    ''' </summary>
    Friend Shared Function WhenShown(Of T As Form)(act As Action, look As Action(Of T), Optional pollMs As Integer = 200) As List(Of String)
        ' Set inside the timer's handler and rethrown only after the whole action has returned, so
        ' a failing check never leaves the window open.
        Dim failure As Exception = Nothing
        Dim boxes = Ui(Sub()
                           ' A Windows Forms timer ticks on the thread that runs the message loop,
                           ' so its handler can touch the window; if act shows the window modally,
                           ' the modal loop keeps this timer ticking.
                           Dim tm As New Timer With {.Interval = pollMs}
                           AddHandler tm.Tick, Sub()
                                                   ' Only a visible form counts, so a form of type T
                                                   ' that exists but is not yet shown is skipped until
                                                   ' a later tick.
                                                   Dim w = Application.OpenForms.OfType(Of T).FirstOrDefault(Function(x) x.Visible)
                                                   If w Is Nothing Then Return
                                                   ' Stopped before the check, so the next tick cannot
                                                   ' re-enter a slow look, and only the first window
                                                   ' found is ever examined.
                                                   tm.Stop()
                                                   Try
                                                       look(w)
                                                   Catch ex As Exception
                                                       failure = ex
                                                   End Try
                                                   ' Closed even when the check threw, so that act can
                                                   ' return and the failure can be reported.
                                                   w.Close()
                                               End Sub
                           tm.Start()
                           Try
                               act()
                           Finally
                               ' The timer is disposed whether act returns or throws; if no window
                               ' appeared, look is never called and no failure is recorded.
                               tm.Dispose()
                           End Try
                       End Sub)
        ' The original exception becomes the inner exception, so its stack trace is kept; only its
        ' message is copied to the outer one.
        If failure IsNot Nothing Then Throw New Exception(failure.Message, failure)
        Return boxes
    End Function

    Private Shared Function Shown(w As Form) As XtraReport
        ' Single requires exactly one DocumentViewer among the window's direct child controls, and
        ' the cast fails if its source is not an XtraReport.
        Return CType(w.Controls.OfType(Of DocumentViewer).Single.DocumentSource, XtraReport)
    End Function

    ''' <summary>
    ''' Runs act with the local application data folder, where the export writes, set to dir (Mono takes it from
    ''' XDG_DATA_HOME); gives the Export_* files in dir.
    ''' </summary>
    Private Shared Function ExportInto(dir As String, act As Action) As List(Of String)
        ' The previous value, which may be Nothing, is kept and restored in Finally, so later
        ' tests see the original folder even when act fails.
        Dim old = Environment.GetEnvironmentVariable("XDG_DATA_HOME")
        Environment.SetEnvironmentVariable("XDG_DATA_HOME", dir)
        Try
            act()
        Finally
            Environment.SetEnvironmentVariable("XDG_DATA_HOME", old)
        End Try
        ' If act never created dir, this gives an empty list instead of an exception; only names
        ' starting with Export_ directly in dir are returned.
        Return If(Directory.Exists(dir), Directory.GetFiles(dir, "Export_*").ToList, New List(Of String))
    End Function

    <Fact>
    Public Sub PrintPreview_ShowsTheGridUnderTheScriptsCaption()
        Dim f = Open(ActionMode.StandartMode, Nothing)
        Ui(Sub() OpenScript(f, "Standorte"))
        Dim title = "", cells As String() = Nothing, pages = 0
        WhenShown(Of PrintPreviewRibbonFormEx)(Sub() f.bbiPrintPreview.PerformClick(),
            Sub(w)
                Dim r = Shown(w)
                title = r.DisplayName
                ' Follows the first child at each of two nesting levels; the innermost controls'
                ' texts are the header cells, compared with the visible columns' captions.
                cells = r.Bands(BandKind.PageHeader).Controls(0).Controls(0).Controls.Select(Function(c) c.Text).ToArray
                pages = r.Pages.Count
            End Sub)
        Assert.Equal("Standorte", title)
        Assert.Equal({"BEZEICHNUNG", "GRUPPE"}, cells)
        Assert.Equal(1, pages)
    End Sub

    ''' <summary>Each item writes its format with the grid's visible columns and rows, read back here.</summary>
    <Fact>
    Public Sub Export_WritesEachFormat_WithTheVisibleColumnsAndRows()
        Dim f = Open(ActionMode.StandartMode, Nothing)
        Dim shown As String() = Nothing
        Ui(Sub()
               OpenScript(f, "Standorte")
               Dim gv = f.ucMain.gvMain
               ' Builds the expected lines in the text export's form: a header line of the visible
               ' captions, then one line of display texts per data row, all tab-separated.
               ' DataRowCount counts data rows only, not group rows.
               shown = {String.Join(vbTab, gv.VisibleColumns.Select(Function(c) c.Caption))}.Concat(
                   Enumerable.Range(0, gv.DataRowCount).Select(Function(h) String.Join(vbTab, gv.VisibleColumns.Select(Function(c) gv.GetRowCellDisplayText(h, c))))).ToArray
           End Sub)
        Assert.Equal("BEZEICHNUNG" & vbTab & "GRUPPE", shown(0))
        Assert.Contains("Lager Süd" & vbTab & "Standort", shown)
        Dim files As New Dictionary(Of String, String)
        For Each item In {f.bbiExportToPDF, f.bbiExportToXLSX, f.bbiExportToHTML, f.bbiExportToText, f.bbiExportToMHT, f.bbiExportToXLS, f.bbiExportToRTF}
            ' Captions look like "Export to PDF", as the menu test shows. Substring(10) drops the
            ' ten characters of "Export to ", leaving "PDF" or "Text", which are lowercased;
            ' "text" becomes "txt" so that the key matches the file extension.
            Dim ext = item.Caption.Substring(10).ToLower.Replace("text", "txt")
            ' Each export must raise no message box and must write exactly one file with this
            ' extension. Files from earlier exports stay in the shared folder, so Single filters
            ' by extension instead of expecting only one file in all.
            files(ext) = ExportInto(MainSession.Dir, Sub() Assert.Empty(Ui(Sub() item.PerformClick()))).Single(Function(p) p.EndsWith("." & ext))
        Next
        ' The text export must reproduce the header and rows line for line, tab-separated, in grid
        ' order.
        Assert.Equal(shown, File.ReadAllLines(files("txt")))
        ' HTML writes the umlaut as a numeric character reference; ü is code point 252.
        Assert.Contains("<tr><td>Lager S&#252;d</td><td>Standort</td></tr>", File.ReadAllText(files("html")))
        Dim mht = File.ReadAllText(files("mht"))
        ' The MHT is split at blank lines, and the third part is decoded as the base64 HTML body.
        Dim b64 = mht.Split({vbCrLf & vbCrLf}, StringSplitOptions.None)(2)
        Assert.Contains("<th>BEZEICHNUNG</th>", Encoding.UTF8.GetString(Convert.FromBase64String(b64)))
        Assert.Contains("\pard\intbl Lager S\u252?d\cell\pard\intbl Standort\cell\row", File.ReadAllText(files("rtf")))
        ' Decoded as Windows-1252, so a ü byte stored in that code page reads back as ü. The check
        ' relies on the text operator being stored uncompressed.
        Dim pdf = Encoding.GetEncoding(1252).GetString(File.ReadAllBytes(files("pdf")))
        Assert.StartsWith("%PDF-1.4", pdf)
        Assert.Contains("(Lager Süd) Tj", pdf)
        For Each x In {"xls", "xlsx"}
            Using s = File.OpenRead(files(x))
                ' NPOI's WorkbookFactory tells from the stream whether it is binary XLS or XLSX,
                ' so one loop reads both formats.
                Dim sh = NPOI.SS.UserModel.WorkbookFactory.Create(s).GetSheetAt(0)
                ' LastRowNum is zero-based, hence the +1. Every sheet row's first two cells,
                ' joined by a tab, must equal the expected lines.
                Assert.Equal(shown, Enumerable.Range(0, sh.LastRowNum + 1).Select(Function(i) sh.GetRow(i).GetCell(0).StringCellValue & vbTab & sh.GetRow(i).GetCell(1).StringCellValue))
            End Using
        Next
    End Sub

    <Fact>
    Public Sub Export_NothingWhenTheGridIsEmpty_MessageWhenTheFolderIsMissing()
        Dim f = Open(ActionMode.StandartMode, Nothing)
        ' No script is open yet, so there is nothing to export: no file is written and no message
        ' box appears.
        Assert.Empty(ExportInto(MainSession.Dir, Sub() Assert.Empty(Ui(Sub() f.bbiExportToPDF.PerformClick()))))

        Ui(Sub() OpenScript(f, "Standorte"))
        ' A subfolder that is never created; the export must report it and must not create it.
        Dim missing = Path.Combine(MainSession.Dir, "fehlt")
        Dim boxes As List(Of String) = Nothing
        ExportInto(missing, Sub() boxes = Ui(Sub() f.bbiExportToPDF.PerformClick()))
        Assert.Equal({"Pfad existiert nicht.[" & missing & "]"}, boxes)
        Assert.False(Directory.Exists(missing))
    End Sub

    ''' <summary>T18: the caption button of the export group opens the export menu; its entry exports.</summary>
    <Fact>
    Public Sub ExportGroupCaptionButton_OpensTheExportMenu()
        Dim f = Open(ActionMode.StandartMode, Nothing)
        Ui(Sub() OpenScript(f, "Standorte"))
        Dim entries As String() = Nothing
        Dim written = ExportInto(MainSession.Dir, Sub() Ui(Sub()
               Dim bars = f.rcMain.Controls.OfType(Of TabControl).Single.TabPages.Cast(Of TabPage).SelectMany(Function(p) p.Controls.OfType(Of ToolStrip))
               ' Single fails unless exactly one button has the text "..." and the export group's
               ' caption as its tooltip.
               bars.SelectMany(Function(b) b.Items.OfType(Of ToolStripButton)).Single(Function(b) b.Text = "..." AndAlso b.ToolTipText = f.rpgExport.Text).PerformClick()
               Pump(300)
               ' the menu that opened: the visible context menu holding the export entries
               Dim views = CType(GetType(DevExpress.XtraBars.BarItem).GetField("views", BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(f.bbiExportToXLSX), List(Of ToolStripItem))
               ' Of those views' owners, exactly one may be a visible ContextMenuStrip; owners of
               ' other types, or hidden ones, drop out.
               Dim menu = views.Select(Function(v) v.Owner).OfType(Of ContextMenuStrip).Single(Function(m) m.Visible)
               entries = menu.Items.Cast(Of ToolStripItem).Select(Function(i) i.Text).ToArray
               ' Index 1 is "Export to XLSX" in the order asserted below, and the extension of the
               ' written file confirms which entry ran.
               menu.Items(1).PerformClick()
               Pump(300)
           End Sub))
        Assert.Equal({"Export to PDF", "Export to XLSX", "Export to HTML", "Export to Text", "Export to MHT", "Export to XLS", "Export to RTF"}, entries)
        Assert.Equal("xlsx", Path.GetExtension(written.Single).Substring(1))
    End Sub

    ''' <summary>T12: R_MapGrid in the print tool's preview: visible columns as its table, grouped columns as groups, the map.</summary>
    <Fact>
    Public Sub Report_ShowsTheMapWithTheGridAndItsGroups()
        Dim f = Open(ActionMode.StandartMode, Nothing)
        Ui(Sub()
               OpenScript(f, "Alle_Objekte")
               ' GroupIndex 0 makes GRUPPE the first group column. A grouped DevExpress column
               ' leaves the visible columns by default, so the table is expected to hold only
               ' BEZEICHNUNG.
               f.ucMain.gvMain.Columns("GRUPPE").GroupIndex = 0
           End Sub)
        Dim groups As String() = Nothing, cells As String() = Nothing, map As System.Drawing.Image = Nothing, pages = 0
        WhenShown(Of PrintPreviewRibbonFormEx)(Sub() f.bbiReport.PerformClick(),
            Sub(w)
                Dim r = CType(Shown(w), R_MapGrid)
                ' Collects the group fields from every GroupHeaderBand, whatever the order of the
                ' bands.
                groups = r.Bands.OfType(Of GroupHeaderBand).SelectMany(Function(b) b.GroupFields).Select(Function(g) g.FieldName).ToArray
                ' Detail cells are identified by the data member bound to their Text, not by the
                ' text they display.
                cells = r.Bands(BandKind.Detail).Controls(0).Controls(0).Controls.Select(Function(c) c.DataBindings("Text").DataMember).ToArray
                map = r.xrpbImageAll.Image
                pages = r.Pages.Count
            End Sub)
        Assert.Equal({"GRUPPE"}, groups)
        Assert.Equal({"BEZEICHNUNG"}, cells)
        Assert.NotNull(map)
        Assert.Equal(1, pages)
        ' every visible column grouped: the groups and the map, no table
        Ui(Sub() f.ucMain.gvMain.Columns("BEZEICHNUNG").GroupIndex = 1)
        WhenShown(Of PrintPreviewRibbonFormEx)(Sub() f.bbiReport.PerformClick(), Sub(w) groups = Shown(w).Bands.OfType(Of GroupHeaderBand).SelectMany(Function(b) b.GroupFields).Select(Function(g) g.FieldName).ToArray)
        ' Sorted before comparing, so the order of the bands does not matter.
        Assert.Equal({"BEZEICHNUNG", "GRUPPE"}, groups.OrderBy(Function(g) g))
    End Sub

    ''' <summary>
    ''' T12: the Druckvorlagen popup lists the script's own report, then its layout templates (&lt;script&gt;_&lt;name&gt;.repx);
    ''' a template's layout is applied to R_ReportSQL (its SQL's rows in dtReport, the map in dtMap) in F_R_Preview.
    ''' </summary>
    <Fact>
    Public Sub ReportSQL_ListsOwnReportAndTemplates_TheTemplatesLayoutIsApplied()
        ' A fresh folder under the temp path; the GUID in "N" format (32 hex digits, no hyphens)
        ' keeps the name unique to this run.
        Dim templates = Path.Combine(Path.GetTempPath, "TorviLinRep_" & Guid.NewGuid.ToString("N"))
        Directory.CreateDirectory(templates)
        File.Copy(RepoPath("002_TorviLin/example/ReportTemp/Standorte_Liste.repx"), Path.Combine(templates, "Standorte_Liste.repx"))
        ' An empty file that also follows the <script>_<name>.repx pattern, but for another
        ' script, so it must not be listed for Standorte.
        File.WriteAllText(Path.Combine(templates, "Andere_Liste.repx"), "")
        Dim f = Open(ActionMode.StandartMode, Nothing, "PathReportTemplates=" & templates)
        ' A lambda, so each call reads the popup's current links rather than a snapshot taken now.
        Dim entries = Function() f.pmReportSQL.ItemLinks.Select(Function(l) l.Caption).ToArray
        Dim n = 0
        Ui(Sub()
               OpenScript(f, "Standorte")
               ' Row count of the opened script; both reports must carry exactly this many rows.
               n = f.ucMain.gvMain.DataRowCount
           End Sub)
        ' The own report's entry is captioned Druckvorlagen; the template is listed by the part of
        ' its name after "Standorte_", without .repx.
        Assert.Equal({"Druckvorlagen", "Liste"}, entries())

        Dim name = "", rows = 0, mapBytes = 0, picture = "", cols = 0
        Dim look = Sub(w As Form)
                       Dim r = CType(Shown(w), R_ReportSQL)
                       name = r.DisplayName
                       Dim ds = CType(r.DataSource, DataSet)
                       rows = ds.Tables("dtReport").Rows.Count
                       mapBytes = CType(ds.Tables("dtMap").Rows(0)("MAP_IMAGE"), Byte()).Length
                       ' FirstOrDefault?. gives Nothing when the report has no picture box, and If
                       ' turns that into an empty string, as expected for the own report.
                       picture = If(r.Bands.SelectMany(Function(b) b.Controls).OfType(Of XRPictureBox).FirstOrDefault?.DataBindings("Image").DataMember, "")
                       ' Cells in the detail table: 3 from the template's layout, 7 for the own
                       ' report, one per column of the script's rows.
                       cols = r.Bands(BandKind.Detail).Controls(0).Controls(0).Controls.Count
                   End Sub
        WhenShown(Of WfpCommGlDxCore.F_R_Preview)(Sub() f.pmReportSQL.ItemLinks(1).Item.PerformClick(), look)
        ' A single tuple compares the name, row count, picture binding and cell count at once.
        Assert.Equal(("Standorte - Liste", n, "dtMap.MAP_IMAGE", 3), (name, rows, picture, cols))
        Assert.True(mapBytes > 0)

        ' the own report: every column of the script's rows
        WhenShown(Of WfpCommGlDxCore.F_R_Preview)(Sub() f.pmReportSQL.ItemLinks(0).Item.PerformClick(), look)
        Assert.Equal(("Standorte.sql", n, "", 7), (name, rows, picture, cols))

        ' without the template folder only the own report is listed
        WfpOpenXMLCore.C_XML.SaveXmlConfigKey("PathReportTemplates", Path.Combine(templates, "fehlt"), WfpCommCore.C_SharedData.IniFilePath)
        Ui(Sub() OpenScript(f, "Standorte"))
        Assert.Equal({"Druckvorlagen"}, entries())
        Directory.Delete(templates, True)
    End Sub

End Class
