' Holds process-wide login state in shared fields: user and deputy ids, ACL, paths, UI settings
' and the licence table. Most properties only read or write a field. UserSkin and UserSkinPalette
' query the database through C_Data on every read, and User_Lang queries it until it finds a name.
' The ID_ACL setter also queries it and derives T_ORG_EINHNR and ACL_ActualLevel. Setting
' IniFilePath or ID_User also copies the value into C_ConnStr. LizenzFill loads the licence rows
' that Lizenz, LizenzCap and LizenzId search, and LizenzAdd updates or extends them.
Imports System.IO
Imports Microsoft.Data.SqlClient
Imports WfpDALCore
Imports WfpOpenXMLCore.C_XML
Imports System.Windows.Forms
''' <summary>
''' allgemein anwendbare Daten die einmalig wärend der Anmeldung festgestellt werden und dann immer wieder gebraucht werden.
''' </summary>
Public Class C_SharedData
   Private Shared _ID_USER As Integer = 0
   ''' <summary>
   ''' A non-zero value makes C_Rights run its ACL queries with this id instead of _ID_USER.
   ''' </summary>
   Private Shared _ID_USER_VERTRETER As Integer = 0
   Private Shared _ID_Process As Integer = 0
   Private Shared _MachineName As String = ""
   Private Shared _UserKurz As String = ""
   Private Shared _UserLang As String = ""
   Private Shared _UserPsw As String = ""
   Private Shared _UserSkin As String = ""
   Private Shared _UserSkinPalette As String = ""

   Private Shared _RibbStyle As String = ""
   Private Shared _RibbShowExpButton As Boolean = False
   Private Shared _isLayout_2_0 As Boolean
   Private Shared _DPAPIUse As Boolean
   Private Shared _isAdminLogin As Boolean

   Private Shared _ID_ACL As Integer = 0
   Private Shared _T_ORG_EINHNR As String = ""
   ''' <summary>
   ''' -1 marks a level not yet determined; the ID_ACL setter resets it to -1 and assigns 0 to 4
   ''' only when wfp_ACL_ALL_SEL returns a row.
   ''' </summary>
   Private Shared _ACL_Level As Integer = -1
   Private Shared _IniFilePath As String = ""
   Private Shared _Zoom As Integer = 100
   Private Shared _isFullTextInstalled As Boolean = False
   Private Shared _PathPrintTemp As String = ""
   Private Shared _WindowsTempPath As String = ""
   Private Shared _PathPrintTemplates As String = ""
   Private Shared _DemoClient As String = ""
   ''' <summary>
   ''' Each entry is an Object array of module name, count, caption and module id; Lizenz, LizenzCap
   ''' and LizenzId read positions 1, 2 and 3 of it.
   ''' </summary>
   Private Shared _alLizenz As New ArrayList
   Private Shared _arrlNodeWritable As New ArrayList
   Private Shared _DPAPIMasterPassword As String = ""

   ''' <summary>
   ''' Skin-Name des aktuell angemeldeten Users
   ''' </summary>
   Public Shared ReadOnly Property UserSkin() As String
      Get
         ' There is no caching: every read runs wfp_USERS_SEL for ID_User and overwrites
         ' _UserSkin.
         Dim Prozedur As String = "wfp_USERS_SEL"
         Dim Tab As DataTable
         Dim SqlPar() As SqlParameter = {
         C_Data.ParBindInt32("ID_USERS", ID_User)}
         Tab = C_Data.Table(Prozedur, SqlPar)
         If Tab.Rows.Count <> 0 Then
            ' An empty SKIN_NAME, like a missing user row, falls back to the WfpSkin key of the
            ' ini file at IniFilePath.
            If Tab.Rows(0).Item("SKIN_NAME").ToString = "" Then
               _UserSkin = IniXmlConfigKey("WfpSkin", IniFilePath)
            Else
               _UserSkin = Tab.Rows(0).Item("SKIN_NAME").ToString
            End If
         Else
            _UserSkin = IniXmlConfigKey("WfpSkin", IniFilePath)
         End If
         Tab = Nothing
         Return _UserSkin
      End Get
   End Property
   ''' <summary>
   ''' Skin Palette
   ''' </summary>
   Public Shared ReadOnly Property UserSkinPalette() As String
      Get
         Dim Prozedur As String = "wfp_USERS_SEL"
         Dim Tab As DataTable
         Dim SqlPar() As SqlParameter = {
         C_Data.ParBindInt32("ID_USERS", ID_User)}
         Tab = C_Data.Table(Prozedur, SqlPar)
         ' The cached value changes only when a row exists and the column is present; otherwise
         ' the previous value, initially empty, is returned.
         If Tab.Rows.Count <> 0 Then
            If Tab.Columns.Contains("SKIN_PALETTE") Then
               _UserSkinPalette = Tab.Rows(0).Item("SKIN_PALETTE").ToString
            End If
         End If
         Tab = Nothing
         Return _UserSkinPalette
      End Get
   End Property

   ''' <summary>
   ''' Die ACL-Id des aktuell angemeldeten Users
   ''' </summary>
   Public Shared Property ID_ACL() As Integer
      Get
         Return _ID_ACL
      End Get
      Set(ByVal value As Integer)
         ' The level is invalidated first, so an empty lookup or a missing procedure leaves
         ' ACL_ActualLevel at -1.
         _ID_ACL = value
         _ACL_Level = -1
         ' Looks in sys.objects for a procedure (type P or PC) named wfp_ACL_ALL_SEL; if there is
         ' none, the org unit becomes "0" and the level stays -1.
         If CBool(C_Data.Table("SELECT  COUNT(object_id)  FROM    sys.objects WHERE   object_id = OBJECT_ID(N'wfp_ACL_ALL_SEL')  AND type IN ( N'P', N'PC' )  ").Rows(0).Item(0)) Then
            Dim Prozedur As String = "wfp_ACL_ALL_SEL"
            Dim Tab As DataTable
            Dim SqlPar() As SqlParameter = {
             C_Data.ParBindInt32("ID_ACL", _ID_ACL)}
            Tab = C_Data.Table(Prozedur, SqlPar)
            ' If no row exists for this ACL, the org unit is "0" and the level stays -1.
            If Tab.Rows.Count = 0 Then
               _T_ORG_EINHNR = "0"
            Else
               _T_ORG_EINHNR = Tab.Rows(0).Item("ACL").ToString
               ' The level is the index of the first non-null ID_ACL_n column. With ID_ACL_0 and
               ' ID_ACL_1 null and ID_ACL_2 set, the level is 2; if all four are null, it is 4,
               ' the Mitarbeiter level.
               If Not IsDBNull(Tab.Rows(0).Item("ID_ACL_0")) Then
                  _ACL_Level = 0
               ElseIf Not IsDBNull(Tab.Rows(0).Item("ID_ACL_1")) Then
                  _ACL_Level = 1
               ElseIf Not IsDBNull(Tab.Rows(0).Item("ID_ACL_2")) Then
                  _ACL_Level = 2
               ElseIf Not IsDBNull(Tab.Rows(0).Item("ID_ACL_3")) Then
                  _ACL_Level = 3
               Else
                  _ACL_Level = 4
               End If
            End If
            Tab = Nothing
         Else
            _T_ORG_EINHNR = "0"
         End If
      End Set
   End Property

   ''' <summary>
   ''' das aktuell angemeldeten ACL-Level des Users
   ''' 0 = Firma, 1 = Division, 2 = Niederlassung, 3 = Abteilung, 4 = Mitarbeiter
   ''' </summary>
   Public Shared ReadOnly Property ACL_ActualLevel() As Integer
      Get
         Return _ACL_Level
      End Get
   End Property

   ''' <summary>
   ''' Voller Pfad und Name des Ini-Files
   ''' </summary>
   Public Shared Property IniFilePath() As String
      Get
         Return _IniFilePath
      End Get
      Set(ByVal value As String)
         _IniFilePath = value
         C_ConnStr.IniFilePath = _IniFilePath
      End Set
   End Property
   ''' <summary>
   ''' ID_USERS des aktuell als Vertreter angemeldeten Users (0 wenn kein Vertreter)
   ''' </summary>
   Public Shared Property ID_USER_VERTRETER() As Integer
      Get
         Return _ID_USER_VERTRETER
      End Get
      Set(ByVal value As Integer)
         _ID_USER_VERTRETER = value
      End Set
   End Property

   ''' <summary>
   ''' Prozess-Id des aktuellen Prozesses
   ''' </summary>
   Public Shared Property ID_Process() As Integer
      Get
         Return _ID_Process
      End Get
      Set(ByVal value As Integer)
         _ID_Process = value
      End Set
   End Property

   ''' <summary>
   ''' Ribbon-Style-Name der aktuell angemeldeten User
   ''' </summary>
   Public Shared Property RibbStyle() As String
      Get
         Return _RibbStyle
      End Get
      Set(ByVal value As String)
         _RibbStyle = value
      End Set
   End Property
   ''' <summary>
   ''' True wenn Layout VS2005
   ''' </summary>
   Public Shared Property isLayout_2_0() As Boolean
      Get
         Return _isLayout_2_0
      End Get
      Set(ByVal value As Boolean)
         _isLayout_2_0 = value
      End Set
   End Property
   ''' <summary>
   ''' True wenn Admin-User angemeldet ist
   ''' </summary>
   Public Shared Property isAdminLogin() As Boolean
      Get
         Return _isAdminLogin
      End Get
      Set(ByVal value As Boolean)
         _isAdminLogin = value
      End Set
   End Property
   ''' <summary>
   ''' Export Button des parameter ToolBar anzeigen?
   ''' </summary>
   Public Shared Property RibbShowExpButton() As Boolean
      Get
         Return _RibbShowExpButton
      End Get
      Set(ByVal value As Boolean)
         _RibbShowExpButton = value
      End Set
   End Property

   ''' <summary>
   ''' ID_Table (0), Number (1) und ID_ACL (2, 5, 8....) der Benutzer
   ''' </summary>
   Public Shared ReadOnly Property T_ORG_EINHNR() As String
      Get
         Return _T_ORG_EINHNR
      End Get
   End Property
   ''' <summary>
   ''' True wenn FullText Search installiert ist
   ''' </summary>
   Public Shared Property isFullTextInstalled() As Boolean
      Get
         Return _isFullTextInstalled
      End Get
      Set(ByVal value As Boolean)
         _isFullTextInstalled = value
      End Set
   End Property
   ''' <summary>
   ''' Temp-Speicher FTP-XML-Files ...
   ''' </summary>
   Public Shared Property PathPrintTemp() As String
      Get
         ' The directory is created on read, and only when the running application's product name
         ' equals this literal; other hosts get the path back unchanged whether or not it exists.
         If Application.ProductName = "WinforstPro NG" Then
            If Not Directory.Exists(_PathPrintTemp) Then
               Try
                  Directory.CreateDirectory(_PathPrintTemp)
               Catch ex As Exception
                  ' A failed creation only shows an error message, and the getter still returns
                  ' the path, so a caller can receive a directory that does not exist.
                  C_MssgBox.Meldung("FE-G1-62{" & _PathPrintTemp & "}{PathPrintTemp}", ucMssgBoxTyp.Fehler, "", "")
               End Try
            End If
         End If
         Return _PathPrintTemp
      End Get
      Set(ByVal value As String)
         _PathPrintTemp = value
      End Set
   End Property

   ''' <summary>
   ''' User Temp
   ''' </summary>
   Public Shared Property WindowsTempPath() As String
      Get
         ' Uses the same create-on-read rule and error handling as PathPrintTemp.
         If Application.ProductName = "WinforstPro NG" Then
            If Not Directory.Exists(_WindowsTempPath) Then
               Try
                  Directory.CreateDirectory(_WindowsTempPath)
               Catch ex As Exception
                  C_MssgBox.Meldung("FE-G1-62{" & _WindowsTempPath & "}{WindowsTempPath}", ucMssgBoxTyp.Fehler, "", "")
               End Try
            End If
         End If
         Return _WindowsTempPath
      End Get
      Set(ByVal value As String)
         _WindowsTempPath = value
      End Set
   End Property

   ''' <summary>
   ''' Path wo die User-Print-Tempaltes liegen
   ''' </summary>
   Public Shared Property PathPrintTempLates() As String
      Get
         Return _PathPrintTemplates
      End Get
      Set(ByVal value As String)
         _PathPrintTemplates = value
      End Set
   End Property

   ''' <summary>
   ''' ID_USERS des aktuell angemeldeten Users
   ''' </summary>
   Public Shared Property ID_User() As Integer
      Get
         Return _ID_USER
      End Get
      Set(ByVal value As Integer)
         _ID_USER = value
         C_ConnStr.ID_User = _ID_USER
      End Set
   End Property
   ''' <summary>
   ''' Kurzname des aktuell angemeldeten Users
   ''' </summary>
   Public Shared Property User_Kurz() As String
      Get
         Return _UserKurz
      End Get
      Set(ByVal value As String)
         _UserKurz = value
      End Set
   End Property
   ''' <summary>
   ''' Kennwort des aktuell angemeldeten Users
   ''' </summary>
   Public Shared Property User_Psw() As String
      Get
         Return _UserPsw
      End Get
      Set(ByVal value As String)
         _UserPsw = value
      End Set
   End Property
   ''' <summary>
   ''' Langname des aktuell angemeldeten Users
   ''' </summary>
   Public Shared Property User_Lang() As String
      Get
         ' Loaded lazily: the database is queried only while the cached name is empty, so a user
         ' with no row is queried again on every read.
         If _UserLang = "" Then
            Dim Prozedur As String = "wfp_USERS_SEL"
            Dim Tab As DataTable
            Dim SqlPar() As SqlParameter = {
            C_Data.ParBindInt32("ID_USERS", ID_User)}
            Tab = C_Data.Table(Prozedur, SqlPar)
            If Tab.Rows.Count <> 0 Then
               If Tab.Columns.Contains("LANG") Then
                  _UserLang = Tab.Rows(0).Item("LANG").ToString
               End If
               ' An empty or missing LANG value falls back to User_Kurz, which therefore has to be
               ' set already for the fallback to give a name.
               If _UserLang = "" Then _UserLang = User_Kurz
            End If
            Tab = Nothing
         Else
            Return _UserLang
         End If
         Return _UserLang
      End Get
      Set(ByVal value As String)
         ' Any assignment throws; the value comes only from the database or from User_Kurz.
         Throw New Exception("Username is not allowed to set with that Property Setter")
      End Set
   End Property

   ''' <summary>
   ''' Ini-Datei -> UI-Section -> Zoom
   ''' </summary>
   Public Shared Property Zoom() As Integer
      Get
         Return _Zoom
      End Get
      Set(ByVal value As Integer)
         _Zoom = value
      End Set
   End Property

   ''' <summary>
   ''' Name des Demo-Clients
   ''' </summary>
   Public Shared Property DemoClient() As String
      Get
         Return _DemoClient
      End Get
      Set(ByVal value As String)
         _DemoClient = value
      End Set
   End Property


    Public Shared ReadOnly Property Lizenz(ByVal Modul As String) As Integer
        Get
            ' Unknown modules give 0. The loop does not stop at a match, so if a module name
            ' appears twice, the last entry wins.
            Dim DerWert As Integer = 0
            For i As Integer = 0 To _alLizenz.Count - 1
                If _alLizenz.Item(i)(0) = Modul Then
                    ' For an admin login, any positive count reads as Integer.MaxValue (for
                    ' example, 5 becomes Integer.MaxValue), while 0 stays 0.
                    DerWert = If(isAdminLogin AndAlso _alLizenz.Item(i)(1) > 0, Integer.MaxValue, _alLizenz.Item(i)(1))
                End If
            Next
            Return DerWert
        End Get
    End Property


   Public Shared ReadOnly Property LizenzCap(ByVal Modul As String) As String
      Get
         ' The Integer 0 is converted to the string "0", which is returned for unknown modules; as
         ' in Lizenz, the last matching entry wins.
         Dim DerWert As String = 0
         For i As Integer = 0 To _alLizenz.Count - 1
            If _alLizenz.Item(i)(0) = Modul Then
               DerWert = _alLizenz.Item(i)(2)
            End If
         Next
         Return DerWert
      End Get
   End Property
   Public Shared ReadOnly Property LizenzId(ByVal Modul As String) As Integer
      Get
         ' Unlike Lizenz, this returns the first matching entry with a non-empty id, converted to
         ' Integer; 0 means no such entry.
         For i As Integer = 0 To _alLizenz.Count - 1
            If _alLizenz.Item(i)(0) = Modul Then
               If _alLizenz.Item(i)(3).ToString <> "" Then
                  Return _alLizenz.Item(i)(3)
               End If
            End If
         Next
         Return 0
      End Get
   End Property
   ''' <summary>
   ''' Für die Sqls als Variable @MACHINE_NAME
   ''' </summary>
   Public Shared Property MachineName() As String
      Get
         Return _MachineName
      End Get
      Set(ByVal value As String)
         _MachineName = value
      End Set
   End Property
   Public Shared Sub LizenzFill()
      Dim Lic As New C_Licence
      ' The SQL text comes from C_Licence, and its result must contain the columns MODULE,
      ' MODULE_KEY, ANZAHL, CAP and MODULE_ID.
      Dim s_LiSql As String = Lic.Lizenz_Modul()
      ' A new list replaces the old one, so entries added earlier with LizenzAdd are dropped.
      _alLizenz = New ArrayList
      Dim Tab As DataTable = C_Data.Table(s_LiSql)
      For i As Integer = 0 To Tab.Rows.Count - 1
         ' The count is 0 when MODULE_KEY or ANZAHL is NULL. The id gets a "0" prefix, so a NULL
         ' MODULE_ID becomes "0" and 17 becomes "017", which LizenzId turns back into 17; entries
         ' loaded here never have an empty id.
         _alLizenz.Add(New Object() {Tab.Rows(i).Item("MODULE"),
                    IIf(IsDBNull(Tab.Rows(i).Item("MODULE_KEY")) Or IsDBNull(Tab.Rows(i).Item("ANZAHL")), 0, Tab.Rows(i).Item("ANZAHL")),
                       Tab.Rows(i).Item("CAP"),
                       "0" & Tab.Rows.Item(i).Item("MODULE_ID").ToString
        })
      Next
      Tab = Nothing
   End Sub
   Public Shared Sub LizenzAdd(ByVal pModule As String, ByVal pAnzahl As Integer, ByVal pCaption As String, ByVal pModuleID As Integer)
      ' The admin rule is applied when storing as well as in Lizenz, so an admin's positive count
      ' is stored as Integer.MaxValue.
      pAnzahl = If(isAdminLogin AndAlso pAnzahl > 0, Integer.MaxValue, pAnzahl)
      Dim isInList As Boolean = False
      For i As Integer = 0 To _alLizenz.Count - 1
         ' For an existing module only the count is replaced, and the sub returns at once; caption
         ' and id keep their earlier values.
         If _alLizenz.Item(i)(0) = pModule Then
            _alLizenz.Item(i)(1) = pAnzahl
            isInList = True
            Exit Sub
         End If
      Next
      ' A module not yet listed is appended with the same four-field layout as in LizenzFill, but
      ' its id is stored as an Integer, not as a prefixed string.
      If Not isInList Then _alLizenz.Add(New Object() {pModule, pAnzahl, pCaption, pModuleID})
   End Sub
   Public Shared Property DPAPIMasterPassword() As String
      Get
         Return _DPAPIMasterPassword
      End Get
      Set(ByVal value As String)
         _DPAPIMasterPassword = value
      End Set
   End Property
   ''' <summary>
   ''' True wenn DPAPI verwendet wird
   ''' </summary>
   Public Shared Property DPAPIEnabled() As Boolean
      Get
         Return _DPAPIUse
      End Get
      Set(ByVal value As Boolean)
         _DPAPIUse = value
      End Set
   End Property
End Class
