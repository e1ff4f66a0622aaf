Imports System.Windows.Forms

''' <summary>
''' A caption and a text box, the common part of ucText and ucRTF: ValueCaption is the caption,
''' Value the box's text, ValueMaxLenght the box's maximum length (0 = no limit).
''' </summary>
Public MustInherit Class ucCaptionBox(Of TBox As TextBoxBase)
    Inherits UserControl

    Protected ReadOnly lblCaption As Label
    Protected ReadOnly txtValue As TBox
    Private ReadOnly noLimit As Integer

    ''' <param name="noLimit">The box's MaxLength that means no limit.</param>
    Protected Sub New(caption As Label, box As TBox, noLimit As Integer)
        lblCaption = caption : txtValue = box : Me.noLimit = noLimit
        Controls.Add(box)
        Controls.Add(caption)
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
            Return txtValue.Text
        End Get
        Set(value As String)
            txtValue.Text = value
        End Set
    End Property

    ''' <summary>0 = no limit.</summary>
    Public Property ValueMaxLenght As Integer
        Get
            Return If(txtValue.MaxLength = noLimit, 0, txtValue.MaxLength)
        End Get
        Set(value As Integer)
            txtValue.MaxLength = If(value <= 0, noLimit, value)
        End Set
    End Property

End Class
