Imports System.Windows.Forms

''' <summary>
''' Shows the wait cursor over a control until Close; Close gives the control its cursor back.
''' </summary>
Public Class WaitCursor
    Private Shared _control As Control
    Private Shared _cursor As Cursor

    Public Shared Sub Show(ByVal ctrl As Control)
        Close()
        _control = ctrl
        _cursor = ctrl.Cursor
        ctrl.Cursor = Cursors.WaitCursor
        Cursor.Current = Cursors.WaitCursor
    End Sub

    Public Shared Sub Close()
        If _control IsNot Nothing AndAlso Not _control.IsDisposed Then _control.Cursor = _cursor
        _control = Nothing
        Cursor.Current = Cursors.Default
    End Sub
End Class
