Imports System.Drawing
Imports System.Windows.Forms
Imports DevExpress.XtraPrinting.Preview
Imports DevExpress.XtraReports.UI

''' <summary>
''' Preview window of a report: PrintReport builds the report's pages and shows them; the caller then shows
''' the window as a dialog.
''' </summary>
Public Class F_R_Preview
    Inherits DevExpress.XtraEditors.XtraForm

    Friend WithEvents dvReport As New DocumentViewer With {.Dock = DockStyle.Fill}

    Public Sub New()
        Text = "Bericht"
        Size = New Size(920, 900)
        StartPosition = FormStartPosition.CenterParent
        Controls.Add(dvReport)
    End Sub

    Public Sub PrintReport(ByVal report As XtraReport)
        If report.DisplayName <> "" Then Text = report.DisplayName
        report.CreateDocument()
        dvReport.DocumentSource = report
    End Sub

End Class
