' Stands in for the DevExpress print preview (not served): a document viewer that shows the pages of a report
' one under the other and prints them, the preview form, and ReportPrintTool that opens it.
Imports System.Drawing
Imports System.Drawing.Printing
Imports System.Windows.Forms
Imports DevExpress.XtraReports.UI

Namespace DevExpress.XtraPrinting.Preview

    ''' <summary>Shows the pages of DocumentSource (an XtraReport; its document is created when it has none).</summary>
    Public Class DocumentViewer
        Inherits UserControl
        Private ReadOnly pagesPanel As New FlowLayoutPanel With {.Dock = DockStyle.Fill, .AutoScroll = True, .FlowDirection = FlowDirection.TopDown, .WrapContents = False, .BackColor = Color.DimGray}
        Private ReadOnly tools As New ToolStrip With {.Dock = DockStyle.Top, .GripStyle = ToolStripGripStyle.Hidden}
        Private ReadOnly info As New ToolStripLabel
        Private _source As Object

        Public Sub New()
            tools.Items.Add(New ToolStripButton("Drucken...", Nothing, AddressOf PrintPages))
            tools.Items.Add(info)
            Controls.Add(pagesPanel) : Controls.Add(tools)
        End Sub

        Public Property DocumentSource As Object
            Get
                Return _source
            End Get
            Set(value As Object)
                _source = value
                ShowPages()
            End Set
        End Property

        Private ReadOnly Property Pages As List(Of Bitmap)
            Get
                Return If(TryCast(_source, XtraReport)?.Pages, New List(Of Bitmap))
            End Get
        End Property

        Private Sub ShowPages()
            pagesPanel.Controls.Clear()
            Dim rep = TryCast(_source, XtraReport)
            If rep IsNot Nothing AndAlso rep.Pages.Count = 0 Then rep.CreateDocument()
            For Each p In Pages
                pagesPanel.Controls.Add(New PictureBox With {.Image = p, .SizeMode = PictureBoxSizeMode.AutoSize, .Margin = New Padding(12), .BorderStyle = BorderStyle.FixedSingle})
            Next
            info.Text = "Seiten: " & Pages.Count
        End Sub

        Private Sub PrintPages(sender As Object, e As EventArgs)
            Dim i = 0
            Using doc As New PrintDocument, dlg As New PrintDialog With {.Document = doc, .UseEXDialog = True}
                AddHandler doc.PrintPage, Sub(s, pe)
                                              pe.Graphics.DrawImage(Pages(i), pe.PageBounds)
                                              i += 1
                                              pe.HasMorePages = i < Pages.Count
                                          End Sub
                If Pages.Count > 0 AndAlso dlg.ShowDialog(Me) = DialogResult.OK Then doc.Print()
            End Using
        End Sub
    End Class

    ''' <summary>The preview window: a document viewer, with a ribbon object whose options are kept.</summary>
    Public Class PrintPreviewRibbonFormEx
        Inherits Form
        ''' <summary>
        ''' The ribbon is created but never added to the form, so no ribbon or toolbar appears,
        ''' unlike the DevExpress ribbon preview form. Only the viewer's own print button is
        ''' offered.
        ''' </summary>
        Public ReadOnly Property RibbonControl As New DevExpress.XtraBars.Ribbon.RibbonControl
        Public ReadOnly Property Viewer As New DocumentViewer With {.Dock = DockStyle.Fill}
        Public Sub New()
            Text = "Druckvorschau"
            Size = New Size(920, 900)
            StartPosition = FormStartPosition.CenterParent
            Controls.Add(Viewer)
        End Sub
    End Class

End Namespace

Namespace DevExpress.XtraReports.UI

    ''' <summary>Shows a report in the preview window.</summary>
    Public Class ReportPrintTool
        Implements IDisposable
        Private ReadOnly report As XtraReport
        Private form As DevExpress.XtraPrinting.Preview.PrintPreviewRibbonFormEx

        ''' <summary>
        ''' createDocument is ignored in this stub, and the document is built in
        ''' ShowRibbonPreviewDialog; DevExpress creates the document at construction when the
        ''' argument is True.
        ''' </summary>
        Public Sub New(report As XtraReport, Optional createDocument As Boolean = True)
            Me.report = report
        End Sub

        Public ReadOnly Property PreviewRibbonForm As DevExpress.XtraPrinting.Preview.PrintPreviewRibbonFormEx
            Get
                If form Is Nothing Then form = New DevExpress.XtraPrinting.Preview.PrintPreviewRibbonFormEx
                Return form
            End Get
        End Property

        Public Sub ShowRibbonPreviewDialog()
            report.CreateDocument()
            PreviewRibbonForm.Text = If(report.DisplayName <> "", report.DisplayName, "Druckvorschau")
            PreviewRibbonForm.Viewer.DocumentSource = report
            PreviewRibbonForm.ShowDialog()
        End Sub

        ''' <summary>
        ''' This opens the same ribbon form as ShowRibbonPreviewDialog, whereas DevExpress shows its
        ''' separate bar-style preview form here.
        ''' </summary>
        Public Sub ShowPreviewDialog()
            ShowRibbonPreviewDialog()
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            form?.Dispose()
        End Sub
    End Class

End Namespace
