Imports System.Drawing
Imports System.Windows.Forms

''' <summary>
''' A caption and a one-line text box: the dialogs set the caption, the maximum length (0 = no
''' limit), whether a value is required, whether the box runs to the right edge, and a password
''' character.
''' </summary>
Public Class ucText
    Inherits ucCaptionBox(Of TextBox)

    Private _sizeLong As Boolean
    Private _required As Boolean

    Public Sub New()
        MyBase.New(New Label With {.AutoSize = False, .TextAlign = ContentAlignment.MiddleLeft, .Dock = DockStyle.Left, .Width = 100},
                   New TextBox With {.Width = 120}, 32767)
        Height = 20
    End Sub

    ''' <summary>A required field shows its caption in bold; C_Layout.RequiredCheckDX tests it.</summary>
    Public Property ValueRequired As Boolean
        Get
            Return _required
        End Get
        Set(value As Boolean)
            _required = value
            lblCaption.Font = New Font(lblCaption.Font, If(value, FontStyle.Bold, FontStyle.Regular))
        End Set
    End Property

    Public Property ValueSizeLong As Boolean
        Get
            Return _sizeLong
        End Get
        Set(value As Boolean)
            _sizeLong = value
            PlaceBox()
        End Set
    End Property

    Public Property valuePasswordChar As Char
        Get
            Return txtValue.PasswordChar
        End Get
        Set(value As Char)
            txtValue.PasswordChar = value
        End Set
    End Property

    Protected Overrides Sub OnResize(e As EventArgs)
        MyBase.OnResize(e)
        PlaceBox()
    End Sub

    Protected Overrides Sub OnGotFocus(e As EventArgs)
        MyBase.OnGotFocus(e)
        txtValue.Focus()
    End Sub

    Private Sub PlaceBox()
        txtValue.Location = New Point(lblCaption.Width, 0)
        If _sizeLong Then txtValue.Width = Math.Max(20, Width - lblCaption.Width)
    End Sub

End Class
