' Stands in for DevExpress.XtraSplashScreen (DevExpress WinForms suite, not served): the
' SplashScreenManager shows one wait form at a time on a thread of its own, so it keeps painting
' while the calling thread works, and hands caption and description over to that thread.
Imports System.Threading
Imports System.Windows.Forms

Namespace DevExpress.XtraSplashScreen
    Public Class SplashScreenManager
        Private Shared _default As SplashScreenManager
        Private _form As DevExpress.XtraWaitForm.WaitForm
        Private _thread As Thread
        Private _focused As Control

        ''' <summary>The manager of the wait form shown now; Nothing when none is shown.</summary>
        Public Shared ReadOnly Property [Default] As SplashScreenManager
            Get
                Return _default
            End Get
        End Property

        Public Shared Sub ShowForm(ByVal type As Type)
            ShowForm(Nothing, type, True, True, True)
        End Sub

        ''' <summary>Shows the wait form of the type, centred on the parent form when that is visible, else on the screen.</summary>
        Public Shared Sub ShowForm(ByVal parentForm As Form, ByVal type As Type, ByVal useFadeIn As Boolean, ByVal useFadeOut As Boolean, ByVal throwExceptionIfAlreadyOpened As Boolean)
            If _default IsNot Nothing Then
                If throwExceptionIfAlreadyOpened Then Throw New InvalidOperationException("Splash Form has already been displayed")
                Return
            End If
            Dim parent As Drawing.Rectangle = If(parentForm IsNot Nothing AndAlso parentForm.Visible, parentForm.Bounds, Screen.PrimaryScreen.WorkingArea)
            Dim m As New SplashScreenManager With {._focused = Application.OpenForms.Cast(Of Form).FirstOrDefault(Function(f) f.ContainsFocus)}
            While TypeOf m._focused Is ContainerControl AndAlso CType(m._focused, ContainerControl).ActiveControl IsNot Nothing
                m._focused = CType(m._focused, ContainerControl).ActiveControl
            End While
            Using shown As New ManualResetEvent(False)
                m._thread = New Thread(Sub()
                                           Dim f = CType(Activator.CreateInstance(type), DevExpress.XtraWaitForm.WaitForm)
                                           f.StartPosition = FormStartPosition.Manual
                                           f.Location = New Drawing.Point(parent.Left + (parent.Width - f.Width) \ 2, parent.Top + (parent.Height - f.Height) \ 2)
                                           AddHandler f.Shown, Sub() shown.Set()
                                           m._form = f
                                           Application.Run(f)
                                       End Sub) With {.IsBackground = True}
                m._thread.SetApartmentState(ApartmentState.STA)
                m._thread.Start()
                shown.WaitOne()
            End Using
            _default = m
        End Sub

        Public Shared Sub CloseForm(ByVal throwExceptionIfAlreadyClosed As Boolean)
            If _default Is Nothing Then
                If throwExceptionIfAlreadyClosed Then Throw New InvalidOperationException("Splash Form is not displayed")
                Return
            End If
            Dim m = _default
            _default = Nothing
            m._form.Invoke(New MethodInvoker(AddressOf m._form.Close))
            m._thread.Join()
            ' the control the user typed in gets the focus back (a wait form takes none; here its window took it)
            If m._focused IsNot Nothing AndAlso m._focused.IsHandleCreated Then m._focused.BeginInvoke(New MethodInvoker(Sub() m._focused.Focus()))
        End Sub

        Public Sub SetWaitFormCaption(ByVal caption As String)
            _form.Invoke(New MethodInvoker(Sub() _form.SetCaption(caption)))
        End Sub

        Public Sub SetWaitFormDescription(ByVal description As String)
            _form.Invoke(New MethodInvoker(Sub() _form.SetDescription(description)))
        End Sub
    End Class
End Namespace
