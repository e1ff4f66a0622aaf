Imports System.IO
Imports System.Reflection
Imports System.Threading
Imports DevExpress.XtraNavBar
Imports Newtonsoft.Json.Linq
Imports Xunit

''' <summary>T15 workspaces, T16 the about dialog, T19 the unhandled-error dialog.</summary>
Public Class WorkspaceAboutErrorTests
    Implements IDisposable

    Public Sub Dispose() Implements IDisposable.Dispose
        Ui(AddressOf MainSession.Close)
    End Sub

    ''' <summary>
    ''' Saving a workspace keeps the navigation state in ConfigArbeitsbereich.json; at the next start the templates
    ''' are in the workspace menu and StandardArbeitsbereich is applied: group, collapsed state and script restored.
    ''' </summary>
    <Fact>
    Public Sub Workspace_SavedWithTheNavigationState_AppliedAtTheStartRestoresIt()
        Dim templates = Path.Combine(Application.StartupPath, "Templates_Arbeitsbereich")
        Directory.CreateDirectory(templates)
        Try
            Dim f = Open(ActionMode.StandartMode, Nothing)
            Assert.Equal("Aktuelles Modell: Keine Modelle", f.bsiWorkspaceModel.Caption)
            Ui(Sub()
                   ReportExportTests.OpenScript(f, "Leitungen_und_Zonen")
                   ' what the workspace menu's "save" entry does with the name the user types, twice: the second save updates the entry
                   For Each state In {NavPaneState.Collapsed, NavPaneState.Expanded}
                       f.nbcMain.OptionsNavPane.NavPaneState = state
                       f.wmGeo.CaptureWorkspace("Netzansicht")
                       f.wmGeo.SaveWorkspace("Netzansicht", Path.Combine(f.bwmSpace.WorkspacesPath, "Netzansicht.xml"))
                   Next
               End Sub)
            Dim saved = Assert.Single(JObject.Parse(File.ReadAllText(Path.Combine(templates, "ConfigArbeitsbereich.json")))("ConfigWorkspace"))
            Assert.Equal("Netzansicht", CStr(saved("Name")))
            Assert.Equal("{""SelectedLinkName"":""GR_Netz_Leitungen_und_Zonen.sql"",""ActiveGroupName"":""Netz"",""Collapsed"":false}", saved("ConfigNavBar").ToString(Newtonsoft.Json.Formatting.None))

            f = Open(ActionMode.StandartMode, Nothing, "StandardArbeitsbereich=Netzansicht")
            Assert.Equal({"Netzansicht"}, f.wmGeo.Workspaces.Select(Function(w) w.Name))
            Assert.Equal("Aktualle Modell: Netzansicht", f.bsiWorkspaceModel.Caption)
            Assert.Equal("Netz", f.nbcMain.ActiveGroup.Name)
            Assert.Equal("GR_Netz_Leitungen_und_Zonen.sql", f.nbcMain.SelectedLink.ItemName)
            Assert.Equal(NavPaneState.Expanded, f.nbcMain.OptionsNavPane.NavPaneState)
            Assert.Equal(2, f.ucMain.gvMain.DataRowCount)
        Finally
            Directory.Delete(templates, True)
        End Try
    End Sub

    ''' <summary>T16: version, database host and instance, ini and SQL folder; it fades in; Esc closes it. Without a connection the database rows are hidden.</summary>
    <Fact>
    Public Sub About_ShowsVersionConnectionAndPaths_FadesIn_EscCloses_NoConnectionHidesTheDatabaseRows()
        Dim f = Open(ActionMode.StandartMode, Nothing)
        Dim texts As String() = Nothing, hidden As Boolean(), firstOpacity, lastOpacity As Double
        Dim look = Sub(a As F_About)
                       firstOpacity = a.Opacity
                       Dim until = Date.Now.AddSeconds(3)
                       While a.Opacity < 0.99 AndAlso Date.Now < until
                           Application.DoEvents() : Thread.Sleep(10)
                       End While
                       lastOpacity = a.Opacity
                       texts = {a.lcVersion.Text, a.txtDatasource.Text, a.txtInstance.Text, a.txtIniXmlPath.Text, a.txtSqlDirPath.Text}
                       hidden = New Control() {a.lcDBHost, a.txtDatasource, a.lcDBInstance, a.txtInstance}.Select(Function(c) Not c.Visible).ToArray
                       ' the user presses Esc
                       a.GetType.GetMethod("OnKeyDown", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(a, {New KeyEventArgs(Keys.Escape)})
                   End Sub
        ' looked at within 10 ms of showing, before the 20-ms fade steps pass half opacity
        ReportExportTests.WhenShown(Of F_About)(Sub() f.bbiAbout.PerformClick(), look, 10)
        Assert.Equal({"Version: " & GetType(F_Main).Assembly.GetName.Version.ToString, MainSession.Dir, "TorviLin", WfpCommCore.C_SharedData.IniFilePath, C_Main.SqlScriptDirPath}, texts)
        Assert.Equal({False, False, False, False}, hidden)
        Assert.True(firstOpacity < 0.5 AndAlso lastOpacity >= 0.99)

        WfpDALCore.C_ConnStr.ConnectionIndex = 5
        Try
            ReportExportTests.WhenShown(Of F_About)(Sub() f.bbiAbout.PerformClick(), look)
        Finally
            WfpDALCore.C_ConnStr.ConnectionIndex = 0
        End Try
        Assert.Equal({True, True, True, True}, hidden)
    End Sub

    ''' <summary>
    ''' T19: an exception in the window goes to AppMgr's handler (attached as AppMgr does when ErrorHandling is 1): the
    ''' error dialog with the stack (after the inner exception's end only TorviLin's lines), database, version and ACL id;
    ''' then the message loop ends (AppMgr closes the connection after it).
    ''' </summary>
    <Fact>
    Public Sub UnhandledError_ShowsTheDialog_AndEndsTheMessageLoop()
        Dim f = Open(ActionMode.StandartMode, Nothing)
        Dim handler = CType([Delegate].CreateDelegate(GetType(ThreadExceptionEventHandler), GetType(AppMgr).GetMethod("Application_ThreadException", BindingFlags.Static Or BindingFlags.NonPublic)), ThreadExceptionEventHandler)
        Dim details = ""
        MainSession.BeforeAnswer = Sub(b) details = b.Controls.Find("txtDetails", True)(0).Text
        Dim ended = False
        Dim boxes As List(Of String)
        Try
            boxes = Ui(Sub()
                           AddHandler Application.ThreadException, handler
                           Dim p As New Panel With {.Bounds = New System.Drawing.Rectangle(0, 0, 40, 20)}
                           AddHandler p.Paint, Sub()
                                                   Dim l As New List(Of Integer) From {1}
                                                   l.ForEach(Sub(i) Throw New InvalidOperationException("außen", New IOException("innen")))
                                               End Sub
                           f.Controls.Add(p)
                           p.BringToFront()
                           Application.Run(f)
                           ended = True
                       End Sub)
        Finally
            RemoveHandler Application.ThreadException, handler
            MainSession.BeforeAnswer = Nothing
        End Try
        Assert.True(ended)
        Dim text = boxes.Single
        Assert.StartsWith("Fehler Nr.: 000000" & vbNewLine & vbNewLine & "Unbehandelte Ausnahme in der Anwendung.", text)
        Assert.Contains("System.InvalidOperationException: außen ---> System.IO.IOException: innen", text)
        Assert.Contains("at TorviLin.Tests.WorkspaceAboutErrorTests", text)
        Assert.DoesNotContain("ForEach", text)
        Assert.Contains("Datenbank:              TorviLin" & vbNewLine, details)
        Assert.Contains(" Version: " & GetType(F_Main).Assembly.GetName.Version.ToString & vbNewLine & "ACL ID:                 1" & vbNewLine, details)
        Assert.Contains("ForEach", details)
    End Sub

End Class
