Imports System.Windows.Forms

''' <summary>
''' A caption above a multi-line rich text box; Value is the box's plain text.
''' </summary>
Public Class ucRTF
    Inherits UserControl

    Protected lblCaption As New Label With {.Dock = DockStyle.Top, .Height = 16}
    Protected rtbValue As New RichTextBox With {.Dock = DockStyle.Fill, .MaxLength = Integer.MaxValue}

    Public Sub New()
        Controls.Add(rtbValue)
        Controls.Add(lblCaption)
    End Sub

    Public Property ValueCaption As String
        Get
            Return lblCaption.Text
        End Get
        Set(value As String)
            lblCaption.Text = value
        End Set
    End Property

    Public Property Value As String
        Get
            Return rtbValue.Text
        End Get
        Set(value As String)
            rtbValue.Text = value
        End Set
    End Property

    ''' <summary>0 = no limit.</summary>
    Public Property ValueMaxLenght As Integer
        Get
            Return If(rtbValue.MaxLength = Integer.MaxValue, 0, rtbValue.MaxLength)
        End Get
        Set(value As Integer)
            rtbValue.MaxLength = If(value <= 0, Integer.MaxValue, value)
        End Set
    End Property

End Class
