<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class R_MapGrid
    Inherits DevExpress.XtraReports.UI.XtraReport

    'XtraReport overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Report Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Report Designer
    'It can be modified using the Report Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.Detail = New DevExpress.XtraReports.UI.DetailBand()
        Me.TopMargin = New DevExpress.XtraReports.UI.TopMarginBand()
        Me.BottomMargin = New DevExpress.XtraReports.UI.BottomMarginBand()
        Me.xrpbImageAll = New DevExpress.XtraReports.UI.XRPictureBox()
        Me.PageHeader = New DevExpress.XtraReports.UI.PageHeaderBand()
        Me.ReportHeader = New DevExpress.XtraReports.UI.ReportHeaderBand()
        Me.xrlReportCaption = New DevExpress.XtraReports.UI.XRLabel()
        Me.xrlMapAllCaption = New DevExpress.XtraReports.UI.XRLabel()
        Me.XrPageInfo1 = New DevExpress.XtraReports.UI.XRPageInfo()
        Me.xrlDatumCaption = New DevExpress.XtraReports.UI.XRLabel()
        CType(Me, System.ComponentModel.ISupportInitialize).BeginInit()
        '
        'Detail
        '
        Me.Detail.Dpi = 100.0!
        Me.Detail.HeightF = 25.0!
        Me.Detail.Name = "Detail"
        Me.Detail.Padding = New DevExpress.XtraPrinting.PaddingInfo(0, 0, 0, 0, 100.0!)
        Me.Detail.TextAlignment = DevExpress.XtraPrinting.TextAlignment.TopLeft
        '
        'TopMargin
        '
        Me.TopMargin.Dpi = 100.0!
        Me.TopMargin.HeightF = 100.0!
        Me.TopMargin.Name = "TopMargin"
        Me.TopMargin.Padding = New DevExpress.XtraPrinting.PaddingInfo(0, 0, 0, 0, 100.0!)
        Me.TopMargin.TextAlignment = DevExpress.XtraPrinting.TextAlignment.TopLeft
        '
        'BottomMargin
        '
        Me.BottomMargin.Controls.AddRange(New DevExpress.XtraReports.UI.XRControl() {Me.XrPageInfo1, Me.xrlDatumCaption})
        Me.BottomMargin.Dpi = 100.0!
        Me.BottomMargin.HeightF = 100.0!
        Me.BottomMargin.Name = "BottomMargin"
        Me.BottomMargin.Padding = New DevExpress.XtraPrinting.PaddingInfo(0, 0, 0, 0, 100.0!)
        Me.BottomMargin.TextAlignment = DevExpress.XtraPrinting.TextAlignment.TopLeft
        '
        'xrpbImageAll
        '
        Me.xrpbImageAll.Dpi = 100.0!
        Me.xrpbImageAll.ImageAlignment = DevExpress.XtraPrinting.ImageAlignment.TopCenter
        Me.xrpbImageAll.LocationFloat = New DevExpress.Utils.PointFloat(10.00007!, 84.375!)
        Me.xrpbImageAll.Name = "xrpbImageAll"
        Me.xrpbImageAll.SizeF = New System.Drawing.SizeF(707.0!, 307.7084!)
        Me.xrpbImageAll.Sizing = DevExpress.XtraPrinting.ImageSizeMode.Squeeze
        '
        'PageHeader
        '
        Me.PageHeader.Dpi = 100.0!
        Me.PageHeader.HeightF = 25.0!
        Me.PageHeader.Name = "PageHeader"
        '
        'ReportHeader
        '
        Me.ReportHeader.Controls.AddRange(New DevExpress.XtraReports.UI.XRControl() {Me.xrlMapAllCaption, Me.xrlReportCaption, Me.xrpbImageAll})
        Me.ReportHeader.Dpi = 100.0!
        Me.ReportHeader.HeightF = 402.0833!
        Me.ReportHeader.Name = "ReportHeader"
        '
        'xrlReportCaption
        '
        Me.xrlReportCaption.Dpi = 100.0!
        Me.xrlReportCaption.Font = New DevExpress.Drawing.DXFont("Times New Roman", 16.0!, DevExpress.Drawing.DXFontStyle.Bold)
        Me.xrlReportCaption.LocationFloat = New DevExpress.Utils.PointFloat(10.00007!, 10.00001!)
        Me.xrlReportCaption.Name = "xrlReportCaption"
        Me.xrlReportCaption.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.xrlReportCaption.SizeF = New System.Drawing.SizeF(706.9999!, 23.0!)
        Me.xrlReportCaption.StylePriority.UseFont = False
        Me.xrlReportCaption.StylePriority.UseTextAlignment = False
        Me.xrlReportCaption.Text = "Polterübersicht"
        Me.xrlReportCaption.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleCenter
        '
        'xrlMapAllCaption
        '
        Me.xrlMapAllCaption.Borders = DevExpress.XtraPrinting.BorderSide.None
        Me.xrlMapAllCaption.Dpi = 100.0!
        Me.xrlMapAllCaption.Font = New DevExpress.Drawing.DXFont("Times New Roman", 12.0!, DevExpress.Drawing.DXFontStyle.Bold)
        Me.xrlMapAllCaption.LocationFloat = New DevExpress.Utils.PointFloat(10.00007!, 44.79167!)
        Me.xrlMapAllCaption.Name = "xrlMapAllCaption"
        Me.xrlMapAllCaption.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.xrlMapAllCaption.SizeF = New System.Drawing.SizeF(156.25!, 23.0!)
        Me.xrlMapAllCaption.StylePriority.UseBorders = False
        Me.xrlMapAllCaption.StylePriority.UseFont = False
        Me.xrlMapAllCaption.Text = "Gesamtübersicht:"
        '
        'XrPageInfo1
        '
        Me.XrPageInfo1.Dpi = 100.0!
        Me.XrPageInfo1.Format = "{0:dd.MM.yyyy}"
        Me.XrPageInfo1.LocationFloat = New DevExpress.Utils.PointFloat(92.29164!, 23.91669!)
        Me.XrPageInfo1.Name = "XrPageInfo1"
        Me.XrPageInfo1.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.XrPageInfo1.PageInfo = DevExpress.XtraPrinting.PageInfo.DateTime
        Me.XrPageInfo1.SizeF = New System.Drawing.SizeF(100.0!, 23.0!)
        '
        'xrlDatumCaption
        '
        Me.xrlDatumCaption.Dpi = 100.0!
        Me.xrlDatumCaption.LocationFloat = New DevExpress.Utils.PointFloat(10.00001!, 23.91669!)
        Me.xrlDatumCaption.Name = "xrlDatumCaption"
        Me.xrlDatumCaption.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.xrlDatumCaption.SizeF = New System.Drawing.SizeF(82.29166!, 23.0!)
        Me.xrlDatumCaption.Text = "Druckdatum:"
        '
        'R_MapGrid
        '
        Me.Bands.AddRange(New DevExpress.XtraReports.UI.Band() {Me.Detail, Me.TopMargin, Me.BottomMargin, Me.PageHeader, Me.ReportHeader})
        Me.Margins = New DevExpress.Drawing.DXMargins(50.0!, 50.0!, 100.0!, 100.0!)
        Me.PageHeight = 1169
        Me.PageWidth = 827
        Me.PaperKind = DevExpress.Drawing.Printing.DXPaperKind.A4
        Me.ScriptLanguage = DevExpress.XtraReports.ScriptLanguage.VisualBasic
        Me.Version = "16.1"
        CType(Me, System.ComponentModel.ISupportInitialize).EndInit()

    End Sub

    Friend WithEvents Detail As DevExpress.XtraReports.UI.DetailBand
    Friend WithEvents TopMargin As DevExpress.XtraReports.UI.TopMarginBand
    Friend WithEvents BottomMargin As DevExpress.XtraReports.UI.BottomMarginBand
    Friend WithEvents xrpbImageAll As DevExpress.XtraReports.UI.XRPictureBox
    Friend WithEvents PageHeader As DevExpress.XtraReports.UI.PageHeaderBand
    Friend WithEvents ReportHeader As DevExpress.XtraReports.UI.ReportHeaderBand
    Friend WithEvents xrlReportCaption As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents xrlMapAllCaption As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents XrPageInfo1 As DevExpress.XtraReports.UI.XRPageInfo
    Friend WithEvents xrlDatumCaption As DevExpress.XtraReports.UI.XRLabel
End Class
