Partial Class F_Main
    Inherits DevExpress.XtraBars.Ribbon.RibbonForm

    Friend WithEvents rcMain As DevExpress.XtraBars.Ribbon.RibbonControl
    Friend WithEvents RibbonStatusBar As DevExpress.XtraBars.Ribbon.RibbonStatusBar
    Private WithEvents badcMainDx As DevExpress.XtraBars.BarAndDockingController
    Private WithEvents pmExport As DevExpress.XtraBars.PopupMenu
    Friend WithEvents sicRibbon As DevExpress.Utils.SharedImageCollection
    Friend WithEvents rpgExport As DevExpress.XtraBars.Ribbon.RibbonPageGroup
    Friend WithEvents bbiPrintPreview As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents bbiExport As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents bbiExportToPDF As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents bbiExportToXLSX As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents bbiExportToHTML As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents bbiExportToText As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents bbiExportToMHT As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents bbiExportToXLS As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents bbiExportToRTF As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents bbiZoomAll As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarButtonItem1 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents bbiExportMap As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents bbiStartPoint As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents bbiEndPoint As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents bbiShowRoute As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents bbiClerarRoute As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents rpExport As DevExpress.XtraBars.Ribbon.RibbonPage
    Friend WithEvents rpMainMenu As DevExpress.XtraBars.Ribbon.RibbonPage
    Friend WithEvents rpgClose As DevExpress.XtraBars.Ribbon.RibbonPageGroup
    Friend WithEvents bbiClose As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents rpgSpecialAktionen As DevExpress.XtraBars.Ribbon.RibbonPageGroup
    Friend WithEvents rpgRouting As DevExpress.XtraBars.Ribbon.RibbonPageGroup
    Friend WithEvents rpgCache As DevExpress.XtraBars.Ribbon.RibbonPageGroup
    Friend WithEvents bbiRefresh As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents bbiZwischenablage As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents bbiPrefetchCache As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents bbiClearCache As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents sscMain As DevExpress.XtraEditors.SplitContainerControl
    Friend WithEvents nbcMain As DevExpress.XtraNavBar.NavBarControl
    Friend WithEvents NavBarGroup1 As DevExpress.XtraNavBar.NavBarGroup
    Friend WithEvents ucMain As ucContent
    Friend WithEvents bbiZoomSelected As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents bwmSpace As DevExpress.XtraBars.BarWorkspaceMenuItem
    Friend WithEvents wmGeo As DevExpress.Utils.WorkspaceManager
    Friend WithEvents bsiWorkspaceModel As DevExpress.XtraBars.BarStaticItem
    Friend WithEvents rpWeitereFunktionen As DevExpress.XtraBars.Ribbon.RibbonPage
    Friend WithEvents rpgWorkspace As DevExpress.XtraBars.Ribbon.RibbonPageGroup
    Friend WithEvents bbiAbout As DevExpress.XtraBars.BarButtonItem
End Class
