' Starts the program through StartMain with various argument lists and ini files, answers the
' windows that appear with scripted steps, and checks what was logged as shown. It also checks the
' resulting connection string, the ini values written and whether the error handler is attached.
' Run takes the start and its UiStep answers and returns that log, and each start that gets far
' enough ends at the licence dialog, which Refuse cancels. One test runs a second copy as a
' separate process under mono to see the refusal of a second start.
Imports System.IO
Imports System.Reflection
Imports Xunit

''' <summary>T1: the start (AppMgr.Main) up to the licence check, which no start passes.</summary>
Public Class StartTests

    ''' <summary>
    ''' First the message box is confirmed, then the licence dialog is cancelled with its bAbrechen
    ''' button; tests with earlier dialogs put their own steps before these.
    ''' </summary>
    Private Shared ReadOnly Refuse As UiStep() = {Answer("ucMssgBox", AddressOf Ok), Answer("F_Lizenz", Sub(f) Click(f, "bAbrechen"))}

    <Fact>
    Public Sub FourArguments_CutConnection_WriteIniDefaults_AndEndAtTheLicenceDialog()
        Dim ini = NewIni()
        Dim dir = Path.GetDirectoryName(ini)
        ' Four arguments: connection string, ini path, a number and the SQL folder. The connection
        ' string has SSPI, a timeout and a trailing malformed part, and it is expected back as
        ' only Data Source, Initial Catalog and Integrated Security=True.
        Dim log = Run(Sub() StartMain($"Data Source={dir};Initial Catalog=TorviLin;Integrated Security=SSPI;Connect Timeout=5;Bad", ini, "7", "/sql/dir"), Refuse)

        Assert.Equal({NotLicensed, "F_Lizenz: Lizenzierung"}, log)
        Assert.Equal($"Data Source={dir};Initial Catalog=TorviLin;Integrated Security=True", WfpDALCore.C_ConnStr.ConnStr())
        Assert.Equal("/sql/dir", IniValue(ini, "PathSQLDir"))
        ' A fresh ini gets its defaults written: the web service address, the ribbon style and an
        ' empty licence key.
        Assert.Equal("http://ng-service.example/Service.svc", IniValue(ini, "WfpNGWebService"))
        Assert.Equal("Office2013", IniValue(ini, "RibbonStyle"))
        Assert.Equal("", IniValue(ini, "LizenzKey"))
        Assert.Equal("Office2013", WfpCommCore.C_SharedData.RibbStyle)
    End Sub

    <Fact>
    Public Sub OtherArgumentCounts_AreRejectedWithTheirMessage()
        Dim log = Run(Sub() StartMain("eins", "zwei"), Answer("ucMssgBox", AddressOf Ok))
        ' The message gives the number of arguments and then each argument with its position.
        Assert.Equal({"ucMssgBox: Fehler | Fehler: Ungültige Eingabeparameter" & vbNewLine & vbNewLine & "Anzahl Eingabeparameter: 2" & vbNewLine & "Eingabeparameter 1: einsEingabeparameter 2: zwei"}, log)
    End Sub

    <Fact>
    Public Sub NoOrOneArgument_IniBesideTheProgram_IniPath_OrAction_ElseItsMessage()
        ' an ini path (the code cuts it at its last backslash)
        Dim ini = NewIni(DbConn)
        Dim dir = Path.GetDirectoryName(ini)
        ' Built with a backslash before the file name, so that cutting at the last backslash
        ' yields dir.
        Assert.Equal({NotLicensed, "F_Lizenz: Lizenzierung"}, Run(Sub() StartMain(dir & "\TorviLin_ini.xml"), Refuse))
        Assert.Equal("1", IniValue(ini, "ErrorHandling"))
        ' a folder that is not there
        Assert.Equal({"MessageBoxForm: TorviLin | Verzeichnis: C:\fehlt existiert nicht!"}, Run(Sub() StartMain("C:\fehlt\TorviLin_ini.xml"), Answer("MessageBoxForm", Sub(f) f.Close())))

        ' no argument, and ACTION1 (it only sets the mode): the ini is the one beside the program
        Dim beside = Path.Combine(Application.StartupPath, "TorviLin_ini.xml")
        ' Overwrite is allowed in case an earlier run left the file behind; Finally removes it
        ' again.
        File.Copy(ini, beside, True)
        Try
            For Each args In New String()() {New String() {}, New String() {"ACTION1"}}
                ' Cleared before each start, so the assertion below proves that this start set the
                ' path.
                WfpCommCore.C_SharedData.IniFilePath = ""
                Assert.Equal({NotLicensed, "F_Lizenz: Lizenzierung"}, Run(Sub() StartMain(args), Refuse))
                Assert.Equal(beside, WfpCommCore.C_SharedData.IniFilePath)
            Next
        Finally
            File.Delete(beside)
        End Try
    End Sub

    <Fact>
    Public Sub SeveralConnections_OpenTheChoice_OneIsTakenAsItIs()
        ' Windows authentication written as SSPI or yes, with spaces too, counts as integrated security
        Dim ini = NewIni("Data Source={dir}/fehlt;Initial Catalog=A;Integrated Security=SSPI", DbConn.Replace("Integrated Security=True", "Integrated Security = yes"))
        Dim choose = Answer("GridHelp", Sub(f)
                                            Dim grid = CType(f.Controls.Find("dgvGrid", True)(0), DataGridView)
                                            ' Row 1 is the second connection, and ConnectionIndex
                                            ' 1 below confirms that it was taken.
                                            grid.CurrentCell = grid.Rows(1).Cells(0)
                                            Click(f, "bOK")
                                        End Sub)
        ' The ini path is passed with a backslash before the file name, the form the start cuts at
        ' its last backslash.
        Dim log = Run(Sub() StartMain(ini.Replace("/TorviLin_ini.xml", "\TorviLin_ini.xml")), {choose}.Concat(Refuse).ToArray)
        Assert.Equal({"GridHelp: Auswahl Datenbank$", NotLicensed, "F_Lizenz: Lizenzierung"}, log)
        Assert.Equal(1, WfpDALCore.C_ConnStr.ConnectionIndex)

        ' cancelling the choice ends the program
        Assert.Equal({"GridHelp: Auswahl Datenbank$"}, Run(Sub() StartMain(ini.Replace("/TorviLin_ini.xml", "\TorviLin_ini.xml")), Answer("GridHelp", Sub(f) Click(f, "bCancel"))))
    End Sub

    <Theory>
    <InlineData("Data Source={dir};Integrated Security=True", "Keine Datenbank in der SQL-Verbindung angegeben!")>
    <InlineData("Data Source={dir};Initial Catalog=TorviLin", "Keine Anmeldedaten in der SQL-Verbindung angegeben!")>
    <InlineData("Data Source={dir}/fehlt;Initial Catalog=TorviLin;User ID=u;Password=p", "Ungültige Connectionstring: " & vbNewLine & "Data Source={dir}/fehlt;Initial Catalog=TorviLin;User ID=u;Password=p")>
    Public Sub ConnectionChecks_StopTheStartWithTheirMessage(connection As String, message As String)
        Dim ini = NewIni(connection)
        Dim log = Run(Sub() StartMain(ini.Replace("/TorviLin_ini.xml", "\TorviLin_ini.xml")), Answer("ucMssgBox", AddressOf Ok))
        Assert.Equal({"ucMssgBox: Fehler | " & message.Replace("{dir}", Path.GetDirectoryName(ini))}, log)
    End Sub

    <Fact>
    Public Sub ASecondStartWhileOneRuns_IsRefusedAndEnds()
        ' Runs the test assembly itself under mono with a fresh ini; the only output expected is
        ' the message that the program is already running, with exit code 0.
        Dim psi As New ProcessStartInfo("mono", $"""{New Uri(GetType(StartTests).Assembly.CodeBase).LocalPath}"" ""{NewIni(DbConn)}""") With {.UseShellExecute = False, .RedirectStandardOutput = True}
        Using p = Process.Start(psi)
            ' Output is read asynchronously before waiting, so a full pipe buffer cannot stall the
            ' child; after 90 seconds the child is killed.
            Dim out = p.StandardOutput.ReadToEndAsync()
            If Not p.WaitForExit(90000) Then p.Kill()
            Assert.Equal(0, p.ExitCode)
            Assert.Equal("ucMssgBox: Fehler | TorviLin.Tests wird bereits ausgeführt!", out.Result.Trim)
        End Using
    End Sub

    ''' <summary>T19: the unhandled-error handler is attached when ErrorHandling is 1, and only then.</summary>
    <Fact>
    Public Sub ErrorHandler_IsAttachedOnlyWhenErrorHandlingIs1()
        ' Application keeps its ThreadException handlers in a private static field, so reading it
        ' shows which delegates are attached.
        Dim field = GetType(Application).GetField("ThreadException", BindingFlags.Static Or BindingFlags.NonPublic)
        ' True only if one of the attached delegates is AppMgr's Application_ThreadException; no
        ' handlers at all gives False.
        Dim attached = Function() If(CType(field.GetValue(Nothing), [Delegate])?.GetInvocationList.Any(Function(d) d.Method.Name = "Application_ThreadException" AndAlso d.Method.DeclaringType Is GetType(AppMgr)), False)
        For Each setting In {"0", "1"}
            ' Cleared before each start, so a handler left by the previous round cannot count.
            field.SetValue(Nothing, Nothing)
            Dim ini = NewIni(DbConn)
            WfpOpenXMLCore.C_XML.IniXmlConfigKey("ErrorHandling", setting, ini)
            Run(Sub() StartMain(ini.Replace("/TorviLin_ini.xml", "\TorviLin_ini.xml")), Refuse)
            Assert.Equal(setting = "1", attached())
        Next
        ' Cleared again, so that no handler added by these starts outlives the test.
        field.SetValue(Nothing, Nothing)
    End Sub

End Class
