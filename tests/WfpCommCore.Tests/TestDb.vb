Imports System.IO
Imports System.Text.RegularExpressions
Imports System.Windows.Forms
Imports WfpCommCore
Imports WfpDALCore

<Assembly: Xunit.CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' A fresh SQLite stand-in database per test (a temp folder named in a temp ini file) holding
''' Schema.sql; and the user's answers to message boxes.
''' </summary>
Friend Module TestDb
    Public Sub Reset()
        C_Data.CloseConnection()
        Dim root = Path.Combine(Path.GetTempPath, "WfpCommCore.Tests")
        If Directory.Exists(root) Then Directory.Delete(root, True)
        Dim dir = Path.Combine(root, Guid.NewGuid.ToString("N"))
        Directory.CreateDirectory(dir)
        C_SharedData.IniFilePath = Path.Combine(dir, "Test_ini.xml")
        C_ConnStr.ConnectionIndex = 0
        C_ConnStr.ConnStr_Save("Data Source=" & dir & ";Initial Catalog=WfpTest")
        RunBatches(File.ReadAllText(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Schema.sql")))
    End Sub

    Public Sub RunBatches(ByVal sql As String)
        For Each b In Regex.Split(sql, "^GO\r?$", RegexOptions.Multiline)
            If b.Trim <> "" Then C_Data.ExecuteSQL(b)
        Next
    End Sub

    Public Function Scalar(ByVal sql As String) As Object
        Return C_Data.Table(sql).Rows(0).Item(0)
    End Function

    ''' <summary>
    ''' Runs act and answers each message box it shows as a user would: a click on Yes (or on the
    ''' button given), else on OK. Gives the texts of the boxes.
    ''' </summary>
    Public Function Answer(ByVal act As Action, Optional ByVal YesNo As String = "btnYes") As List(Of String)
        Dim texts As New List(Of String)
        Dim t As New Timer With {.Interval = 100}
        AddHandler t.Tick, Sub()
                               For Each f In Application.OpenForms.OfType(Of WfpControlLibCore.ucMssgBox).ToList
                                   texts.Add(f.Controls.Find("lblText", True)(0).Text)
                                   Dim b = f.Controls.Find(YesNo, True)
                                   CType(If(b.Length > 0, b(0), f.Controls.Find("btnOK", True)(0)), Button).PerformClick()
                               Next
                           End Sub
        t.Start()
        Try
            act()
        Finally
            t.Dispose()
        End Try
        Return texts
    End Function
End Module
