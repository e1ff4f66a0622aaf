' Stands in for DevExpress.XtraWaitForm (DevExpress WinForms suite, not served): the WaitForm base
' class, a small form showing a caption and a description.
Imports System.Drawing
Imports System.Windows.Forms

Namespace DevExpress.XtraWaitForm
    Public Class WaitForm
        Inherits Form
        Protected ReadOnly lblCaption As New Label With {.Name = "lblCaption", .Dock = DockStyle.Top, .Height = 22, .Font = New Font(SystemFonts.DefaultFont, FontStyle.Bold), .TextAlign = ContentAlignment.BottomLeft}
        Protected ReadOnly lblDescription As New Label With {.Name = "lblDescription", .Dock = DockStyle.Top, .Height = 20, .TextAlign = ContentAlignment.TopLeft}

        Public Sub New()
            FormBorderStyle = FormBorderStyle.FixedSingle
            ControlBox = False
            ShowInTaskbar = False
            TopMost = True
            StartPosition = FormStartPosition.CenterScreen
            ClientSize = New Size(280, 70)
            Padding = New Padding(12, 4, 12, 4)
            Controls.Add(lblDescription)
            Controls.Add(lblCaption)
        End Sub

        ''' <summary>Shown without taking the focus from the window the user types in.</summary>
        Protected Overrides ReadOnly Property ShowWithoutActivation As Boolean
            Get
                Return True
            End Get
        End Property

        Public Overridable Sub SetCaption(ByVal caption As String)
            lblCaption.Text = caption
        End Sub

        Public Overridable Sub SetDescription(ByVal description As String)
            lblDescription.Text = description
        End Sub
    End Class
End Namespace
