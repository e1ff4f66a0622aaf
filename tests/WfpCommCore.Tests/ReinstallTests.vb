' Exercises C_Reinstall against a test database: update scripts named by a product and a
' four-digit number that follows the version's digits, custom scripts, and single script runs with
' the wait form. Scripts writes name and content pairs into DB_Scripts, and LogRows reads the
' install log back as name=error pairs. TestDb.Answer runs a call while answering its message
' boxes and returns their texts. The constructor calls TestDb.Reset and removes the folder, and
' Dispose removes it again, so each test starts with no scripts.
Imports System.IO
Imports System.Threading
Imports System.Windows.Forms
Imports WfpCommCore
Imports WfpDALCore
Imports Xunit

''' <summary>
''' W3 database update scripts and V2 the wait form. C_Reinstall reads DB_Scripts below the program
''' folder (here the test host's folder): each test lays it out anew and removes it.
''' </summary>
Public Class ReinstallTests
    Implements IDisposable

    ''' <summary>
    ''' StartupPath is the test host's folder, so every test here shares this folder, which is why
    ''' it is cleared on both ends.
    ''' </summary>
    Private ReadOnly ScriptDir As String = Path.Combine(Application.StartupPath, "DB_Scripts")

    Public Sub New()
        TestDb.Reset()
        If Directory.Exists(ScriptDir) Then Directory.Delete(ScriptDir, True)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        If Directory.Exists(ScriptDir) Then Directory.Delete(ScriptDir, True)
    End Sub

    ''' <summary>
    ''' Arguments come in pairs, file name then content; LF becomes CRLF so the scripts have Windows
    ''' line endings.
    ''' </summary>
    Private Sub Scripts(ParamArray files() As String)
        Directory.CreateDirectory(ScriptDir)
        For i = 0 To files.Length - 1 Step 2
            File.WriteAllText(Path.Combine(ScriptDir, files(i)), files(i + 1).Replace(vbLf, vbCrLf))
        Next
    End Sub

    Private Function LogRows() As String
        ' Ordered by ID, so the log rows appear in the order they were written; FEHLER is 0 for a
        ' script that ran and 1 for one that failed.
        Return String.Join(" ", C_Data.Table("SELECT SCRIPT_NAME, FEHLER FROM LOG_INSTALL_SCIPTS ORDER BY ID").Rows.Cast(Of DataRow).Select(Function(r) r(0) & "=" & r(1)))
    End Function

    <Fact>
    Public Sub RunReinstal_runs_the_newer_scripts_batch_by_batch_at_GO_or_go_and_records_the_version()
        Assert.Equal("", C_Reinstall.ReadLastVersion)
        C_Data.ExecuteSQL("INSERT INTO OPTIONEN (PROPERTY_NAME, TEXT_VALUE) VALUES (N'INSTALL_VERSION', N'1.3.0.0'), (N'INSTALL_VERSION', N'1.4.0.0')")
        Assert.Equal("1.4.0.0", C_Reinstall.ReadLastVersion)
        Scripts("1400_WfpNG.sql", "not run: older than the database",
                "1401_WfpNG.sql", "CREATE TABLE T_A (V NVARCHAR(10))" & vbLf & "go" & vbLf & "INSERT INTO T_A (V) VALUES (N'a')" & vbLf & "GO" & vbLf,
                "1402_WfpNG.sql", "INSERT INTO T_A (V) VALUES (N'b')" & vbLf,
                "1403_Other.sql", "not run: other product")
        Dim ok As Boolean
        ' Only one message box appears, and it contains the target version.
        Dim texts = TestDb.Answer(Sub() ok = C_Reinstall.RunReinstal(C_Reinstall.ReadLastVersion, "1.4.0.2", "WfpNG"))

        Assert.True(ok)
        Assert.Contains("[1.4.0.2]", Assert.Single(texts))
        Assert.Equal("a b", String.Join(" ", C_Data.Table("SELECT V FROM T_A ORDER BY V").Rows.Cast(Of DataRow).Select(Function(r) r(0))))
        Assert.Equal("1401_WfpNG.sql=0 1402_WfpNG.sql=0", LogRows)
        Assert.Equal("1.4.0.2", C_Reinstall.ReadLastVersion)
        Assert.Equal("1402_WfpNG.sql", C_Reinstall.ReadLastDBScript)
        ' The run also writes an install date, next to the version.
        Assert.Equal(1L, TestDb.Scalar("SELECT COUNT(*) FROM OPTIONEN WHERE PROPERTY_NAME = 'INSTALL_DATUM' AND DATE_VALUE IS NOT NULL"))

        ' Same version: nothing to run and nothing asked.
        texts = TestDb.Answer(Sub() ok = C_Reinstall.RunReinstal("1.4.0.2", "1.4.0.2", "WfpNG"))
        Assert.True(ok)
        Assert.Empty(texts)
    End Sub

    <Fact>
    Public Sub RunReinstal_refuses_without_folder_for_a_newer_database_a_missing_script_or_a_no()
        Dim ok As Boolean = True
        ' No DB_Scripts folder exists yet in this test, so the update is refused at once.
        Assert.Equal({"FE-GL-80"}, TestDb.Answer(Sub() ok = C_Reinstall.RunReinstal("1.4.0.0", "1.4.0.2", "WfpNG")))
        Assert.False(ok)

        Scripts("1401_WfpNG.sql", "CREATE TABLE T_A (V NVARCHAR(10))" & vbLf)
        Assert.Equal({"FE-GL-81{1.5.0.0}{1.4.0.2}"}, TestDb.Answer(Sub() ok = C_Reinstall.RunReinstal("1.5.0.0", "1.4.0.2", "WfpNG")))
        Assert.False(ok)
        Dim msg = Assert.Single(TestDb.Answer(Sub() ok = C_Reinstall.RunReinstal("1.3.7.9", "1.4.0.2", "WfpNG")))
        Assert.False(ok)
        Assert.StartsWith("FE-GL-82{", msg)
        Assert.Contains("1380_WfpNG.sql ... fehlt", msg)
        ' The question is answered with btnNo this time, and the update does not run.
        Assert.Single(TestDb.Answer(Sub() ok = C_Reinstall.RunReinstal("1.4.0.0", "1.4.0.2", "WfpNG"), "btnNo"))
        Assert.False(ok)

        ' None of these refusals changed anything: no table, no version and no log rows.
        Assert.Equal(0L, TestDb.Scalar("SELECT COUNT(*) FROM sysobjects WHERE name = 'T_A'"))
        Assert.Equal("", C_Reinstall.ReadLastVersion)
        Assert.Equal("", LogRows)
    End Sub

    <Fact>
    Public Sub RunReinstal_rolls_all_back_when_a_batch_fails_and_writes_the_error_file()
        ' 1401 creates T_A, and the second batch of 1402 inserts into a table that does not exist.
        Scripts("1401_WfpNG.sql", "CREATE TABLE T_A (V NVARCHAR(10))" & vbLf,
                "1402_WfpNG.sql", "INSERT INTO T_A (V) VALUES (N'b')" & vbLf & "GO" & vbLf & "INSERT INTO NO_SUCH_TABLE (V) VALUES (1)" & vbLf & "GO" & vbLf)
        Dim ok As Boolean = True
        Dim texts = TestDb.Answer(Sub() ok = C_Reinstall.RunReinstal("1.4.0.0", "1.4.0.2", "WfpNG"))

        Assert.False(ok)
        ' The second message box carries the failure.
        Assert.Equal(2, texts.Count)
        ' Splitting 1402 at its two GO lines gives three parts, the last one empty; the second
        ' part failed, hence 2/3.
        Assert.Contains("DB Script: 1402_WfpNG.sql, Fehler in 2/3", texts(1))
        Assert.Contains("NO_SUCH_TABLE", texts(1))
        ' T_A is gone although 1401 succeeded, because the whole update is rolled back. The log
        ' still keeps the failed row 1402=1, but not 1401.
        Assert.Equal(0L, TestDb.Scalar("SELECT COUNT(*) FROM sysobjects WHERE name = 'T_A'"))
        Assert.Equal("1402_WfpNG.sql=1", LogRows)
        Assert.Equal("", C_Reinstall.ReadLastVersion)
        Assert.Equal("", C_Reinstall.ReadLastDBScript)
        ' The error file is written to Install_Errors under DB_Scripts and named after the script;
        ' the rest of its name varies, hence the wildcard.
        Dim errFile = Assert.Single(Directory.GetFiles(Path.Combine(ScriptDir, "Install_Errors"), "Err_1402_WfpNG._*.txt"))
        Assert.Contains("Database: WfpTest", File.ReadAllText(errFile))
    End Sub

    <Fact>
    Public Sub RunClientScript_runs_each_custom_script_once_and_retries_a_failed_one()
        Scripts("0001_A_Custom.sql", "CREATE TABLE T_C (V INT)" & vbLf & "GO" & vbLf & "INSERT INTO T_C (V) VALUES (1)" & vbLf,
                "0002_B_Custom.sql", "INSERT INTO NO_SUCH_TABLE (V) VALUES (2)" & vbLf)
        Dim ok As Boolean = True
        Assert.Contains("Script [0002_B_Custom.sql] kann nicht ausgeführt werden", Assert.Single(TestDb.Answer(Sub() ok = C_Reinstall.RunClientScript("9.9"))))
        Assert.False(ok)
        ' 0001 stays applied when 0002 fails, so custom scripts are not rolled back together.
        Assert.Equal("0001_A_Custom.sql=0 0002_B_Custom.sql=1", LogRows)

        ' 0002 is rewritten so that it succeeds; the next run retries only this script, since 0001
        ' is logged with 0.
        Scripts("0002_B_Custom.sql", "INSERT INTO T_C (V) VALUES (2)" & vbLf)
        Assert.Empty(TestDb.Answer(Sub() ok = C_Reinstall.RunClientScript("9.9")))
        Assert.True(ok)
        ' A third run finds nothing left to do: no box appears and no log row is added.
        Assert.Empty(TestDb.Answer(Sub() ok = C_Reinstall.RunClientScript("9.9")))
        Assert.True(ok)
        Assert.Equal("0001_A_Custom.sql=0 0002_B_Custom.sql=1 0002_B_Custom.sql=0", LogRows)
        ' T_C holds 1 from 0001 and 2 from the retry of 0002, which shows that 0001 ran only once.
        Assert.Equal(2L, TestDb.Scalar("SELECT COUNT(*) FROM T_C"))
    End Sub

    <Fact>
    Public Sub RunScript_shows_the_wait_form_while_it_runs_and_closes_it_after()
        Scripts("1_Test.sql", "CREATE TABLE T_W (V INT)" & vbLf & "GO" & vbLf & "INSERT INTO T_W (V) VALUES (1)" & vbLf & "GO" & vbLf,
                "2_Test.sql", "INSERT INTO NO_SUCH_TABLE (V) VALUES (1)" & vbLf)
        Dim seen As New HashSet(Of String)
        Dim running = True
        ' The wait form is polled from another thread every 10 ms while RunScript runs on this
        ' one. The forms collection can change while it is being copied, which raises
        ' InvalidOperationException, so that poll is dropped.
        Dim watcher As New Thread(Sub()
                                      While Volatile.Read(running)
                                          Try
                                              For Each f In Application.OpenForms.OfType(Of ValvaLia.WaitForm).ToList
                                                  ' Each distinct caption | description pair is kept,
                                                  ' and the set drops repeats across polls.
                                                  If f.Visible Then SyncLock seen : seen.Add(f.Controls.Find("lblCaption", True)(0).Text & " | " & f.Controls.Find("lblDescription", True)(0).Text) : End SyncLock
                                              Next
                                          Catch ex As InvalidOperationException
                                          End Try
                                          Thread.Sleep(10)
                                      End While
                                  End Sub)
        watcher.Start()
        ' Returns an empty string on success and the error text on failure.
        Dim ok = C_Reinstall.RunScript(ScriptDir, "1_Test.sql")
        Dim failed = C_Reinstall.RunScript(ScriptDir, "2_Test.sql")
        ' The volatile write and read make the stop flag visible to the watcher thread.
        Volatile.Write(running, False)
        watcher.Join()

        Assert.Equal("", ok)
        Assert.StartsWith("DB Script: 2_Test.sql, Fehler in 1/1", failed)
        ' 1_Test.sql splits at its two GO lines into three parts, so the progress counts against
        ' 3; 2_Test.sql has no GO, hence 1/1.
        Assert.Contains("Die Datenstruktur wird aktualisiert… | Update 1_Test.sql 1/3", seen)
        Assert.Contains("Die Datenstruktur wird aktualisiert… | Update 1_Test.sql 2/3", seen)
        Assert.Contains("Die Datenstruktur wird aktualisiert… | Update 2_Test.sql 1/1", seen)
        ' After both runs, the failed one included, no wait form is left open and the default
        ' splash screen manager is released.
        Assert.Empty(Application.OpenForms.OfType(Of ValvaLia.WaitForm))
        Assert.Null(DevExpress.XtraSplashScreen.SplashScreenManager.Default)
    End Sub
End Class
