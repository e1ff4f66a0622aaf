' Starts the desktop application. It refuses a second running instance, then reads the command
' line to pick an ini file, an action mode, or a passed-in connection string with an ACL ID and an
' SQL folder. It writes default keys into the ini file and applies the skin, language and ribbon
' settings from it. The connection comes either from the filtered command-line string or from a
' choice among the ini file's SQL Server entries, and CheckConnection must accept it before the
' proxy, error handler and licence are set up. The shared values are set and the main form is run
' only when licensing succeeds.
Imports System.IO
Imports System.Threading
Imports WfpCommCore
Imports WfpCommCore.C_SharedData
Imports WfpCommCore.C_MssgBox
Imports CalbeTra
Imports WfpDALCore
Imports WfpDALCore.C_ConnStr
Imports WfpDALCore.C_Data
Imports WfpLocCore

''' <summary>
''' Holds only shared members, and Main is the entry point, so no instance is ever created in the
''' shown code.
''' </summary>
Friend Class AppMgr
    ''' <summary>
    ''' Bare file name, combined with the startup folder unless a single non-ACTION argument
    ''' supplies a full path instead.
    ''' </summary>
    Const IniFile As String = "TorviLin_ini.xml"

    ''' <summary>
    ''' Main runs on a single-threaded apartment thread, as WinForms and its dialogs require. Every
    ''' early Exit Sub leaves before any form or database connection is opened.
    ''' </summary>
    <STAThread>
    Public Shared Sub Main(ByVal CmdArgs() As String)

        ' Set first, before the single-instance check, so that it is already true for anything
        ' that runs afterwards.
        C_Main.IsAppRunning = True

        Dim AlnofenMode As ActionMode = ActionMode.StandartMode
        Dim SqlPath As String = ""
        Dim ACL_ID As Integer = 0
        Dim Value As String = ""

        ' The mutex name is the product name alone, so a second copy is refused even when it is
        ' started from another folder.
        Dim mutexName = Application.ProductName
        Dim appRunningPrompt = " wird bereits ausgeführt!"

        Dim mutexApplication As New Threading.Mutex(False, mutexName)
        ' WaitOne with a timeout of 0 does not block. False means another process already owns the
        ' named mutex.
        If Not mutexApplication.WaitOne(0, False) Then
            mutexApplication.Close()
            mutexApplication = Nothing
            ' End stops the process at once, so none of the setup below runs for the second
            ' instance.
            ucMssgBox($"{Application.ProductName}{appRunningPrompt}", ucMssgBoxTyp.CriticalError, "", "")
            End
        End If

        'Enables using the skins in a form
        DevExpress.Skins.SkinManager.EnableFormSkins()
        'Enables using the skins in a MDI form and its children
        DevExpress.Skins.SkinManager.EnableMdiFormSkins()

        ' Both calls must come before the first form of the process is created, because
        ' SetCompatibleTextRenderingDefault throws once a window exists.
        Application.EnableVisualStyles()
        Application.SetCompatibleTextRenderingDefault(False)

        'Path IniFile
        IniFilePath = Path.Combine(Application.StartupPath, IniFile)

        Dim AutoLogin As Boolean = False

        'Process command line
        Select Case My.Application.CommandLineArgs.Count
            Case 0
                IniFilePath = Path.Combine(Application.StartupPath, IniFile)

            ' A single argument is either an ACTION mode name, in which case the default ini path
            ' stays in place, or a full path to the ini file.
            Case 1
                'Path IniFile
                If My.Application.CommandLineArgs(0).StartsWith("ACTION") Then
                    AlnofenMode = ActionMode.GetModeByName(My.Application.CommandLineArgs(0))
                Else
                    IniFilePath = My.Application.CommandLineArgs(0)
                    Dim PathConfig As String = ""
                    Try
                        ' Example: "C:\cfg\TorviLin_ini.xml" gives "C:\cfg". Without any backslash,
                        ' LastIndexOf returns -1 and Left throws, which leads to the message
                        ' below.
                        PathConfig = Left(IniFilePath, IniFilePath.LastIndexOf("\"))
                    Catch ex As Exception
                        MsgBox($"Ungültige Parameter für ini Datei: '{My.Application.CommandLineArgs(0)} {vbNewLine}{vbNewLine}" & ex.ToString, MsgBoxStyle.Critical)
                        Exit Sub
                    End Try

                    ' Example: the argument "D:\cfg\x.xml" requires the folder "D:\cfg" to exist.
                    ' Only the folder is checked here, not the file.
                    If Not Directory.Exists(PathConfig) Then
                        MsgBox($"Verzeichnis: {PathConfig} existiert nicht!", MsgBoxStyle.Critical)
                        Exit Sub
                    End If
                End If

            ' Four arguments, in fixed order: the connection string, the ini path, the ACL ID and
            ' the SQL script folder.
            Case 4
                Value = My.Application.CommandLineArgs(0)
                IniFilePath = My.Application.CommandLineArgs(1)
                ' The text is converted to Integer implicitly, so the third argument must be
                ' numeric.
                ACL_ID = My.Application.CommandLineArgs(2)
                SqlPath = My.Application.CommandLineArgs(3)

            ' Reached for 2, 3 or more than 4 arguments. The message lists every argument before
            ' Main exits.
            Case Else
                Dim Meld As String = "Fehler: Ungültige Eingabeparameter" & vbNewLine & vbNewLine & "Anzahl Eingabeparameter: " & My.Application.CommandLineArgs.Count & vbNewLine
                For i = 0 To My.Application.CommandLineArgs.Count - 1
                    Meld &= "Eingabeparameter " & i + 1 & ": " & My.Application.CommandLineArgs(i)
                Next

                ucMssgBox(Meld, ucMssgBoxTyp.CriticalError, "", "")
                Exit Sub
        End Select

        ' Each call below passes a key with its default value for the opened ini file. The
        ' two-argument form used further down reads a key back from the same file.
        WfpOpenXMLCore.C_XML.IniXmlConfigOpen(IniFilePath)
        WfpOpenXMLCore.C_XML.IniXmlConfigKey("wfpLanguage", "DE", IniFilePath)         '"DE","EN","RO"
        WfpOpenXMLCore.C_XML.IniXmlConfigKey("WfpSkin", "Office 2010 Silver", IniFilePath)            'Skin - Personalized
        WfpOpenXMLCore.C_XML.IniXmlConfigKey("Debug", "0", IniFilePath)        '0=no debug information
        WfpOpenXMLCore.C_XML.IniXmlConfigKey("ErrorHandling", "1", IniFilePath)           '0=without Error Handler, 1=with Error Handler
        WfpOpenXMLCore.C_XML.IniXmlConfigKey("CustomAction", "0", IniFilePath)           '0=without CustomAction after login, 1=with CustomAction after login
        WfpOpenXMLCore.C_XML.IniXmlConfigKey("WfpNGWebService", "http://ng-service.example/Service.svc", IniFilePath)    'Service Std

        ' A command-line SQL folder becomes this key's default. Otherwise the SQLScript folder
        ' under the startup path is used.
        WfpOpenXMLCore.C_XML.IniXmlConfigKey("PathSQLDir", IIf(SqlPath = "", Application.StartupPath & "\SQLScript", SqlPath), IniFilePath)
        WfpOpenXMLCore.C_XML.IniXmlConfigKey("PathSQLGroupIcon", Application.StartupPath & "\Images\Main.png", IniFilePath)
        WfpOpenXMLCore.C_XML.IniXmlConfigKey("PathSQLFileIcon", Application.StartupPath & "\Images\Auswertung.png", IniFilePath)
        WfpOpenXMLCore.C_XML.IniXmlConfigKey("PintypeOnSelectedLine", "Circle_Green_small", IniFilePath)
        WfpOpenXMLCore.C_XML.IniXmlConfigKey("DetailZoomLevel", "15", IniFilePath)
        WfpOpenXMLCore.C_XML.IniXmlConfigKey("MapType", "OpenStreetMapProvider", IniFilePath)
        WfpOpenXMLCore.C_XML.IniXmlConfigKey("spGeoPositionUpd", "cust_torviLin_Position_UPD", IniFilePath)
        WfpOpenXMLCore.C_XML.IniXmlConfigKey("spGeoPositionDel", "cust_torviLin_Position_DEL", IniFilePath)
        WfpOpenXMLCore.C_XML.IniXmlConfigKey("PinToolTipFontSize", "14", IniFilePath)               'integer
        WfpOpenXMLCore.C_XML.IniXmlConfigKey("DefPositionLatitude", "48.142778", IniFilePath)               'LAT
        WfpOpenXMLCore.C_XML.IniXmlConfigKey("DefPositionLongitude", "14.466667", IniFilePath)               'LON
        WfpOpenXMLCore.C_XML.IniXmlConfigKey("PolygonColorBackground", "AliceBlue", IniFilePath, "RGB or #HEX or Name")
        WfpOpenXMLCore.C_XML.IniXmlConfigKey("PolygonColorBackgroundSelected", "LimeGreen", IniFilePath, "RGB or #HEX or Name")
        WfpOpenXMLCore.C_XML.IniXmlConfigKey("ProxyActive", "0", IniFilePath)                   '0=((DEFAULT), 1 = on
        WfpOpenXMLCore.C_XML.IniXmlConfigKey("ProxyUrl", "", IniFilePath)   'IP:PORT
        WfpOpenXMLCore.C_XML.IniXmlConfigKey("ProxyUsername", "", IniFilePath)            'NETWORK \ login
        WfpOpenXMLCore.C_XML.IniXmlConfigKey("ProxyPassword", "", IniFilePath)            '((encryption))
        WfpOpenXMLCore.C_XML.IniXmlConfigKey("ProxyPort", "", IniFilePath)            '9002
        WfpOpenXMLCore.C_XML.IniXmlConfigKey("PathReportTemplates", Application.StartupPath & "\ReportTemp\", IniFilePath)
        WfpOpenXMLCore.C_XML.IniXmlConfigKey("spCustomAction", "spActionFromALNOFEN", IniFilePath)            'wird durchgeführt, wenn das Programm von einem CustomAction aufgerufen wird
        WfpOpenXMLCore.C_XML.IniXmlConfigKey("StandardArbeitsbereich", "TestKT", IniFilePath)            'Standardbereich für die Anmeldung
        WfpOpenXMLCore.C_XML.IniXmlConfigRibbonKey("RibbonStyle", "Office2013", IniFilePath)          'Office2007; Office2010; MacOffice; TabletOffice; OfficeUniversal; Office2013
        WfpOpenXMLCore.C_XML.IniXmlConfigRibbonKey("ShowExpButton", "1", IniFilePath)          '0=not Visible, 1 = visible

        'Ini Settings based on User
        C_XML.IniXmlConfigUser("AppKey", "")
        C_XML.IniXmlConfigUser("LizenzKey", "")
        C_XML.IniXmlConfigUser("FirmaName", "")
        C_XML.IniXmlConfigUser("FirmaStrasse", "")
        C_XML.IniXmlConfigUser("FirmaPLZ", "")
        C_XML.IniXmlConfigUser("FirmaOrt", "")

        ' The skin and the language are applied before any form is shown, so the main form and all
        ' dialogs use them.
        Dim Skin As String = WfpOpenXMLCore.C_XML.IniXmlConfigKey("WfpSkin", IniFilePath)
        DevExpress.LookAndFeel.UserLookAndFeel.Default.SetSkinStyle(Skin)

        'Language
        WfpLocCore.C_Loc.SetLanguage(WfpOpenXMLCore.C_XML.IniXmlConfigKey("wfpLanguage", IniFilePath))

        'Ribbonstyle
        Select Case UCase(WfpOpenXMLCore.C_XML.IniXmlConfigRibbonKey("RibbonStyle", IniFilePath))
            ' Only these names, in any case, are kept as written in the ini file. Anything else,
            ' including "Office2013" itself, stores "Office2013".
            Case "DEFAULT", "OFFICE2007", "OFFICE2010", "MACOFFICE", "TABLETOFFICE", "OFFICEUNIVERSAL"
                WfpCommCore.C_SharedData.RibbStyle = WfpOpenXMLCore.C_XML.IniXmlConfigRibbonKey("RibbonStyle", IniFilePath)
            Case Else
                WfpCommCore.C_SharedData.RibbStyle = "Office2013"
        End Select

        ' Only the exact text "0" hides the button. Any other value, an empty one included, shows
        ' it.
        WfpCommCore.C_SharedData.RibbShowExpButton = WfpOpenXMLCore.C_XML.IniXmlConfigRibbonKey("ShowExpButton", IniFilePath) <> "0"

        ' A SQL folder from the command line wins over the ini value.
        If SqlPath = "" Then
            SqlPath = WfpOpenXMLCore.C_XML.IniXmlConfigKey("PathSQLDir", IniFilePath)
        End If

        ' A non-empty Value means the four-argument call; otherwise the connection is chosen from
        ' the ini file.
        If Value <> "" Then
            'Connection
            Dim Str As String = ""
            ' Keeps only Persist Security Info, Data Source, Initial Catalog, User ID and
            ' Password, matched on the trimmed, upper-cased key. Integrated Security with any
            ' value is turned into "Integrated Security=True". Example: "Data Source=s;Initial
            ' Catalog=d;Integrated Security=SSPI;Timeout=5" becomes "Data Source=s;Initial
            ' Catalog=d;Integrated Security=True".
            Dim Element = Value.Split({";"}, StringSplitOptions.None)

            For i = 0 To UBound(Element)
                If InStr(Element(i), "=") <> 0 Then
                    Dim haupt As String = Left(Element(i), InStr(Element(i), "=") - 1).Trim.ToUpper
                    If haupt = "Persist Security Info".ToUpper Or haupt = "Data Source".ToUpper Or haupt = "Initial Catalog".ToUpper Or haupt = "User ID".ToUpper Or haupt = "Password".ToUpper Then
                        Str &= IIf(Str = "", "", ";") & Element(i)
                    ElseIf haupt = "Integrated Security".ToUpper Then
                        Str &= IIf(Str = "", "", ";") & "Integrated Security=True"
                    End If
                End If
            Next

            ' The index is reset to 0 before the filtered string is saved. The ini branch sets it
            ' through ChooseConnection instead.
            ConnectionIndex = 0
            WfpDALCore.C_ConnStr.ConnStr_Save(Str)
        Else
            ' A cancelled or failed choice ends Main before any connection check.
            If Not ChooseConnection() Then
                Exit Sub         'Verbindungsaufbau abgebrochen
            End If
        End If

        ' Everything below, including closing the connection, runs only when CheckConnection
        ' accepts the connection string.
        AutoLogin = CheckConnection()
        If AutoLogin Then

            If AutoLogin Then

                'Set Proxy Settings
                C_WebService.SetProxy()

                'Set ErrorHandling
                If WfpOpenXMLCore.C_XML.IniXmlConfigKey("ErrorHandling", IniFilePath) = "1" Then
                    ' Only the value "1" installs the handler. Without it, unhandled UI-thread
                    ' exceptions take the default WinForms path.
                    AddHandler Application.ThreadException, AddressOf Application_ThreadException
                End If

                'Lizenz Überprüfung
                Dim ObjLizenz As New C_LicenceALNOFEN
                Dim InhaberTyp As String = ""
                Dim AppKey As String = ""
                Dim Firma As String = ""
                Dim Strasse As String = ""
                Dim OrtMitPLZ As String = ""
                ' The licence check's result replaces AutoLogin. The ByRef strings are filled by
                ' that call.
                AutoLogin = ObjLizenz.Lizenz(InhaberTyp, AppKey, Firma, Strasse, OrtMitPLZ)

                ' The licence dialog opens when the check fails or when either user key is empty.
                If Not AutoLogin Or C_XML.IniXmlConfigUser("LizenzKey") = "" OrElse C_XML.IniXmlConfigUser("AppKey") = "" Then
                    ucMssgBox("Die aktuelle Version ist noch nicht lizenziert.", ucMssgBoxTyp.StopMessage, "", "")
                    Dim FLizenz As New F_Lizenz
                    FLizenz.Run()
                    FLizenz.Dispose()

                    ' After the dialog, one non-empty key is enough to continue. Example:
                    ' LizenzKey empty and AppKey "x" gives True.
                    AutoLogin = (C_XML.IniXmlConfigUser("LizenzKey") <> "" OrElse C_XML.IniXmlConfigUser("AppKey") <> "")

                End If

                If AutoLogin Then
                    '(1) Vars Initialization
                    C_SharedData.ID_ACL = ACL_ID
                    ' These shared values are set before Application.Run, so they already hold the
                    ' command-line values when the main form runs.
                    C_Main.SqlScriptDirPath = SqlPath
                    C_Main.AlnofenActionMode = AlnofenMode

                    '(2) Open Main Form
                    System.Windows.Forms.Application.Run(F_Main.GetMainForm())
                End If

                '(3) Close Connectionstring
                C_Data.CloseConnection()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Lines up to the "End of inner exception stack trace" marker are copied in full. After it,
    ''' only lines containing "TorviLin" (in any case) are kept. Once the marker is seen, copying
    ''' never resumes.
    ''' </summary>
    Private Shared Sub Application_ThreadException(ByVal sender As Object, ByVal e As ThreadExceptionEventArgs)
        Dim ss As String = ""
        Dim ssArr = Split(e.Exception.ToString, Environment.NewLine)
        Dim copied As Boolean = True

        For i = LBound(ssArr) To UBound(ssArr)

            ' The marker line itself switches copying off, so it is not copied.
            If ssArr(i).Contains("End of inner exception stack trace") Then copied = False

            If copied Then
                ss &= vbNewLine & ssArr(i)
            Else
                ' The comparison upper-cases both sides, so "torvilin" and "TORVILIN" both match.
                If InStr(ssArr(i).ToUpper, "TorviLin".ToUpper) <> 0 Then
                    ss &= vbNewLine & ssArr(i)
                End If
            End If
        Next

        ' DBInfo and the application-data folder feed only the detail text and the image path of
        ' the message box.
        Dim DBInfo As String = "Datenbank:              "
        Dim ImgPath As String = Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData)

        DBInfo &= C_ConnStr.GetDBName

        ' Msg, followed by the filtered trace, is the visible text. Msg1 and Msg2 hold the
        ' database, version, ACL ID, time and the full Exception.ToString as detail.
        Dim Msg As String = "Fehler Nr.: " & c_format.to_string("", "000000") & vbNewLine & vbNewLine &
            "Unbehandelte Ausnahme in der Anwendung. Die Anwendung kann nicht fortsetzen.$" & vbNewLine &
            vbNewLine & "Fehlerbeschreibung: " & vbNewLine & e.Exception.Message & vbNewLine

        Dim Msg1 As String = Msg & vbNewLine & vbNewLine & DBInfo & vbNewLine &
            Application.ProductName & " Version: " & System.Reflection.Assembly.GetExecutingAssembly.GetName.Version.ToString & vbNewLine &
            "ACL ID:                 " & ID_ACL & vbNewLine &
            "System Datum:           " & Date.Now.ToString("dd.MM.yyyy HH:mm:ss") & vbNewLine & vbNewLine & vbNewLine & vbNewLine


        Dim Msg2 As String = "Fehlerbeschreibung: " & vbNewLine & vbNewLine &
            e.Exception.ToString


        WfpControlLibCore.ucMssgBox.ucMssgBox(Msg & " " & ss, "Fehler", WfpControlLibCore.ucMssgBox.ucMssgBoxTyp.CriticalError, C_Loc.Language, ImgPath, C_SharedData.Zoom, Msg1 & Msg2)

        ' Ends the message loop started by Application.Run, so Main goes on to close the
        ' connection.
        Application.ExitThread()
    End Sub

    Private Shared Function CheckSMTP_EMail(ByVal Smtp_Email As String, ByRef strError As String) As Boolean
        Dim Liste() As String = {}

        CheckSMTP_EMail = True
        If Smtp_Email = "" Then
            CheckSMTP_EMail = False
        Else
            Try
                Liste = Split(Smtp_Email, ";")
                For i = 0 To Liste.Count - 1
                    Dim Email As New System.Net.Mail.MailAddress(Liste(i))
                Next
            Catch ex As Exception
                CheckSMTP_EMail = False
                strError = ex.Message
            End Try
        End If
    End Function

    ''' <summary>
    ''' True for any non-empty text. strError is not set here.
    ''' </summary>
    Private Shared Function CheckSMTP_Property(ByVal Smtp_property As String, ByRef strError As String) As Boolean
        CheckSMTP_Property = True
        If Smtp_property = "" Then
            CheckSMTP_Property = False
        End If
    End Function

    Private Shared Function ChooseConnection() As Boolean
        ' Any error, including a missing or malformed ini file at Load, jumps to ErrHandler.
        On Error GoTo ErrHandler

        ChooseConnection = False
        ConnectionIndex = 0

        Dim ConfigDoc As System.Xml.Linq.XDocument = System.Xml.Linq.XDocument.Load(IniFilePath)

        ' The query is deferred, so Count and ElementAt below each enumerate it again. Only
        ' entries whose name and provider match exactly count.
        Dim ConStr = From add In ConfigDoc.Elements("configuration").Elements("connectionStrings").Elements("add")
            Where add.@name = "ConnectionMSSQL" And add.@providerName = "System.Data.SqlClient"

        ' With no or only one matching entry, no choice is shown and the index stays 0.
        If ConStr.Count = 0 Then
            'keine andere Verbindung vorhanden
            Return True
        End If

        If ConStr.Count = 1 Then
            ConnectionIndex = 0
            'nur eine Connectionstring vorhanden
            Return True
        End If

        'Form aufrufen
        Dim SqlTable As New DataTable
        Dim Str() As String

        SqlTable.Columns.Add("ID", GetType(Integer))
        SqlTable.Columns.Add("Data Source", GetType(String))
        SqlTable.Columns.Add("Initial Catalog", GetType(String))
        SqlTable.Columns.Add("Integrated Security", GetType(Boolean))
        SqlTable.Columns.Add("User ID", GetType(String))

        ' Each row's ID is its position i among the matching entries, and the ID picked in the
        ' grid becomes ConnectionIndex.
        For i = 0 To ConStr.Count - 1
            Str = Split(ConStr.ElementAt(i).@connectionString, ";")

            Dim Server As String = ""
            Dim Datenbank As String = ""
            Dim Sicherheit As Boolean = False
            Dim UserID As String = ""

            For j = 0 To Str.Count - 1

                ' Contains is case-sensitive here, and the first matching branch wins. The value
                ' is the text between the first and second "=", so "Server=srv" gives "srv".
                If Str(j).Contains("Initial Catalog") Or Str(j).Contains("Database") Then
                    If Str(j).Split("=").Count > 1 Then
                        Datenbank = Str(j).Split("=")(1)
                    End If
                ElseIf Str(j).Contains("Data Source") Or Str(j).Contains("Server") Or Str(j).Contains("Address") Then
                    If Str(j).Split("=").Count > 1 Then
                        Server = Str(j).Split("=")(1)
                    End If
                ElseIf Str(j).Contains("User ID") Or Str(j).Contains("UID") Then
                    If Str(j).Split("=").Count > 1 Then
                        UserID = Str(j).Split("=")(1)
                    End If
                ElseIf Str(j).Contains("Integrated Security") Or Str(j).Contains("Trusted_Connection") Then
                    ' Example: "Trusted_Connection= yes " becomes "YES" after Trim and ToUpper, so
                    ' the row shows integrated security.
                    If Str(j).Split("=").Count > 1 Then
                        ' True, SSPI and yes (in any case, with spaces around) mean integrated
                        ' security.
                        Sicherheit = {"TRUE", "SSPI", "YES"}.Contains(Str(j).Split("=")(1).Trim.ToUpper)
                    End If
                End If
            Next

            'Row hinzufügen
            SqlTable.Rows.Add(i, Server, Datenbank, Sicherheit, UserID)

        Next

        Dim FGrid = New WfpControlLibCore.GridHelp
        FGrid.ValueMultiselect = False
        FGrid.ValueCaptionbOK = "Ok"
        FGrid.ValueCaptionbCancel = "Abbrechen"

        Dim Mssg As String = ""
        ' Division gives a Double, and assigning it to Integer rounds. Example: a width of 1920 is
        ' above 1200, so 1920 / 4.5 = 426.67, which becomes 427; a width of 1024 gives 512.
        Dim Hoehe As Integer = Screen.PrimaryScreen.WorkingArea.Size.Height / 2
        Dim Breite As Integer = If(Screen.PrimaryScreen.WorkingArea.Size.Width > 1200, Screen.PrimaryScreen.WorkingArea.Size.Width / 4.5, Screen.PrimaryScreen.WorkingArea.Size.Width / 2)

        ' Confirming with a numeric ID sets the index and returns True. Confirming without one
        ' leaves False, and cancelling returns False.
        If FGrid.Run(C_Loc.Language, "Auswahl Datenbank$", Mssg, SqlTable, "", Breite, Hoehe, 200, 800, 0, 0, C_SharedData.Zoom) Then
            If IsNumeric(FGrid.ValueID) Then
                ConnectionIndex = FGrid.ValueID
                ChooseConnection = True
            End If
        Else
            ChooseConnection = False
        End If

        FGrid.Dispose()

        Exit Function

ErrHandler:
        ' After an error, the result is True only if the message box reports vbOK.
        ChooseConnection = ucMssgBox(Err.Description, ucMssgBoxTyp.CriticalError, "", "") = vbOK

    End Function

    ''' <summary>
    ''' The checks run in this order: non-empty string, database present, then credentials. User ID
    ''' and password are both required unless Integrated Security or Trusted_Connection is "true",
    ''' "sspi" or "yes" (in any case, with spaces around). Finally Instance must return an object.
    ''' </summary>
    Private Shared Function CheckConnection() As Boolean
        CheckConnection = False

        Try
            Dim ConnString As String = ConnStr()
            Dim Str() As String

            If ConnString = "" Then
                ucMssgBox("Keine Datenbank in der SQL-Verbindung angegeben!", ucMssgBoxTyp.CriticalError, "", "")
                Return False
            End If

            Dim SecurityAuth As Boolean = False
            Dim DatabaseGiven As Boolean = False

            ' Splits into "key=value" segments. The keys are matched as case-insensitive
            ' substrings, so "Database" and "Initial Catalog" both count.
            Str = ConnString.Split(";")
            For i = 0 To Str.Count - 1

                If Str(i).ToUpper.Contains("Initial Catalog".ToUpper) Or Str(i).ToUpper.Contains("Database".ToUpper) Then
                    ' The value after the first "=" must be non-empty. A value of one space still
                    ' counts as given.
                    If Str(i).Split("=").Count > 1 AndAlso Str(i).Split("=")(1) <> "" Then
                        DatabaseGiven = True
                    End If
                ElseIf Str(i).ToUpper.Contains("Integrated Security".ToUpper) Or Str(i).ToUpper.Contains("Trusted_Connection".ToUpper) Then
                    If Str(i).Split("=").Count > 1 AndAlso {"true", "sspi", "yes"}.Contains(Str(i).Split("=")(1).Trim.ToLower) Then
                        SecurityAuth = True
                    End If
                End If
            Next

            If Not DatabaseGiven Then
                ucMssgBox("Keine Datenbank in der SQL-Verbindung angegeben!", ucMssgBoxTyp.CriticalError, "", "")
                Return False
            End If

            ' Example: "Data Source=s;Database=d;User ID=u;Password=" passes the database check,
            ' then fails here because the password is empty.
            If Not SecurityAuth Then
                Dim UserID As Boolean = False
                Dim Psw As Boolean = False

                For i = 0 To Str.Count - 1

                    If Str(i).ToUpper.Contains("User ID".ToUpper) Or Str(i).ToUpper.Contains("UID".ToUpper) Then
                        If Str(i).Split("=").Count > 1 AndAlso Str(i).Split("=")(1) <> "" Then
                            UserID = True
                        End If
                    ElseIf Str(i).ToUpper.Contains("Password".ToUpper) Or Str(i).ToUpper.Contains("PWD".ToUpper) Then
                        If Str(i).Split("=").Count > 1 AndAlso Str(i).Split("=")(1) <> "" Then
                            Psw = True
                        End If
                    End If
                Next

                If Not UserID Or Not Psw Then
                    ucMssgBox("Keine Anmeldedaten in der SQL-Verbindung angegeben!", ucMssgBoxTyp.CriticalError, "", "")
                    Return False
                End If

            End If

            ' The last test is whether Instance returns an object for this string.
            CheckConnection = Not IsNothing(Instance(ConnString))
            If Not CheckConnection Then
                ucMssgBox("Ungültige Connectionstring: " & vbNewLine & ConnString, ucMssgBoxTyp.StopMessage, "", "")
            End If

        Catch ex As Exception
            ' On an exception, the result depends on whether the message box returns 0.
            CheckConnection = ucMssgBox(ex.Message, ucMssgBoxTyp.StopMessage, "", "") = 0
        End Try

    End Function

    ''' <summary>
    ''' Writes a default only where the read value is empty, so user settings that already exist are
    ''' kept.
    ''' </summary>
    Private Shared Sub FillUserSetting()
        If C_XML.IniXmlConfigUser("FirmaName") = "" Then
            C_XML.SaveXmlConfigUser("FirmaName", "0")
        End If
        If C_XML.IniXmlConfigUser("Service") = "" Then
            C_XML.SaveXmlConfigUser("Service", "http://logistics-service.example/NetService/Service.svc")
        End If
        If C_XML.IniXmlConfigUser("PfadExport") = "" Then
            C_XML.SaveXmlConfigUser("PfadExport", Application.StartupPath)
        End If
    End Sub

End Class
