Imports System.IO
Imports System.Reflection
Imports System.Text.RegularExpressions
Imports System.Threading
Imports WfpCommCore
Imports WfpDALCore

''' <summary>
''' The main window behind the licence check (which stays in force): a fresh copy of the example database
''' (002_TorviLin/example/db/TorviLin.sql run batch by batch through the SQL Server stand-in), an ini naming
''' it, and the session AppMgr sets up after a passed check; then F_Main.GetMainForm(). Everything runs on
''' one long-lived STA thread; message boxes are answered by a timer, as a user would, and their texts kept.
''' </summary>
Friend Module MainSession

    Private ReadOnly UiThread As New StaThread
    ''' <summary>Texts of the message boxes answered so far.</summary>
    Friend ReadOnly Boxes As New List(Of String)
    ''' <summary>The button the next boxes are answered with (btnYes, btnNo; OK where there is no such button).</summary>
    Friend AnswerWith As String = "btnYes"
    ''' <summary>Buttons for the next boxes, one each, before AnswerWith.</summary>
    Friend ReadOnly Answers As New Queue(Of String)
    ''' <summary>The file name the next file dialog is answered with.</summary>
    Friend SaveAs As String
    Friend Dir As String
    ''' <summary>Called with each box before it is answered (a try in the window takes its screenshot there).</summary>
    Friend BeforeAnswer As Action(Of Form)

    ''' <summary>Runs act on the UI thread, answering message boxes; gives their texts.</summary>
    Friend Function Ui(act As Action) As List(Of String)
        Dim posted = UiThread.Post(Sub()
                                       Boxes.Clear()
                                       Dim t As New Windows.Forms.Timer With {.Interval = 150}
                                       AddHandler t.Tick, Sub() AnswerBoxes()
                                       t.Start()
                                       Try
                                           act()
                                       Finally
                                           t.Stop()
                                       End Try
                                   End Sub)
        If Not posted.Done.Wait(120000) Then Throw New TimeoutException()
        If posted.Failure IsNot Nothing Then Throw New Exception(posted.Failure.Message, posted.Failure)
        Return New List(Of String)(Boxes)
    End Function

    Private Sub AnswerBoxes()
        For Each f In Application.OpenForms.Cast(Of Form).Where(Function(x) x.Visible).ToList
            If TypeOf f Is WfpControlLibCore.ucMssgBox Then
                Boxes.Add(f.Controls.Find("lblText", True)(0).Text)
                BeforeAnswer?.Invoke(f)
                Dim b = f.Controls.Find(If(Answers.Count > 0, Answers.Dequeue, AnswerWith), True)
                CType(If(b.Length > 0, b(0), f.Controls.Find("btnOK", True)(0)), Button).PerformClick()
            ElseIf f.GetType.Name = "MessageBoxForm" Then
                ' Mono's MessageBox (the tile prefetcher's message): its text, then OK
                Boxes.Add(CStr(f.GetType.GetField("msgbox_text", BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(f)))
                BeforeAnswer?.Invoke(f)
                f.Close()
            ElseIf SaveAs IsNot Nothing AndAlso f.GetType.Name = "DialogForm" Then
                ' the file dialog: the name typed into its file name box, then Save
                BeforeAnswer?.Invoke(f)
                Dim all = AllControls(f)
                all.OfType(Of ComboBox).First(Function(c) c.DropDownStyle = ComboBoxStyle.DropDown).Text = SaveAs
                all.OfType(Of Button).First(Function(c) c.Text.Replace("&", "") = "Save").PerformClick()
                SaveAs = Nothing
            End If
        Next
    End Sub

    Private Function AllControls(c As Control) As List(Of Control)
        Dim l As New List(Of Control)
        For Each x As Control In c.Controls
            l.Add(x)
            l.AddRange(AllControls(x))
        Next
        Return l
    End Function

    ''' <summary>The repository's folder of this name, found upward from the test's folder.</summary>
    Friend Function RepoPath(rel As String) As String
        Dim d = New DirectoryInfo(AppDomain.CurrentDomain.BaseDirectory)
        While d IsNot Nothing AndAlso Not Directory.Exists(Path.Combine(d.FullName, "002_TorviLin"))
            d = d.Parent
        End While
        Return Path.Combine(If(d?.FullName, Environment.CurrentDirectory), rel)
    End Function

    ''' <summary>
    ''' A new database and ini, the session as AppMgr sets it (ACL 1, the example's SQL folder unless given),
    ''' and a new main window, shown. Ini keys given as key=value pairs are written first.
    ''' </summary>
    Friend Function Open(mode As ActionMode, sqlDir As String, ParamArray iniKeys() As String) As F_Main
        Dim f As F_Main = Nothing
        Ui(Sub()
               Close()
               Dir = Path.Combine(Path.GetTempPath, "TorviLinMain_" & Guid.NewGuid.ToString("N"))
               Directory.CreateDirectory(Dir)
               C_SharedData.IniFilePath = Path.Combine(Dir, "TorviLin_ini.xml")
               File.WriteAllText(C_SharedData.IniFilePath, "<configuration><appSettings /><ribbonSettings /><connectionStrings /></configuration>")
               C_ConnStr.ConnectionIndex = 0
               C_ConnStr.ConnStr_Save("Data Source=" & Dir & ";Initial Catalog=TorviLin;Integrated Security=True")
               For Each b In Regex.Split(File.ReadAllText(RepoPath("002_TorviLin/example/db/TorviLin.sql")), "^GO\r?$", RegexOptions.Multiline)
                   If b.Trim <> "" Then C_Data.ExecuteSQL(b)
               Next
               Dim bin = AppDomain.CurrentDomain.BaseDirectory
               For Each kv In {"spGeoPositionUpd=cust_torviLin_Position_UPD", "spGeoPositionDel=cust_torviLin_Position_DEL", "spCustomAction=spActionFromALNOFEN",
                               "PintypeOnSelectedLine=Circle_Green_small", "DetailZoomLevel=15", "MapType=OpenStreetMapProvider",
                               "PathSQLGroupIcon=" & Path.Combine(bin, "Images", "Main.png"), "PathSQLFileIcon=" & Path.Combine(bin, "Images", "Auswertung.png")}.Concat(iniKeys)
                   Dim i = kv.IndexOf("="c)
                   If {"RibbonStyle", "ShowExpButton"}.Contains(kv.Substring(0, i)) Then
                       WfpOpenXMLCore.C_XML.IniXmlConfigRibbonKey(kv.Substring(0, i), kv.Substring(i + 1), C_SharedData.IniFilePath)
                   Else
                       WfpOpenXMLCore.C_XML.SaveXmlConfigKey(kv.Substring(0, i), kv.Substring(i + 1), C_SharedData.IniFilePath)
                   End If
               Next
               C_Main.IsAppRunning = True
               C_SharedData.ID_ACL = 1
               C_Main.SqlScriptDirPath = If(sqlDir, RepoPath("002_TorviLin/example/SQLScript"))
               C_Main.AlnofenActionMode = mode
               f = F_Main.GetMainForm()
               f.Show()
               Application.DoEvents()
           End Sub)
        Return f
    End Function

    ''' <summary>Closes the main window and forgets it (F_Main keeps one per process), and the connection.</summary>
    Friend Sub Close()
        Dim fld = GetType(F_Main).GetField("mainForm", BindingFlags.Static Or BindingFlags.NonPublic)
        Dim f = CType(fld.GetValue(Nothing), F_Main)
        If f IsNot Nothing Then f.Dispose()
        fld.SetValue(Nothing, Nothing)
        C_Data.CloseConnection()
    End Sub

    ''' <summary>Lets the window handle what is pending for a while.</summary>
    Friend Sub Pump(Optional ms As Integer = 200)
        Dim until = Date.Now.AddMilliseconds(ms)
        While Date.Now < until
            Application.DoEvents()
            Thread.Sleep(10)
        End While
    End Sub

End Module
