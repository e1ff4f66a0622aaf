' Shows a modal login prompt prefilled with a user name and a masked password, and returns True
' with both edited values written back only after OK passes RequiredCheckDX on gcService. Any
' other close leaves bolRun False and the caller's variables unchanged.
Imports WfpCommCore.C_Layout

Public Class F_LoginService

    Private bolRun As Boolean

    Public Overloads Function Run(ByRef Name As String, ByRef Pass As String) As Boolean

        uctUserName.Value = Name
        txtPassword.Value = Pass

        bolRun = False
        txtPassword.valuePasswordChar = "*"
        MyBase.ShowDialog()

        Dim rtnVal As Boolean = (bolRun = True)

        If rtnVal = True Then
            Name = uctUserName.Value
            Pass = txtPassword.Value
        End If
        Return rtnVal

    End Function

    Private Sub bOK_Click(sender As Object, e As EventArgs) Handles bOK.Click
        If RequiredCheckDX("", Me.gcService) = True Then
            bolRun = True
            Me.Close()
        End If
    End Sub

    Private Sub F_LoginService_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        ' Moves focus to the first empty field, user name before password; if both are filled, the
        ' default focus is kept.
        If Me.uctUserName.Value = "" Then
            Me.uctUserName.Focus()
        ElseIf Me.txtPassword.Value = "" Then
            Me.txtPassword.Focus()
        End If
    End Sub

End Class
