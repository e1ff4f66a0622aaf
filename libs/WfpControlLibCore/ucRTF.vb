Imports System.Windows.Forms

''' <summary>
''' A caption above a multi-line rich text box; Value is the box's plain text.
''' </summary>
Public Class ucRTF
    Inherits ucCaptionBox(Of RichTextBox)

    Public Sub New()
        MyBase.New(New Label With {.Dock = DockStyle.Top, .Height = 16},
                   New RichTextBox With {.Dock = DockStyle.Fill, .MaxLength = Integer.MaxValue}, Integer.MaxValue)
    End Sub

End Class
