' Brings a customer database up to the running program's version by executing numbered SQL scripts
' from the DB_Scripts folder, and separately runs customer-specific _Custom scripts once each.
' RunReinstal compares the stored version with the program version, checks the variant's required
' list against the files on disk, then runs every newer file in name order through RunScript
' inside one transaction, logs the outcome with InsertLog_InstallScript and records
' INSTALL_VERSION in OPTIONEN. RunScript splits a file into batches on GO lines, executes them
' through C_Data and returns an empty string on success or the error text, which it also writes to
' an error file. RunClientScript decides what is pending from LOG_INSTALL_SCIPTS rather than from
' the version, and gives each file its own transaction. The only state shared between calls is in
' the database, in the OPTIONEN rows and the log table, plus the transaction that C_Data holds
' between BeginTransaction and Commit or Rollback.
Imports System.Threading
Imports System.IO
Imports WfpDALCore

''' <summary>
''' Shared helpers that bring the database up to the program version and run customer scripts. All
''' script files are read from DB_Scripts below the program folder.
''' </summary>
Public Class C_Reinstall
    ''' <summary>
    ''' Required scripts per product variant. Every entry must exist in DB_Scripts before any update
    ''' runs. A name that does not match the variant's file pattern in RunReinstal is always
    ''' reported as missing. The lists only gate the run; which scripts execute depends on the files
    ''' found on disk.
    ''' </summary>
    Public Shared ReadOnly FIS8NRW_Reinstall() As String = {"1011_FIS8NRW_Mobile.sql",
                                                            "1012_FIS8NRW_Mobile.sql",
                                                            "1016_FIS8NRW_Mobile.sql",
                                                            "1018_FIS8NRW_Mobile.sql",
                                                            "1020_FIS8NRW_Mobile.sql",
                                                            "1023_FIS8NRW_Mobile.sql",
                                                            "1024_FIS8NRW_Mobile.sql",
                                                            "1026_FIS8NRW_Mobile.sql",
                                                            "1030_FIS8NRW_Mobile.sql",
                                                            "1034_FIS8NRW_Mobile.sql",
                                                            "1036_FIS8NRW_Mobile.sql",
                                                            "1038_FIS8NRW_Mobile.sql",
                                                            "1039_FIS8NRW_Mobile.sql",
                                                            "1040_FIS8NRW_Mobile.sql",
                                                            "1046_FIS8NRW_Mobile.sql",
                                                            "1049_FIS8NRW_Mobile.sql",
                                                            "1050_FIS8NRW_Mobile.sql",
                                                            "1051_FIS8NRW_Mobile.sql",
                                                            "1054_FIS8NRW_Mobile.sql",
                                                            "1055_FIS8NRW_Mobile.sql",
                                                            "1056_FIS8NRW_Mobile.sql",
                                                            "1058_FIS8NRW_Mobile.sql",
                                                            "1059_FIS8NRW_Mobile.sql",
                                                            "1060_FIS8NRW_Mobile.sql",
                                                            "1064_FIS8NRW_Mobile.sql",
                                                            "1065_FIS8NRW_Mobile.sql",
                                                            "1071_FIS8NRW_Mobile.sql",
                                                            "1072_FIS8NRW_Mobile.sql",
                                                            "1075_FIS8NRW_Mobile.sql",
                                                            "1080_FIS8NRW_Mobile.sql",
                                                            "1081_FIS8NRW_Mobile.sql",
                                                            "1082_FIS8NRW_Mobile.sql",
                                                            "1086_FIS8NRW_Mobile.sql",
                                                            "1087_FIS8NRW_Mobile.sql",
                                                            "1093_FIS8NRW_Mobile.sql",
                                                            "1094_FIS8NRW_Mobile.sql",
                                                            "1095_FIS8NRW_Mobile.sql",
                                                            "1096_FIS8NRW_Mobile.sql",
                                                            "1097_FIS8NRW_Mobile.sql"}

    ''' <summary>
    ''' Unlike the other lists, entries at or below the recorded database version are not checked
    ''' (see RunReinstal).
    ''' </summary>
    Public Shared ReadOnly WfpNG_Reinstall() As String = {"1080_WfpNG.sql",
                                                            "1081_WfpNG.sql",
                                                            "1082_WfpNG.sql",
                                                            "1083_WfpNG.sql",
                                                            "1084_WfpNG.sql",
                                                            "1085_WfpNG.sql",
                                                            "1086_WfpNG.sql",
                                                            "1087_WfpNG.sql",
                                                            "1088_WfpNG.sql",
                                                            "1089_WfpNG.sql",
                                                            "1090_WfpNG.sql",
                                                            "1091_WfpNG.sql",
                                                            "1092_WfpNG.sql",
                                                            "1094_WfpNG.sql",
                                                            "1095_WfpNG.sql",
                                                            "1096_WfpNG.sql",
                                                            "1097_WfpNG.sql",
                                                            "1098_WfpNG.sql",
                                                            "1099_WfpNG.sql",
                                                            "1100_WfpNG.sql",
                                                            "1101_WfpNG.sql",
                                                            "1102_WfpNG.sql",
                                                            "1103_WfpNG.sql",
                                                            "1104_WfpNG.sql",
                                                            "1105_WfpNG.sql",
                                                            "1108_WfpNG.sql",
                                                            "1109_WfpNG.sql",
                                                            "1110_WfpNG.sql",
                                                            "1112_WfpNG.sql",
                                                            "1113_WfpNG.sql",
                                                            "1114_WfpNG.sql",
                                                            "1115_WfpNG.sql",
                                                            "1117_WfpNG.sql",
                                                            "1119_WfpNG.sql",
                                                            "1120_WfpNG.sql",
                                                            "1121_WfpNG.sql",
                                                            "1122_WfpNG.sql",
                                                            "1123_WfpNG.sql",
                                                            "1124_WfpNG.sql",
                                                            "1126_WfpNG.sql",
                                                            "1127_WfpNG.sql",
                                                            "1128_WfpNG.sql",
                                                            "1129_WfpNG.sql",
                                                            "1130_WfpNG.sql",
                                                            "1131_WfpNG.sql",
                                                            "1132_WfpNG.sql",
                                                            "1134_WfpNG.sql",
                                                            "1135_WfpNG.sql",
                                                            "1136_WfpNG.sql",
                                                            "1137_WfpNG.sql",
                                                            "1138_WfpNG.sql",
                                                            "1139_WfpNG.sql",
                                                            "1140_WfpNG.sql",
                                                            "1141_WfpNG.sql",
                                                            "1142_WfpNG.sql",
                                                            "1143_WfpNG.sql",
                                                            "1144_WfpNG.sql",
                                                            "1145_WfpNG.sql",
                                                            "1148_WfpNG.sql",
                                                            "1150_WfpNG.sql",
                                                            "1151_WfpNG.sql",
                                                            "1153_WfpNG.sql",
                                                            "1154_WfpNG.sql",
                                                            "1156_WfpNG.sql",
                                                            "1157_WfpNG.sql",
                                                            "1158_WfpNG.sql",
                                                            "1159_WfpNG.sql",
                                                            "1160_WfpNG.sql",
                                                            "1161_WfpNG.sql",
                                                            "1162_WfpNG.sql",
                                                            "1163_WfpNG.sql",
                                                            "1164_WfpNG.sql",
                                                            "1165_WfpNG.sql",
                                                            "1166_WfpNG.sql",
                                                            "1167_WfpNG.sql",
                                                            "1168_WfpNG.sql",
                                                            "1169_WfpNG.sql",
                                                            "1170_WfpNG.sql",
                                                            "1171_WfpNG.sql",
                                                            "1172_WfpNG.sql",
                                                            "1173_WfpNG.sql",
                                                            "1174_WfpNG.sql",
                                                            "1175_WfpNG.sql",
                                                            "1176_WfpNG.sql",
                                                            "1177_WfpNG.sql",
                                                            "1178_WfpNG.sql",
                                                            "1179_WfpNG.sql",
                                                            "1180_WfpNG.sql",
                                                            "1181_WfpNG.sql",
                                                            "1182_WfpNG.sql",
                                                            "1183_WfpNG.sql",
                                                            "1184_WfpNG.sql",
                                                            "1185_WfpNG.sql",
                                                            "1186_WfpNG.sql",
                                                            "1187_WfpNG.sql",
                                                            "1188_WfpNG.sql",
                                                            "1189_WfpNG.sql",
                                                            "1190_WfpNG.sql",
                                                            "1191_WfpNG.sql",
                                                            "1192_WfpNG.sql",
                                                            "1193_WfpNG.sql",
                                                            "1194_WfpNG.sql",
                                                            "1195_WfpNG.sql",
                                                            "1196_WfpNG.sql",
                                                            "1197_WfpNG.sql",
                                                            "1198_WfpNG.sql",
                                                            "1199_WfpNG.sql",
                                                            "1200_WfpNG.sql",
                                                            "1201_WfpNG.sql",
                                                            "1202_WfpNG.sql",
                                                            "1203_WfpNG.sql",
                                                            "1205_WfpNG.sql",
                                                            "1206_WfpNG.sql",
                                                            "1207_WfpNG.sql",
                                                            "1208_WfpNG.sql",
                                                            "1209_WfpNG.sql",
                                                            "1210_WfpNG.sql",
                                                            "1211_WfpNG.sql",
                                                            "1212_WfpNG.sql",
                                                            "1213_WfpNG.sql",
                                                            "1217_WfpNG.sql",
                                                            "1218_WfpNG.sql",
                                                            "1219_WfpNG.sql",
                                                            "1223_WfpNG.sql",
                                                            "1224_WfpNG.sql",
                                                            "1225_WfpNG.sql",
                                                            "1227_WfpNG.sql",
                                                            "1228_WfpNG.sql",
                                                            "1229_WfpNG.sql",
                                                            "1230_WfpNG.sql",
                                                            "1231_WfpNG.sql",
                                                            "1232_WfpNG.sql",
                                                            "1233_WfpNG.sql",
                                                            "1234_WfpNG.sql",
                                                            "1235_WfpNG.sql",
                                                            "1236_WfpNG.sql",
                                                            "1237_WfpNG.sql",
                                                            "1238_WfpNG.sql",
                                                            "1239_WfpNG.sql",
                                                            "1240_WfpNG.sql",
                                                            "1241_WfpNG.sql",
                                                            "1242_WfpNG.sql",
                                                            "1243_WfpNG.sql",
                                                            "1244_WfpNG.sql",
                                                            "1245_WfpNG.sql",
                                                            "1246_WfpNG.sql",
                                                            "1247_WfpNG.sql",
                                                            "1248_WfpNG.sql",
                                                            "1249_WfpNG.sql",
                                                            "1250_WfpNG.sql",
                                                            "1251_WfpNG.sql",
                                                            "1252_WfpNG.sql",
                                                            "1253_WfpNG.sql",
                                                            "1254_WfpNG.sql",
                                                            "1255_WfpNG.sql",
                                                            "1256_WfpNG.sql",
                                                            "1257_WfpNG.sql",
                                                            "1258_WfpNG.sql",
                                                            "1259_WfpNG.sql",
                                                            "1260_WfpNG.sql",
                                                            "1261_WfpNG.sql",
                                                            "1262_WfpNG.sql",
                                                            "1263_WfpNG.sql",
                                                            "1264_WfpNG.sql",
                                                            "1265_WfpNG.sql",
                                                            "1266_WfpNG.sql",
                                                            "1268_WfpNG.sql",
                                                            "1269_WfpNG.sql",
                                                            "1271_WfpNG.sql",
                                                            "1272_WfpNG.sql",
                                                            "1273_WfpNG.sql",
                                                            "1274_WfpNG.sql",
                                                            "1275_WfpNG.sql",
                                                            "1276_WfpNG.sql",
                                                            "1278_WfpNG.sql",
                                                            "1279_WfpNG.sql",
                                                            "1280_WfpNG.sql",
                                                            "1281_WfpNG.sql",
                                                            "1282_WfpNG.sql",
                                                            "1283_WfpNG.sql",
                                                            "1284_WfpNG.sql",
                                                            "1285_WfpNG.sql",
                                                            "1286_WfpNG.sql",
                                                            "1287_WfpNG.sql",
                                                            "1288_WfpNG.sql",
                                                            "1289_WfpNG.sql",
                                                            "1290_WfpNG.sql",
                                                            "1291_WfpNG.sql",
                                                            "1292_WfpNG.sql",
                                                            "1293_WfpNG.sql",
                                                            "1294_WfpNG.sql",
                                                            "1295_WfpNG.sql",
                                                            "1296_WfpNG.sql",
                                                            "1297_WfpNG.sql",
                                                            "1298_WfpNG.sql",
                                                            "1299_WfpNG.sql",
                                                            "1300_WfpNG.sql",
                                                            "1301_WfpNG.sql",
                                                            "1302_WfpNG.sql",
                                                            "1303_WfpNG.sql",
                                                            "1304_WfpNG.sql",
                                                            "1305_WfpNG.sql",
                                                            "1306_WfpNG.sql",
                                                            "1307_WfpNG.sql",
                                                            "1308_WfpNG.sql",
                                                            "1309_WfpNG.sql",
                                                            "1310_WfpNG.sql",
                                                            "1311_WfpNG.sql",
                                                            "1312_WfpNG.sql",
                                                            "1313_WfpNG.sql",
                                                            "1314_WfpNG.sql",
                                                            "1315_WfpNG.sql",
                                                            "1316_WfpNG.sql",
                                                            "1317_WfpNG.sql",
                                                            "1318_WfpNG.sql",
                                                            "1319_WfpNG.sql",
                                                            "1320_WfpNG.sql",
                                                            "1321_WfpNG.sql",
                                                            "1322_WfpNG.sql",
                                                            "1323_WfpNG.sql",
                                                            "1324_WfpNG.sql",
                                                            "1325_WfpNG.sql",
                                                            "1326_WfpNG.sql",
                                                            "1327_WfpNG.sql",
                                                            "1328_WfpNG.sql",
                                                            "1329_WfpNG.sql",
                                                            "1330_WfpNG.sql",
                                                            "1331_WfpNG.sql",
                                                            "1332_WfpNG.sql",
                                                            "1333_WfpNG.sql",
                                                            "1334_WfpNG.sql",
                                                            "1335_WfpNG.sql",
                                                            "1336_WfpNG.sql",
                                                            "1337_WfpNG.sql",
                                                            "1338_WfpNG.sql",
                                                            "1339_WfpNG.sql",
                                                            "1340_WfpNG.sql",
                                                            "1341_WfpNG.sql",
                                                            "1342_WfpNG.sql",
                                                            "1343_WfpNG.sql",
                                                            "1344_WfpNG.sql",
                                                            "1345_WfpNG.sql",
                                                            "1346_WfpNG.sql",
                                                            "1347_WfpNG.sql",
                                                            "1350_WfpNG.sql",
                                                            "1360_WfpNG.sql",
                                                            "1370_WfpNG.sql",
                                                            "1380_WfpNG.sql"}

    ''' <summary>
    ''' Empty and not ReadOnly. No file is required for this variant, so the presence check always
    ''' passes, but every matching file on disk newer than the database version still runs.
    ''' </summary>
    Public Shared WfpNGSN_Reinstall() As String = {}

    ''' <summary>
    ''' Empty like WfpNGSN_Reinstall, so the check for WfpNgBB always passes.
    ''' </summary>
    Public Shared WfpNgBB_Reinstall() As String = {}

    ''' <summary>
    ''' Empty like WfpNGSN_Reinstall, so the check for WfpNGPHA always passes.
    ''' </summary>
    Public Shared WfpNGPHA_Reinstall() As String = {}

    ''' <summary>
    ''' Required scripts when AppName is WfpNgHBF. Each must be present as a ????_WfpNgHBF.sql file
    ''' in DB_Scripts, otherwise the run stops with the missing-script message before anything
    ''' executes. Unlike WfpNG_Reinstall, every entry is checked whatever the database version is.
    ''' </summary>
    Public Shared ReadOnly WfpNgHBF_Reinstall() As String = {"1013_WfpNgHBF.sql",
                                                            "1014_WfpNgHBF.sql",
                                                            "1015_WfpNgHBF.sql",
                                                            "1016_WfpNgHBF.sql",
                                                            "1017_WfpNgHBF.sql"}

    ''' <summary>
    ''' Checked for AppName WfpLieferPlHKW. The entries carry the WfpLieferPlHKW suffix, the same
    ''' spelling as that case's file pattern, so they can be found on disk even though the field
    ''' name is spelled differently.
    ''' </summary>
    Public Shared ReadOnly WfpLieferPIHKW_Reinstall() As String = {"1000_WfpLieferPlHKW.sql",
                                                            "1003_WfpLieferPlHKW.sql"}


    ''' <summary>
    ''' Checked for AppName WfpZenmeRix against files named ????_WfpZenmeRix.sql. Numbers absent
    ''' from the list, such as 1003 to 1006, are not required, yet any such file present on disk is
    ''' still executed when its prefix is newer than the database version.
    ''' </summary>
    Public Shared ReadOnly WfpZenmeRix_Reinstall() As String = {"1001_WfpZenmeRix.sql",
                                                            "1002_WfpZenmeRix.sql",
                                                            "1007_WfpZenmeRix.sql",
                                                            "1008_WfpZenmeRix.sql",
                                                            "1009_WfpZenmeRix.sql",
                                                            "1011_WfpZenmeRix.sql",
                                                            "1015_WfpZenmeRix.sql",
                                                            "1020_WfpZenmeRix.sql",
                                                            "1022_WfpZenmeRix.sql",
                                                            "1023_WfpZenmeRix.sql"}

    ''' <summary>
    ''' Used by the case WfpeWSM, whose entries and files carry the eWMS suffix rather than the
    ''' AppName. All 18 names are required on every update from an older version.
    ''' </summary>
    Public Shared ReadOnly WfpeWSM_Reinstall() As String = {"1008_eWMS.sql",
                                                            "1009_eWMS.sql",
                                                            "1010_eWMS.sql",
                                                            "1013_eWMS.sql",
                                                            "1014_eWMS.sql",
                                                            "1015_eWMS.sql",
                                                            "1016_eWMS.sql",
                                                            "1017_eWMS.sql",
                                                            "1018_eWMS.sql",
                                                            "1019_eWMS.sql",
                                                            "1021_eWMS.sql",
                                                            "1022_eWMS.sql",
                                                            "1024_eWMS.sql",
                                                            "1025_eWMS.sql",
                                                            "1026_eWMS.sql",
                                                            "1027_eWMS.sql",
                                                            "1028_eWMS.sql",
                                                            "1029_eWMS.sql"}

    ''' <summary>
    ''' Single required script for AppName WfpNgMV. It is declared without ReadOnly, so the array
    ''' reference can be replaced at run time, which would change what the WfpNgMV check demands.
    ''' </summary>
    Public Shared WfpNG_MV_Reinstall() As String = {"1008_WfpNgMV.sql"}
    'Kopiere C_Reinstall.WfpNg_Reinstall in das jeweilige Programm
    'und entferne mit STRG H alle Reinstall und die ggf. alten scripts 


    Public Shared Function ReadLastVersion() As String
        ' Several rows may exist, and the one with the highest ID is used. No row yields "", which
        ' sorts below every version, so all newer scripts are selected.
        Dim tbl As DataTable = C_Data.Table("SELECT OPTIONEN.TEXT_VALUE FROM OPTIONEN WHERE OPTIONEN.PROPERTY_NAME='INSTALL_VERSION' ORDER BY ID desc")
        ' A stored NULL also turns into "" through DBNull.ToString, so it behaves the same as
        ' having no row at all.
        If tbl.Rows.Count > 0 Then
            ReadLastVersion = tbl.Rows(0).Item(0).ToString
        Else
            ReadLastVersion = ""
        End If
    End Function
    ''' <summary>
    ''' Same lookup for the script name stored after each successful script.
    ''' </summary>
    Public Shared Function ReadLastDBScript() As String
        ' Reads the INSTALL_LAST_SCRIPT option, which RunReinstal writes after each script that
        ' ran without error, newest row first.
        Dim tbl As DataTable = C_Data.Table("SELECT OPTIONEN.TEXT_VALUE FROM OPTIONEN WHERE OPTIONEN.PROPERTY_NAME='INSTALL_LAST_SCRIPT' ORDER BY ID desc")
        ' As in ReadLastVersion, no row and a NULL value both yield "".
        If tbl.Rows.Count > 0 Then
            ReadLastDBScript = tbl.Rows(0).Item(0).ToString
        Else
            ReadLastDBScript = ""
        End If
    End Function
    ''' <summary>
    ''' Returns False when the script folder is missing, the database is newer than the program, a
    ''' required script is missing, the WfpNG prompt is declined or a script fails. Otherwise it
    ''' returns True.
    ''' </summary>
    Public Shared Function RunReinstal(ByVal dbLastVersion As String, ByVal ActVersion As String, ByVal AppName As String) As Boolean
        ' Stays False unless a script file newer than the database version is found. It then both
        ' opens the transaction block below and decides, at the end, whether INSTALL_VERSION may
        ' be written.
        Dim error_Introducing = False
        ' Starts as True; each failure path below sets it to False, so reaching the end without
        ' one means success.
        RunReinstal = True
        Dim ActVersionReplace = Replace(ActVersion, ".", "")
        ' Holds the error text of the most recent RunScript call; both the commit decision and the
        ' final INSTALL_VERSION check read it.
        Dim ErrInfo As String = ""
        ' Same folder that the one-argument RunScript uses, so the bare names found here can be
        ' passed to RunScript without their directory.
        Dim ScriptDir = System.IO.Path.Combine(Application.StartupPath, "DB_Scripts")

        ' Without the folder nothing is checked or run and OPTIONEN is left unchanged.
        If Not Directory.Exists(ScriptDir) Then
            C_MssgBox.Meldung("FE-GL-80", ucMssgBoxTyp.Fehler, "", "")
            RunReinstal = False
        ElseIf Replace(dbLastVersion, ".", "") > ActVersionReplace Then
            ' The message code carries both versions as braced parameters.
            C_MssgBox.Meldung("FE-GL-81{" & dbLastVersion & "}{" & ActVersion & "}", ucMssgBoxTyp.Fehler, "", "")
            RunReinstal = False
        Else
            ' Will hold the bare file names for the variant. GetFiles returns them in no
            ' guaranteed order, which is why they are sorted before use.
            Dim ReinstallFiles() As String = {}
            ' Collects one line per checked list entry for the error message shown when something
            ' is missing.
            Dim MsgMissingScripts As String = ""
            ' Set by any case when a required entry has no file; it is checked once, after the
            ' Select Case.
            Dim missingScripts As Boolean = False
            ' Only an older database version fills ReinstallFiles. When the versions are equal, or
            ' AppName matches no case below, the list stays empty, no script runs and
            ' INSTALL_VERSION is still written at the end.
            If Replace(dbLastVersion, ".", "") < ActVersionReplace Then
                ' Every case follows the same steps: collect the variant's files on disk, strip
                ' their folders, and mark each entry of the variant's list as present or missing.
                ' Only the file pattern, the list and, for WfpNG, the version filter differ.
                Select Case AppName
                    Case "WfpNRWMobile"
                        ' The ???? wildcards sit in the place of the four-digit prefix used by the
                        ' list entries.
                        ReinstallFiles = System.IO.Directory.GetFiles(ScriptDir, "????_FIS8NRW_Mobile.sql")
                        For i = 0 To ReinstallFiles.Length - 1
                            ' Keeps only the file name after the last backslash, because the lists
                            ' and the log hold bare names.
                            ReinstallFiles(i) = ReinstallFiles(i).Substring(ReinstallFiles(i).LastIndexOfAny({"\"c, "/"c}) + 1)
                        Next
                        ' Files on disk that are not in the list are not reported, but they stay
                        ' in ReinstallFiles and are executed later if their prefix is newer than
                        ' the database version.
                        For j = 0 To FIS8NRW_Reinstall.Length - 1
                            If ReinstallFiles.Contains(FIS8NRW_Reinstall(j)) Then
                                MsgMissingScripts &= FIS8NRW_Reinstall(j) & " ... Ok" & vbNewLine
                            Else
                                MsgMissingScripts &= FIS8NRW_Reinstall(j) & " ... fehlt" & vbNewLine
                                missingScripts = True
                            End If
                        Next

                    Case "WfpNG"
                        ReinstallFiles = System.IO.Directory.GetFiles(ScriptDir, "????_WfpNG.sql")
                        For i = 0 To ReinstallFiles.Length - 1
                            ReinstallFiles(i) = ReinstallFiles(i).Substring(ReinstallFiles(i).LastIndexOfAny({"\"c, "/"c}) + 1)
                        Next
                        For j = 0 To WfpNG_Reinstall.Length - 1
                            ' Reads the number in front of the suffix; an entry without the suffix
                            ' skips this filter and is always checked.
                            If InStr(WfpNG_Reinstall(j), "_WfpNG.sql") >= 1 Then
                                Dim RestoreVersion = Left(WfpNG_Reinstall(j), InStr(WfpNG_Reinstall(j), "_WfpNG.sql") - 1)
                                If CInt("0" & Replace(dbLastVersion, ".", "")) >= CInt("0" & RestoreVersion) Then
                                    Continue For
                                End If
                            End If
                            ' Empty entries are ignored rather than being reported as missing.
                            If WfpNG_Reinstall(j) <> "" Then
                                If ReinstallFiles.Contains(WfpNG_Reinstall(j)) Then
                                    MsgMissingScripts &= WfpNG_Reinstall(j) & " ... Ok" & vbNewLine
                                Else
                                    MsgMissingScripts &= WfpNG_Reinstall(j) & " ... fehlt" & vbNewLine
                                    missingScripts = True
                                End If
                            End If
                        Next

                    Case "WfpNGPHA"
                        ReinstallFiles = System.IO.Directory.GetFiles(ScriptDir, "????_WfpNGPHA.sql")
                        For i = 0 To ReinstallFiles.Length - 1
                            ReinstallFiles(i) = ReinstallFiles(i).Substring(ReinstallFiles(i).LastIndexOfAny({"\"c, "/"c}) + 1)
                        Next
                        ' WfpNGPHA_Reinstall is empty, so this loop body never runs and every file
                        ' matching the pattern is simply taken over into the run below.
                        For j = 0 To WfpNGPHA_Reinstall.Length - 1

                            If ReinstallFiles.Contains(WfpNGPHA_Reinstall(j)) Then
                                MsgMissingScripts &= WfpNGPHA_Reinstall(j) & " ... Ok" & vbNewLine
                            Else
                                MsgMissingScripts &= WfpNGPHA_Reinstall(j) & " ... fehlt" & vbNewLine
                                missingScripts = True
                            End If
                        Next

                    ' The case label and file pattern are spelled WfpNgSN, while the list field is
                    ' WfpNGSN_Reinstall.
                    Case "WfpNgSN"
                        ReinstallFiles = System.IO.Directory.GetFiles(ScriptDir, "????_WfpNgSN.sql")
                        For i = 0 To ReinstallFiles.Length - 1
                            ReinstallFiles(i) = ReinstallFiles(i).Substring(ReinstallFiles(i).LastIndexOfAny({"\"c, "/"c}) + 1)
                        Next
                        For j = 0 To WfpNGSN_Reinstall.Length - 1
                            If ReinstallFiles.Contains(WfpNGSN_Reinstall(j)) Then
                                MsgMissingScripts &= WfpNGSN_Reinstall(j) & " ... Ok" & vbNewLine
                            Else
                                MsgMissingScripts &= WfpNGSN_Reinstall(j) & " ... fehlt" & vbNewLine
                                missingScripts = True
                            End If
                        Next

                    ' All five HBF entries are required regardless of the database version.
                    Case "WfpNgHBF"
                        ReinstallFiles = System.IO.Directory.GetFiles(ScriptDir, "????_WfpNgHBF.sql")
                        For i = 0 To ReinstallFiles.Length - 1
                            ReinstallFiles(i) = ReinstallFiles(i).Substring(ReinstallFiles(i).LastIndexOfAny({"\"c, "/"c}) + 1)
                        Next
                        For j = 0 To WfpNgHBF_Reinstall.Length - 1
                            If ReinstallFiles.Contains(WfpNgHBF_Reinstall(j)) Then
                                MsgMissingScripts &= WfpNgHBF_Reinstall(j) & " ... Ok" & vbNewLine
                            Else
                                MsgMissingScripts &= WfpNgHBF_Reinstall(j) & " ... fehlt" & vbNewLine
                                missingScripts = True
                            End If
                        Next

                    ' WfpNgBB_Reinstall is empty, so only the files found on disk matter for this
                    ' variant.
                    Case "WfpNgBB"
                        ReinstallFiles = System.IO.Directory.GetFiles(ScriptDir, "????_WfpNgBB.sql")
                        For i = 0 To ReinstallFiles.Length - 1
                            ReinstallFiles(i) = ReinstallFiles(i).Substring(ReinstallFiles(i).LastIndexOfAny({"\"c, "/"c}) + 1)
                        Next
                        For j = 0 To WfpNgBB_Reinstall.Length - 1
                            If ReinstallFiles.Contains(WfpNgBB_Reinstall(j)) Then
                                MsgMissingScripts &= WfpNgBB_Reinstall(j) & " ... Ok" & vbNewLine
                            Else
                                MsgMissingScripts &= WfpNgBB_Reinstall(j) & " ... fehlt" & vbNewLine
                                missingScripts = True
                            End If
                        Next

                    Case "WfpLieferPlHKW"
                        ReinstallFiles = System.IO.Directory.GetFiles(ScriptDir, "????_WfpLieferPlHKW.sql")
                        For i = 0 To ReinstallFiles.Length - 1
                            ReinstallFiles(i) = ReinstallFiles(i).Substring(ReinstallFiles(i).LastIndexOfAny({"\"c, "/"c}) + 1)
                        Next
                        For j = 0 To WfpLieferPIHKW_Reinstall.Length - 1
                            If ReinstallFiles.Contains(WfpLieferPIHKW_Reinstall(j)) Then
                                MsgMissingScripts &= WfpLieferPIHKW_Reinstall(j) & " ... Ok" & vbNewLine
                            Else
                                MsgMissingScripts &= WfpLieferPIHKW_Reinstall(j) & " ... fehlt" & vbNewLine
                                missingScripts = True
                            End If
                        Next

                    Case "WfpZenmeRix"
                        ReinstallFiles = System.IO.Directory.GetFiles(ScriptDir, "????_WfpZenmeRix.sql")
                        For i = 0 To ReinstallFiles.Length - 1
                            ReinstallFiles(i) = ReinstallFiles(i).Substring(ReinstallFiles(i).LastIndexOfAny({"\"c, "/"c}) + 1)
                        Next
                        For j = 0 To WfpZenmeRix_Reinstall.Length - 1
                            If ReinstallFiles.Contains(WfpZenmeRix_Reinstall(j)) Then
                                MsgMissingScripts &= WfpZenmeRix_Reinstall(j) & " ... Ok" & vbNewLine
                            Else
                                MsgMissingScripts &= WfpZenmeRix_Reinstall(j) & " ... fehlt" & vbNewLine
                                missingScripts = True
                            End If
                        Next

                    Case "WfpeWSM"
                        ' This variant's files end in _eWMS.sql, the suffix its list entries use.
                        ReinstallFiles = System.IO.Directory.GetFiles(ScriptDir, "????_eWMS.sql")
                        For i = 0 To ReinstallFiles.Length - 1
                            ReinstallFiles(i) = ReinstallFiles(i).Substring(ReinstallFiles(i).LastIndexOfAny({"\"c, "/"c}) + 1)
                        Next
                        For j = 0 To WfpeWSM_Reinstall.Length - 1
                            If ReinstallFiles.Contains(WfpeWSM_Reinstall(j)) Then
                                MsgMissingScripts &= WfpeWSM_Reinstall(j) & " ... Ok" & vbNewLine
                            Else
                                MsgMissingScripts &= WfpeWSM_Reinstall(j) & " ... fehlt" & vbNewLine
                                missingScripts = True
                            End If
                        Next

                    ' Checks the single entry of WfpNG_MV_Reinstall against files with the WfpNgMV
                    ' suffix.
                    Case "WfpNgMV"
                        ReinstallFiles = System.IO.Directory.GetFiles(ScriptDir, "????_WfpNgMV.sql")
                        For i = 0 To ReinstallFiles.Length - 1
                            ReinstallFiles(i) = ReinstallFiles(i).Substring(ReinstallFiles(i).LastIndexOfAny({"\"c, "/"c}) + 1)
                        Next
                        For j = 0 To WfpNG_MV_Reinstall.Length - 1
                            If ReinstallFiles.Contains(WfpNG_MV_Reinstall(j)) Then
                                MsgMissingScripts &= WfpNG_MV_Reinstall(j) & " ... Ok" & vbNewLine
                            Else
                                MsgMissingScripts &= WfpNG_MV_Reinstall(j) & " ... fehlt" & vbNewLine
                                missingScripts = True
                            End If
                        Next

                End Select

            End If
            ' One missing entry stops the update before any transaction is opened. The message
            ' lists every checked entry as Ok or fehlt.
            If missingScripts Then
                ' Nothing has been executed and OPTIONEN is unchanged at this point, so
                ' INSTALL_VERSION keeps its old value and the same check happens again on the next
                ' start.
                C_MssgBox.Meldung("FE-GL-82{" & vbNewLine & vbNewLine & MsgMissingScripts & "}", ucMssgBoxTyp.Fehler, "", "")
                RunReinstal = False
                Exit Function
            End If
            ' Declared outside the search loop so that, after Exit For, it still holds the index
            ' of the first script to run.
            Dim scriptNr = 0
            ' Sorting by name puts the four-digit prefixes in ascending order. Both the search for
            ' the first newer script and the run order below depend on it.
            Array.Sort(ReinstallFiles)
            ' The second condition repeats the earlier version test, so equal versions, or a
            ' variant with no files on disk, skip the search and leave error_Introducing False.
            If ReinstallFiles.Length <> 0 And Replace(dbLastVersion, ".", "") < ActVersionReplace Then
                For scriptNr = 0 To ReinstallFiles.Length - 1
                    If Replace(dbLastVersion, ".", "") < Left(ReinstallFiles(scriptNr), 4) Then
                        error_Introducing = True
                        Exit For
                    End If
                Next
            End If
            ' Everything from here up to the log insert runs only when at least one newer script
            ' exists.
            If error_Introducing Then
                ' Accumulates the INSERT statements for LOG_INSTALL_SCIPTS that are executed after
                ' the transaction has ended.
                Dim MsgReinstalScriptError As String = ""
                ' Ensures the WfpNG question is asked once per run rather than before every
                ' script.
                Dim MsgConfirmation As Boolean = False
                ' One transaction covers all scripts of this run, so either all are kept or all
                ' are rolled back.
                C_Data.BeginTransaction()
                ' Continues from the first newer file; because the names are sorted, the later
                ' files have equal or higher prefixes and pass the test below as well.
                For i = scriptNr To ReinstallFiles.Length - 1
                    error_Introducing = True
                    If Replace(dbLastVersion, ".", "") < Left(ReinstallFiles(i), 4) Then
                        ' WfpNG asks once, before its first script. The offered version comes from
                        ' the last file after sorting, which has the highest prefix;
                        ' "1380_WfpNG.sql" is shown as 1.3.8.0.
                        If AppName = "WfpNG" AndAlso Not MsgConfirmation Then
                            Dim version = getVersionNrFromScript(ReinstallFiles(ReinstallFiles.Length - 1))
                            Dim msg = $"Wollen Sie ein Update von WinforstproNG auf Version [{version}] durchführen?"
                            ' Any answer other than Yes counts as declining the update.
                            If C_MssgBox.ucMssgBox(msg, ucMssgBoxTyp.Sicher, "", "") <> MsgBoxResult.Yes Then
                                ' Nothing has run yet, so this commit only closes the transaction
                                ' opened above. Returning here also skips the INSTALL_VERSION
                                ' update, so the database keeps its old version.
                                C_Data.Commit()
                                ' Returning here also skips the log insert, so a declined update
                                ' leaves no entry in LOG_INSTALL_SCIPTS.
                                Return False
                            Else
                                MsgConfirmation = True
                            End If
                        End If
                        ' An empty result means the whole file ran; otherwise it holds the error
                        ' text that RunScript built and also wrote to the error file.
                        ErrInfo = RunScript(ReinstallFiles(i))
                    End If
                    ' Collects one INSERT per script, separated by spaces. They run as one batch
                    ' after the transaction has ended.
                    MsgReinstalScriptError = MsgReinstalScriptError & If(MsgReinstalScriptError = "", "", "  ") & InsertLog_InstallScript(ReinstallFiles(i), ErrInfo)
                    If ErrInfo <> "" Then
                        ' On failure the collected text is replaced by the failing script's INSERT
                        ' alone, because the earlier scripts are rolled back together with it.
                        MsgReinstalScriptError = InsertLog_InstallScript(ReinstallFiles(i), ErrInfo)
                        ' Later scripts are neither run nor logged after the first failure.
                        Exit For
                    Else
                        ' Records the name of each script that finished without error; the error
                        ' message below reads this option back after the rollback.
                        C_Optionen.SetText("INSTALL_LAST_SCRIPT", ReinstallFiles(i))
                    End If
                Next
                ' ErrInfo holds the first failure because the loop exits on it. An empty value
                ' means every script in the run succeeded.
                If ErrInfo = "" Then
                    ' Makes every script of this run permanent together.
                    C_Data.Commit()
                Else
                    ' Undoes every script of this run, including the ones that had already
                    ' finished, because they all share the transaction.
                    C_Data.Rollback()
                    ' Shows the program version, the stored version, the last recorded script and
                    ' the full error text, which names the failing file and batch number.
                    C_MssgBox.ucMssgBox("Aktuelle Version : " & ActVersion & vbNewLine &
                                "OPTIONEN Werte: " & vbNewLine &
                                "  Eintrag 'INSTALL_VERSION' : " & dbLastVersion & vbNewLine &
                                "  Eintrag 'INSTALL_LAST_SCRIPT' : " & C_Optionen.GetText("INSTALL_LAST_SCRIPT") & vbNewLine &
                                vbNewLine & ErrInfo, ucMssgBoxTyp.Fehler, "", "")
                    ' The function still continues to the log insert, so the failure is recorded
                    ' before returning False.
                    RunReinstal = False
                End If
                ' The log inserts run after Commit or Rollback, so a failure entry outlives the
                ' rollback. They are skipped when LOG_INSTALL_SCIPTS does not exist. The query
                ' always returns one row holding 1 or 0.
                If C_Data.Table(" IF OBJECT_ID('LOG_INSTALL_SCIPTS', 'U') IS NOT NULL " &
                                " BEGIN SELECT 1 " &
                                " END " &
                                " ELSE " &
                                " BEGIN " &
                                " SELECT 0 " &
                                " END ").Rows(0).Item(0) = 1 Then
                    ' After success this is one INSERT per executed script with FEHLER = 0; after
                    ' a failure it is only the failing script's INSERT with FEHLER = 1.
                    C_Data.ExecuteSQL(MsgReinstalScriptError)
                End If

            End If
            ' Records the program version when all scripts succeeded or none were needed. After a
            ' failure the old INSTALL_VERSION stays, so the same scripts are selected again next
            ' time.
            If (error_Introducing And ErrInfo = "") Or (Not error_Introducing) Then
                ' Also reached when no script was needed, for example when both versions are
                ' equal, so on that path the stored version ends up equal to ActVersion.
                C_Optionen.SetText("INSTALL_VERSION", ActVersion)
                ' INSTALL_DATUM receives the local time of this update.
                C_Optionen.SetDate("INSTALL_DATUM", Date.Now)
            End If
        End If
    End Function

    ''' <summary>
    ''' Takes the leading run of digits from the name. Exactly four digits are joined with dots;
    ''' anything else returns the name unchanged, so "12345_X.sql" with five digits is shown as it
    ''' is.
    ''' </summary>
    Private Shared Function getVersionNrFromScript(scriptName As String) As String
        Dim prefix = New String(scriptName.TakeWhile(Function(c) Char.IsDigit(c)).ToArray)
        If prefix.Length = 4 Then
            Return String.Join(".", prefix.Select(Function(c) c.ToString))
        Else
            Return scriptName
        End If
    End Function

    ''' <summary>
    ''' Uses the DB_Scripts folder below the program folder.
    ''' </summary>
    Public Shared Function RunScript(ByVal DBScriptName As String) As String
        ' Delegates to the overload below with the default folder; an empty return means success.
        RunScript = RunScript(System.IO.Path.Combine(Application.StartupPath, "DB_Scripts"), DBScriptName)
    End Function
    ''' <summary>
    ''' Reads the file, splits it into batches and executes them one by one through C_Data, inside
    ''' whatever transaction the caller opened. Returns "" on success or when there was nothing to
    ''' run, and the full error text at the first failing batch.
    ''' </summary>
    Public Shared Function RunScript(ByVal DBScriptDirectory As String, ByVal DBScriptName As String) As String
        ' Starting with "" means a missing file is reported as success.
        RunScript = ""
        Dim DbScriptFilename = Path.Combine(DBScriptDirectory, DBScriptName)
        ' A missing or empty file returns "", which the callers treat as success.
        If File.Exists(DbScriptFilename) Then
            ' StreamReader detects the encoding from a byte order mark and otherwise reads UTF-8.
            Dim objReader As New StreamReader(DbScriptFilename)
            Dim DBScriptText = objReader.ReadToEnd
            objReader.Close()
            ' Rewrites a lowercase go before a line break so that the split below, which looks
            ' only for uppercase GO, also finds it. Mixed spellings such as Go are left as they
            ' are.
            DBScriptText = Replace(DBScriptText, "go" & vbNewLine, "GO" & vbNewLine)
            ' A file holding only whitespace is not empty, so it still shows the wait form and its
            ' pieces are sent.
            If DBScriptText <> "" Then
                ' The wait form is closed on both exits: after an error and at the end.
                DevExpress.XtraSplashScreen.SplashScreenManager.ShowForm(New DevExpress.XtraWaitForm.WaitForm, GetType(ValvaLia.WaitForm), True, True, False)

                ' The caption is the same for every file; the description set below shows the file
                ' and batch number.
                DevExpress.XtraSplashScreen.SplashScreenManager.Default.SetWaitFormCaption("Die Datenstruktur wird aktualisiert…")
                ' A fixed one-second pause per script file, before the first batch.
                Thread.Sleep(1000)
                ' GO is a batch separator for client tools, not T-SQL. The text is split on "GO"
                ' plus CRLF, and each piece is sent on its own.
                Dim DBScript() As String = Split(DBScriptText, "GO" & vbNewLine)
                ' Counts positions in DBScript, including skipped empty pieces, and is only used
                ' for display and the error text.
                Dim DBScriptRowNr = 0
                For i = 0 To DBScript.Length - 1
                    ' Empty pieces are skipped but still counted at the end of the loop, so the
                    ' numbers shown match positions in DBScript. For example, three batches each
                    ' ending in GO and CRLF split into four pieces, the last one empty, shown as
                    ' 1/4 to 3/4.
                    If DBScript(i) <> "" Then
                        ' Shows, for example, "Update 1380_WfpNG.sql 2/4" while the second of four
                        ' pieces runs.
                        DevExpress.XtraSplashScreen.SplashScreenManager.Default.SetWaitFormDescription(String.Format("Update " & DBScriptName & " " & DBScriptRowNr + 1 & "/" & DBScript.Length))
                        ' Adds 50 ms per batch for scripts of up to 500 pieces, at most 25 s.
                        ' Larger scripts run without the pause.
                        If DBScript.Length <= 500 Then
                            Thread.Sleep(50)
                        End If
                        Try
                            ' Each non-empty piece is sent as one command, with any surrounding
                            ' whitespace from the split left in place.
                            C_Data.ExecuteSQL(DBScript(i))
                        Catch ex As Exception
                            ' This text is both the caller's error signal and the error file
                            ' content. The server is the first segment of the connection string
                            ' with "Data Source=" removed; "Data Source=SRV01;Initial Catalog=X"
                            ' shows SRV01.
                            RunScript = "DB Script: " & DBScriptName & ", Fehler in " & DBScriptRowNr + 1 & "/" & DBScript.Length & vbNewLine &
                                            "Database: " & C_ConnStr.GetDBName() & vbNewLine &
                                            "Server: " & Replace(Split(C_Data.GetSqlConnectionString, ";")(0), "Data Source=", "") & vbNewLine & vbNewLine &
                                            "Fehlerbeschreibung:" & vbNewLine &
                                            ex.Message & vbNewLine & vbNewLine &
                                            "Command: " & vbNewLine & DBScript(i)

                            'Fehler protokollieren
                            If Not Directory.Exists(DBScriptDirectory & "\Install_Errors") Then
                                Directory.CreateDirectory(DBScriptDirectory & "\Install_Errors")
                            End If
                            ' Drops the last three characters ("sql") and keeps the dot, giving
                            ' Err_1380_WfpNG._yyyyMMdd_HHmmss.txt. The stamp has whole seconds, so
                            ' a second failure in the same second appends to the same file.
                            Dim ErrorFile = DBScriptDirectory & "\Install_Errors\Err_" & DBScriptName.Substring(0, DBScriptName.Length - 3) & "_" & DateTime.Now.ToString("yyyyMMdd_HHmmss") & ".txt"
                            ' File.Create returns an open stream, which is disposed at once so
                            ' that the StreamWriter below can open the file.
                            If Not File.Exists(ErrorFile) Then
                                File.Create(ErrorFile).Dispose()
                            End If
                            ' True opens the file in append mode.
                            Dim oWriter As New StreamWriter(ErrorFile, True)
                            oWriter.WriteLine(RunScript)
                            oWriter.Close()
                            ' Closed here because Exit Function skips the CloseForm call at the
                            ' end.
                            DevExpress.XtraSplashScreen.SplashScreenManager.CloseForm(False)
                            ' Stops at the first failing batch. Earlier batches have already run
                            ' in the caller's transaction, which both callers in this class then
                            ' roll back.
                            Exit Function
                        End Try
                    End If
                    ' Advances for every piece, empty or not.
                    DBScriptRowNr += 1
                Next
            End If
        End If
        ' Normal exit; also reached when the file is missing or empty, where no wait form was
        ' shown.
        DevExpress.XtraSplashScreen.SplashScreenManager.CloseForm(False)
    End Function

    ''' <summary>
    ''' Runs, in name order, each *_Custom.sql file that has no error-free entry in
    ''' LOG_INSTALL_SCIPTS. Each file gets its own transaction, so earlier successes stay committed
    ''' when a later one fails. Returns False at the first failure, and True when all pending
    ''' scripts ran or none were pending.
    ''' </summary>
    Public Shared Function RunClientScript(ByVal Version As String) As Boolean
        ' Stays False unless all pending scripts succeed or none are pending.
        Dim ClientScriptRan As Boolean = False
        Dim ClientScriptErr As String
        ' Same DB_Scripts folder as RunReinstal, so update scripts and customer scripts share one
        ' location.
        Dim ClientScriptDir = System.IO.Path.Combine(Application.StartupPath, "DB_Scripts")

        ' A missing folder returns False before the log table is queried.
        If Not Directory.Exists(ClientScriptDir) Then
            C_MssgBox.Meldung("FE-GL-80", ucMssgBoxTyp.Fehler, "", "")
            Return False
        End If
        Dim ClientScriptFiles() As String = {}
        ' Matches names with a prefix and an underscore that end in _Custom.sql; the folder part
        ' is stripped next so that the names match SCRIPT_NAME in the log.
        Dim GruppenListe() As String = System.IO.Directory.GetFiles(ClientScriptDir, "????_*_Custom.sql")
        For i = 0 To GruppenListe.Length - 1
            GruppenListe(i) = GruppenListe(i).Substring(GruppenListe(i).LastIndexOfAny({"\"c, "/"c}) + 1)
        Next
        ' Name order decides run order, so the prefix sets the sequence.
        Array.Sort(GruppenListe)

        ' Queries the log once for each file found.
        For j = 0 To GruppenListe.Length - 1
            ' A file counts as done only with a log row whose FEHLER is 0 or NULL, so a failed
            ' script is tried again on the next call. Apostrophes are doubled to keep the name a
            ' valid SQL literal. The table must already exist here.
            If CInt(C_Data.Table("SELECT COUNT(ID) AS CNT FROM LOG_INSTALL_SCIPTS WHERE ISNULL(FEHLER,0) = 0 AND SCRIPT_NAME ='" & Replace(GruppenListe(j), "'", "''") & "'").Rows(0).Item("CNT")) = 0 Then
                ' Grows the array by one element per pending file.
                ReDim Preserve ClientScriptFiles(ClientScriptFiles.Length)
                ClientScriptFiles(ClientScriptFiles.Length - 1) = GruppenListe(j)
            End If
        Next

        ' Each pending file runs in its own transaction, opened before RunScript so that all of
        ' that file's batches are rolled back together if one fails.
        If ClientScriptFiles.Length > 0 Then
            For i = 0 To ClientScriptFiles.Length - 1
                C_Data.BeginTransaction()
                ClientScriptErr = RunScript(ClientScriptFiles(i))
                If ClientScriptErr = "" Then
                    C_Data.Commit()
                    ' The log insert follows Commit or Rollback, so the entry is written outside
                    ' the script's transaction.
                    C_Data.ExecuteSQL(InsertLog_InstallScript(ClientScriptFiles(i), ClientScriptErr))
                    ClientScriptRan = True
                    Continue For
                Else
                    C_Data.Rollback()
                    ' Logged with FEHLER = 1, so this file is picked up again on the next call.
                    C_Data.ExecuteSQL(InsertLog_InstallScript(ClientScriptFiles(i), ClientScriptErr))
                    ' Tells the user which script failed, together with the program name and the
                    ' Version argument; later pending files are not attempted.
                    C_MssgBox.ucMssgBox(Application.ProductName + " v.: " & Version & vbNewLine & "Script [" & ClientScriptFiles(i) & "] kann nicht ausgeführt werden - Bitte rufen Sie die Hotline an." & vbNewLine & vbNewLine & ClientScriptErr, ucMssgBoxTyp.Fehler, "", "")
                    ClientScriptRan = False
                    Exit For
                End If
            Next
        Else
            ' No pending file counts as success.
            ClientScriptRan = True
        End If
        Return ClientScriptRan
    End Function

    ''' <summary>
    ''' Only builds the INSERT text; callers execute it. An empty name or info becomes NULL, and
    ''' FEHLER is 1 exactly when Info is not empty. Apostrophes are doubled for the SQL literals.
    ''' </summary>
    Public Shared Function InsertLog_InstallScript(ByVal SQL_File As String, ByVal Info As String) As String
        ' Example: SQL_File "1380_WfpNG.sql" and Info "" produce the values GETDATE(),
        ' '1380_WfpNG.sql', NULL, 0 and the user ID; a non-empty Info fills FEHLER_DESCRIPTION and
        ' sets FEHLER to 1. C_SharedData.ID_User is inserted as text without quotes.
        Return "INSERT INTO LOG_INSTALL_SCIPTS (DATUM,SCRIPT_NAME,FEHLER_DESCRIPTION,FEHLER,ID_USERS) " &
                " VALUES ( " &
                " GETDATE()," & IIf(SQL_File = "", "NULL", "'" & Replace(SQL_File, "'", "''") & "'") & "," & IIf(Info = "", "NULL", "'" & Replace(Info, "'", "''") & "'") & "," & IIf(Info = "", 0, 1) & "," & C_SharedData.ID_User & ")"
    End Function
End Class
