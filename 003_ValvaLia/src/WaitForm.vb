Imports System.Windows.Forms

''' <summary>
''' The wait form the SplashScreenManager shows: caption, description and a running bar.
''' </summary>
Public Class WaitForm
    Inherits DevExpress.XtraWaitForm.WaitForm

    Private ReadOnly pbWait As New ProgressBar With {.Dock = DockStyle.Bottom, .Height = 12, .Style = ProgressBarStyle.Marquee}

    Public Sub New()
        Controls.Add(pbWait)
        SetCaption("Bitte warten")
        SetDescription("Laden ...")
    End Sub
End Class
