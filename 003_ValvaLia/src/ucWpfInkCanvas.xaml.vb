Imports System.Windows.Controls

Public Class ucWpfInkCanvas
    ''' <summary>
    ''' Returns the inkSignCanvas control itself, so callers change its ink directly.
    ''' </summary>
    Public ReadOnly Property CanvasInk As InkCanvas
        Get
            Return inkSignCanvas
        End Get
    End Property
End Class
