' Declares two event signatures for report column customization: one receives per-control
' arguments, the other arguments for the whole created column set.
Imports DevExpress.XtraReports.UI

Namespace ReportHelper
Public Delegate Sub CustomizeColumnEventHandler(ByVal source As Object, ByVal e As ControlCustomizationEventArgs)
Public Delegate Sub CustomizeColumnsCollectionEventHandler(ByVal source As Object, ByVal e As ColumnsCreationEventArgs)
End Namespace
