' Builds and shows a modal message form. The private constructor places the icon, the wrapped
' text, the buttons and an optional hidden details box, then sizes the window around them. The
' buttons' DialogResult values are MsgBoxResult values cast across. The shared ucMssgBox creates
' the form, shows it and disposes it, casting the dialog result back to MsgBoxResult.
Imports System.Drawing
Imports System.IO
Imports System.Windows.Forms

''' <summary>
''' The message box of the suite: text, caption, an icon by type (or the image file ImgPath names),
''' buttons by type and language, zoom in percent and an optional details text under a Details button.
''' </summary>
Public Class ucMssgBox
    Inherits Form

    Public Enum ucMssgBoxTyp
        Information
        Exclamation
        CriticalError
        Question
    End Enum

    Private ReadOnly txtDetails As New TextBox With {.Name = "txtDetails", .Multiline = True, .ReadOnly = True, .ScrollBars = ScrollBars.Both, .Visible = False}
    Private ReadOnly pnlButtons As New FlowLayoutPanel With {.FlowDirection = FlowDirection.RightToLeft, .WrapContents = False}

    Private Sub New(ByVal Text As String, ByVal Caption As String, ByVal Typ As ucMssgBoxTyp, ByVal Language As String, ByVal ImgPath As String, ByVal Zoom As Integer, ByVal Details As String)
        ' An empty language or any language starting with "de" gets German Yes/No captions.
        Dim de = Language = "" OrElse Language.StartsWith("de", StringComparison.OrdinalIgnoreCase)
        Me.Text = If(Caption <> "", Caption, Application.ProductName)
        ' A zoom of 0 or below counts as 100; for example, a zoom of 150 on a 9 pt font gives 13.5
        ' pt.
        Font = New Font(SystemFonts.MessageBoxFont.FontFamily, SystemFonts.MessageBoxFont.Size * If(Zoom > 0, Zoom, 100) / 100)
        FormBorderStyle = FormBorderStyle.FixedDialog
        MinimizeBox = False : MaximizeBox = False : ShowInTaskbar = False
        StartPosition = FormStartPosition.CenterScreen

        Dim pic As New PictureBox With {.Name = "picTyp", .SizeMode = PictureBoxSizeMode.Zoom, .Bounds = New Rectangle(12, 12, 40, 40)}
        If ImgPath <> "" AndAlso File.Exists(ImgPath) Then
            pic.Image = Image.FromFile(ImgPath)
        Else
            ' Choose is 1-based, so the enum value is shifted by one: Information (0) picks the
            ' first icon and Question (3) the fourth.
            pic.Image = Choose(Typ + 1, SystemIcons.Information, SystemIcons.Warning, SystemIcons.Error, SystemIcons.Question).ToBitmap
        End If
        Dim lbl As New Label With {.Name = "lblText", .Text = Text, .Location = New Point(64, 14)}

        ' With the RightToLeft flow, the first button added sits rightmost, so Yes appears left of
        ' No; a question sets no AcceptButton.
        If Typ = ucMssgBoxTyp.Question Then
            AddButton("btnNo", If(de, "Nein", "No"), MsgBoxResult.No)
            AddButton("btnYes", If(de, "Ja", "Yes"), MsgBoxResult.Yes)
        Else
            AcceptButton = AddButton("btnOK", "OK", MsgBoxResult.Ok)
        End If
        If Details <> "" Then
            txtDetails.Text = Details
            Dim bDetails = AddButton("btnDetails", "Details", MsgBoxResult.Ok)
            ' Resetting to None keeps a Details click from closing the dialog.
            bDetails.DialogResult = DialogResult.None
            AddHandler bDetails.Click, Sub()
                                           txtDetails.Visible = Not txtDetails.Visible
                                           ' The height grows to the details box or shrinks back
                                           ' to the buttons.
                                           ClientSize = New Size(ClientSize.Width, If(txtDetails.Visible, txtDetails.Bottom, pnlButtons.Bottom) + 12)
                                       End Sub
        End If
        Controls.AddRange({pic, lbl, pnlButtons, txtDetails})
        ' The text wraps at a width that scales with the font, for example 560 px at 9 pt and 840
        ' px at 13.5 pt.
        lbl.Size = lbl.GetPreferredSize(New Size(CInt(560 * Font.Size / 9), 0))
        pnlButtons.Size = pnlButtons.PreferredSize
        Dim w = Math.Max(lbl.Right, pnlButtons.Width) + 12
        ' The buttons go under the taller of text and icon, right-aligned to the wider element.
        pnlButtons.Location = New Point(w - pnlButtons.Width, Math.Max(lbl.Bottom, pic.Bottom) + 12)
        txtDetails.Bounds = New Rectangle(12, pnlButtons.Bottom + 8, w - 12, CInt(200 * Font.Size / 9))
        ' The starting height leaves out the details box until it is toggled.
        ClientSize = New Size(w + 12, pnlButtons.Bottom + 12)
    End Sub

    Private Function AddButton(ByVal Name As String, ByVal Caption As String, ByVal Result As MsgBoxResult) As Button
        Dim b As New Button With {.Name = Name, .Text = Caption, .AutoSize = True, .MinimumSize = New Size(80, 0), .DialogResult = CType(Result, DialogResult)}
        pnlButtons.Controls.Add(b)
        Return b
    End Function

    ''' <summary>
    ''' Shows the message modally and gives back the button pressed; closing the window gives Cancel.
    ''' </summary>
    Public Shared Function ucMssgBox(ByVal Text As String, ByVal Caption As String, ByVal Typ As ucMssgBoxTyp, ByVal Language As String, ByVal ImgPath As String, ByVal Zoom As Integer, ByVal Details As String) As MsgBoxResult
        Using f As New ucMssgBox(Text, Caption, Typ, Language, ImgPath, Zoom, Details)
            Return CType(f.ShowDialog(), MsgBoxResult)
        End Using
    End Function
End Class
