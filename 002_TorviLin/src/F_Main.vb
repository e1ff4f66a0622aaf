' Declares the main window as a DevExpress ribbon form, holding its ribbon groups, bar buttons,
' static items, picture and image editors, and a popup menu as WithEvents fields. Its Dispose
' override releases the designer component container before the base form's own cleanup.
Imports System.ComponentModel
Imports WfpCommCore
Imports CalbeTra

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class F_Main
    Inherits DevExpress.XtraBars.Ribbon.RibbonForm

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Managed components are released only on explicit disposal, and the container may be
        ' Nothing, so it is checked first.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' Runs whether or not disposing is True, so the ribbon form's own resources are always
        ' released.
        MyBase.Dispose(disposing)
    End Sub

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' With WithEvents, Handles clauses bind to these controls' events, and assigning a new object
    ''' to a field moves those handlers to it.
    ''' </summary>
    Friend WithEvents rpgInfo As DevExpress.XtraBars.Ribbon.RibbonPageGroup
    Friend WithEvents bsiVersion As DevExpress.XtraBars.BarStaticItem
    Friend WithEvents ripeLogo As DevExpress.XtraEditors.Repository.RepositoryItemPictureEdit
    Friend WithEvents RepositoryItemImageEdit1 As DevExpress.XtraEditors.Repository.RepositoryItemImageEdit
    Friend WithEvents RepositoryItemPictureEdit1 As DevExpress.XtraEditors.Repository.RepositoryItemPictureEdit
    Friend WithEvents bbiUbergabeIDs As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents rpgCustAction As DevExpress.XtraBars.Ribbon.RibbonPageGroup
    Friend WithEvents bsiLicence As DevExpress.XtraBars.BarStaticItem
    Friend WithEvents bbiBearbeiten As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents bbiSpeichern As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents bbiAbbrechen As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents rpgAktionen As DevExpress.XtraBars.Ribbon.RibbonPageGroup
    Friend WithEvents bbiReport As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents bbiReportSQL As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents pmReportSQL As DevExpress.XtraBars.PopupMenu

    ''' <summary>
    ''' Shared, so one reference serves the whole type rather than each instance.
    ''' </summary>
    Private Shared mainForm As F_Main
    ''' <summary>
    ''' Starts as False until code assigns it.
    ''' </summary>
    Private bolLoad As Boolean

End Class
