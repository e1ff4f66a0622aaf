' Shows a modal about dialog with the program version, the database host and catalog taken from
' the shared connection string, and the settings-file and SQL folder paths, then fades itself in.
' Run does all setup, blocks in ShowDialog while a timer raises opacity, then disposes the form;
' Escape or mouse presses close it.
Imports System.Windows.Forms
Imports WfpControlLibCore

Public Class F_About
    Public Function Run(strSQLDirPath As String)
        lcVersion.Text = "Version: " & System.Reflection.Assembly.GetExecutingAssembly().GetName().Version.ToString()

        Dim strDatasource As String = WfpDALCore.C_ConnStr.ConnStr()
        If Not strDatasource = "" Then
            ' Each "key=value" part is matched by a case-sensitive substring, and the text between
            ' the first and second "=" is kept, so "Initial Catalog=Db" gives "Db".
            Dim selDatasource As String() = strDatasource.Split(";")
            Dim pos As Integer
            For pos = 0 To selDatasource.Count - 1
                If selDatasource(pos).Contains("Data Source") Then
                    txtDatasource.Text = selDatasource(pos).Split("=")(1)
                ElseIf selDatasource(pos).Contains("Initial Catalog") Then
                    txtInstance.Text = selDatasource(pos).Split("=")(1)
                End If
            Next
        Else
            ' With no connection string the host and catalog rows are hidden.
            txtDatasource.Visible = False
            lcDBHost.Visible = False
            lcDBInstance.Visible = False
            txtInstance.Visible = False
        End If
        txtIniXmlPath.Text = WfpCommCore.C_SharedData.IniFilePath
        txtSqlDirPath.Text = strSQLDirPath

        ' Adding 0.07 every 20 ms from zero passes 0.99 on the 15th tick, about 300 ms.
        Me.Opacity = 0.0
        Dim tmr As New Timer()
        ' Tag carries the form to the shared handler; clearing it makes the following tick stop
        ' the timer.
        tmr.Tag = Me
        tmr.Interval = 20
        AddHandler tmr.Tick, AddressOf tmr_Tick
        tmr.Start()
        Me.ShowDialog()
        ' Reached only after the dialog closes, since ShowDialog blocks.
        tmr.Dispose()

        Run = True
        Me.Dispose()
    End Function

    Private Shared Sub tmr_Tick(ByVal sender As Object, ByVal e As EventArgs)
        Dim tmr As Timer = TryCast(sender, Timer)
        Dim f As Form = TryCast(tmr.Tag, Form)
        If Object.Equals(f, Nothing) Then
            tmr.[Stop]()
            Return
        End If
        Try
            f.Opacity += 0.07

            If f.Opacity >= 0.99 Then
                tmr.Tag = Nothing
            End If
        Catch
        End Try
    End Sub

    Protected Overrides Sub OnKeyDown(e As KeyEventArgs)
        If e.KeyData = Keys.Escape Then
            e.Handled = True
            Me.Close()
        End If
        MyBase.OnKeyDown(e)
    End Sub

    Protected Overrides Sub OnMouseDown(e As MouseEventArgs)
        Me.Close()
    End Sub

    Private Sub PictureEdit1_MouseClick(sender As Object, e As MouseEventArgs) Handles PictureEdit1.MouseClick
        Me.Close()
    End Sub

    Private Sub PictureEdit1_MouseDown(sender As Object, e As MouseEventArgs) Handles PictureEdit1.MouseDown
        Me.Close()
    End Sub

    Private Sub PictureEdit2_EditValueChanged(sender As Object, e As EventArgs)

    End Sub

    Private Sub tcAbout_Click(sender As Object, e As EventArgs)
        Me.Close()
    End Sub

    Private Sub PictureEdit1_EditValueChanged(sender As Object, e As EventArgs) Handles PictureEdit1.EditValueChanged

    End Sub

    Private Sub txt_Enter(sender As Object, e As EventArgs) Handles txtDatasource.Enter, txtInstance.Enter, txtIniXmlPath.Enter, txtSqlDirPath.Enter
        ' Entering any path or database box sends focus to lcWFP instead.
        lcWFP.Focus()
    End Sub
End Class
