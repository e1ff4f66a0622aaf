Partial Class F_Main
    Inherits DevExpress.XtraBars.Ribbon.RibbonForm

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
    Me.components = New System.ComponentModel.Container()
    Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(F_Main))
    Dim CoverTransition1 As DevExpress.Utils.Animation.CoverTransition = New DevExpress.Utils.Animation.CoverTransition()
    Me.rcMain = New DevExpress.XtraBars.Ribbon.RibbonControl()
    Me.badcMainDx = New DevExpress.XtraBars.BarAndDockingController(Me.components)
    Me.sicRibbon = New DevExpress.Utils.SharedImageCollection(Me.components)
    Me.bbiPrintPreview = New DevExpress.XtraBars.BarButtonItem()
    Me.bbiExport = New DevExpress.XtraBars.BarButtonItem()
    Me.pmExport = New DevExpress.XtraBars.PopupMenu(Me.components)
    Me.bbiExportToPDF = New DevExpress.XtraBars.BarButtonItem()
    Me.bbiExportToXLSX = New DevExpress.XtraBars.BarButtonItem()
    Me.bbiExportToHTML = New DevExpress.XtraBars.BarButtonItem()
    Me.bbiExportToText = New DevExpress.XtraBars.BarButtonItem()
    Me.bbiExportToMHT = New DevExpress.XtraBars.BarButtonItem()
    Me.bbiExportToXLS = New DevExpress.XtraBars.BarButtonItem()
    Me.bbiExportToRTF = New DevExpress.XtraBars.BarButtonItem()
    Me.bbiZoomAll = New DevExpress.XtraBars.BarButtonItem()
    Me.BarButtonItem1 = New DevExpress.XtraBars.BarButtonItem()
    Me.bbiExportMap = New DevExpress.XtraBars.BarButtonItem()
    Me.bbiStartPoint = New DevExpress.XtraBars.BarButtonItem()
    Me.bbiEndPoint = New DevExpress.XtraBars.BarButtonItem()
    Me.bbiShowRoute = New DevExpress.XtraBars.BarButtonItem()
    Me.bbiClerarRoute = New DevExpress.XtraBars.BarButtonItem()
    Me.bbiClose = New DevExpress.XtraBars.BarButtonItem()
    Me.bbiRefresh = New DevExpress.XtraBars.BarButtonItem()
    Me.bbiZwischenablage = New DevExpress.XtraBars.BarButtonItem()
    Me.bbiPrefetchCache = New DevExpress.XtraBars.BarButtonItem()
    Me.bbiClearCache = New DevExpress.XtraBars.BarButtonItem()
    Me.bbiZoomSelected = New DevExpress.XtraBars.BarButtonItem()
    Me.bwmSpace = New DevExpress.XtraBars.BarWorkspaceMenuItem()
    Me.wmGeo = New DevExpress.Utils.WorkspaceManager(Me.components)
    Me.ucMain = New TorviLin.ucContent()
    Me.bsiWorkspaceModel = New DevExpress.XtraBars.BarStaticItem()
    Me.bbiAbout = New DevExpress.XtraBars.BarButtonItem()
    Me.bsiVersion = New DevExpress.XtraBars.BarStaticItem()
    Me.bbiUbergabeIDs = New DevExpress.XtraBars.BarButtonItem()
    Me.bsiLicence = New DevExpress.XtraBars.BarStaticItem()
    Me.bbiBearbeiten = New DevExpress.XtraBars.BarButtonItem()
    Me.bbiSpeichern = New DevExpress.XtraBars.BarButtonItem()
    Me.bbiAbbrechen = New DevExpress.XtraBars.BarButtonItem()
    Me.bbiReport = New DevExpress.XtraBars.BarButtonItem()
    Me.bbiReportSQL = New DevExpress.XtraBars.BarButtonItem()
    Me.pmReportSQL = New DevExpress.XtraBars.PopupMenu(Me.components)
    Me.rpMainMenu = New DevExpress.XtraBars.Ribbon.RibbonPage()
    Me.rpgAktionen = New DevExpress.XtraBars.Ribbon.RibbonPageGroup()
    Me.rpgSpecialAktionen = New DevExpress.XtraBars.Ribbon.RibbonPageGroup()
    Me.rpgRouting = New DevExpress.XtraBars.Ribbon.RibbonPageGroup()
    Me.rpgCache = New DevExpress.XtraBars.Ribbon.RibbonPageGroup()
    Me.rpgClose = New DevExpress.XtraBars.Ribbon.RibbonPageGroup()
    Me.rpWeitereFunktionen = New DevExpress.XtraBars.Ribbon.RibbonPage()
    Me.rpgWorkspace = New DevExpress.XtraBars.Ribbon.RibbonPageGroup()
    Me.rpgCustAction = New DevExpress.XtraBars.Ribbon.RibbonPageGroup()
    Me.rpgInfo = New DevExpress.XtraBars.Ribbon.RibbonPageGroup()
    Me.rpExport = New DevExpress.XtraBars.Ribbon.RibbonPage()
    Me.rpgExport = New DevExpress.XtraBars.Ribbon.RibbonPageGroup()
    Me.ripeLogo = New DevExpress.XtraEditors.Repository.RepositoryItemPictureEdit()
    Me.RepositoryItemImageEdit1 = New DevExpress.XtraEditors.Repository.RepositoryItemImageEdit()
    Me.RepositoryItemPictureEdit1 = New DevExpress.XtraEditors.Repository.RepositoryItemPictureEdit()
    Me.RibbonStatusBar = New DevExpress.XtraBars.Ribbon.RibbonStatusBar()
    Me.sscMain = New DevExpress.XtraEditors.SplitContainerControl()
    Me.nbcMain = New DevExpress.XtraNavBar.NavBarControl()
    Me.NavBarGroup1 = New DevExpress.XtraNavBar.NavBarGroup()
    CType(Me.rcMain, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.badcMainDx, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.sicRibbon, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.sicRibbon.ImageSource, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.pmExport, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.pmReportSQL, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.ripeLogo, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.RepositoryItemImageEdit1, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.RepositoryItemPictureEdit1, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.sscMain, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.sscMain.Panel1, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.sscMain.Panel1.SuspendLayout()
    CType(Me.sscMain.Panel2, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.sscMain.Panel2.SuspendLayout()
    Me.sscMain.SuspendLayout()
    CType(Me.nbcMain, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.SuspendLayout()
    '
    'rcMain
    '
    Me.rcMain.ApplicationButtonImageOptions.Image = CType(resources.GetObject("rcMain.ApplicationButtonImageOptions.Image"), System.Drawing.Image)
    Me.rcMain.Controller = Me.badcMainDx
    Me.rcMain.ExpandCollapseItem.Id = 0
    Me.rcMain.Images = Me.sicRibbon
    Me.rcMain.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.rcMain.ExpandCollapseItem, Me.bbiPrintPreview, Me.bbiExport, Me.bbiExportToPDF, Me.bbiExportToXLSX, Me.bbiExportToHTML, Me.bbiExportToText, Me.bbiExportToMHT, Me.bbiExportToXLS, Me.bbiExportToRTF, Me.bbiZoomAll, Me.BarButtonItem1, Me.bbiExportMap, Me.bbiStartPoint, Me.bbiEndPoint, Me.bbiShowRoute, Me.bbiClerarRoute, Me.bbiClose, Me.bbiRefresh, Me.bbiZwischenablage, Me.bbiPrefetchCache, Me.bbiClearCache, Me.bbiZoomSelected, Me.bwmSpace, Me.bsiWorkspaceModel, Me.bbiAbout, Me.bsiVersion, Me.bbiUbergabeIDs, Me.bsiLicence, Me.bbiBearbeiten, Me.bbiSpeichern, Me.bbiAbbrechen, Me.bbiReport, Me.bbiReportSQL, Me.rcMain.SearchEditItem})
    Me.rcMain.LargeImages = Me.sicRibbon
    Me.rcMain.Location = New System.Drawing.Point(0, 0)
    Me.rcMain.MaxItemId = 150
    Me.rcMain.Name = "rcMain"
    Me.rcMain.Pages.AddRange(New DevExpress.XtraBars.Ribbon.RibbonPage() {Me.rpMainMenu, Me.rpWeitereFunktionen, Me.rpExport})
    Me.rcMain.RepositoryItems.AddRange(New DevExpress.XtraEditors.Repository.RepositoryItem() {Me.ripeLogo, Me.RepositoryItemImageEdit1, Me.RepositoryItemPictureEdit1})
    Me.rcMain.Size = New System.Drawing.Size(1065, 162)
    Me.rcMain.StatusBar = Me.RibbonStatusBar
    '
    'badcMainDx
    '
    Me.badcMainDx.PaintStyleName = "Skin"
    Me.badcMainDx.PropertiesBar.AllowLinkLighting = False
    '
    'sicRibbon
    '
    '
    '
    '
    Me.sicRibbon.ImageSource.ImageStream = CType(resources.GetObject("sicRibbon.ImageSource.ImageStream"), DevExpress.Utils.ImageCollectionStreamer)
    Me.sicRibbon.ImageSource.InsertImage(My.Resources.res_Ribbon_Icons._New, "_New", GetType(My.Resources.res_Ribbon_Icons), 0)
    Me.sicRibbon.ImageSource.Images.SetKeyName(0, "_New")
    Me.sicRibbon.ImageSource.InsertImage(My.Resources.res_Ribbon_Icons._New1, "_New1", GetType(My.Resources.res_Ribbon_Icons), 1)
    Me.sicRibbon.ImageSource.Images.SetKeyName(1, "_New1")
    Me.sicRibbon.ImageSource.InsertImage(My.Resources.res_Ribbon_Icons._New2, "_New2", GetType(My.Resources.res_Ribbon_Icons), 2)
    Me.sicRibbon.ImageSource.Images.SetKeyName(2, "_New2")
    Me.sicRibbon.ImageSource.InsertImage(My.Resources.res_Ribbon_Icons.Abbrechen, "Abbrechen", GetType(My.Resources.res_Ribbon_Icons), 3)
    Me.sicRibbon.ImageSource.Images.SetKeyName(3, "Abbrechen")
    Me.sicRibbon.ImageSource.InsertImage(My.Resources.res_Ribbon_Icons.Abbrechen1, "Abbrechen1", GetType(My.Resources.res_Ribbon_Icons), 4)
    Me.sicRibbon.ImageSource.Images.SetKeyName(4, "Abbrechen1")
    Me.sicRibbon.ImageSource.InsertImage(My.Resources.res_Ribbon_Icons.Abbrechen2, "Abbrechen2", GetType(My.Resources.res_Ribbon_Icons), 5)
    Me.sicRibbon.ImageSource.Images.SetKeyName(5, "Abbrechen2")
    Me.sicRibbon.ImageSource.InsertImage(My.Resources.res_Ribbon_Icons.Auswertung, "Auswertung", GetType(My.Resources.res_Ribbon_Icons), 6)
    Me.sicRibbon.ImageSource.Images.SetKeyName(6, "Auswertung")
    Me.sicRibbon.ImageSource.InsertImage(My.Resources.res_Ribbon_Icons.Auswertung1, "Auswertung1", GetType(My.Resources.res_Ribbon_Icons), 7)
    Me.sicRibbon.ImageSource.Images.SetKeyName(7, "Auswertung1")
    Me.sicRibbon.ImageSource.InsertImage(My.Resources.res_Ribbon_Icons.Auswertung2, "Auswertung2", GetType(My.Resources.res_Ribbon_Icons), 8)
    Me.sicRibbon.ImageSource.Images.SetKeyName(8, "Auswertung2")
    Me.sicRibbon.ImageSource.InsertImage(My.Resources.res_Ribbon_Icons.Berechnen, "Berechnen", GetType(My.Resources.res_Ribbon_Icons), 9)
    Me.sicRibbon.ImageSource.Images.SetKeyName(9, "Berechnen")
    Me.sicRibbon.ImageSource.InsertImage(My.Resources.res_Ribbon_Icons.Berechnen1, "Berechnen1", GetType(My.Resources.res_Ribbon_Icons), 10)
    Me.sicRibbon.ImageSource.Images.SetKeyName(10, "Berechnen1")
    Me.sicRibbon.ImageSource.InsertImage(My.Resources.res_Ribbon_Icons.Berechnen2, "Berechnen2", GetType(My.Resources.res_Ribbon_Icons), 11)
    Me.sicRibbon.ImageSource.Images.SetKeyName(11, "Berechnen2")
    Me.sicRibbon.ImageSource.InsertImage(My.Resources.res_Ribbon_Icons.delete, "delete", GetType(My.Resources.res_Ribbon_Icons), 12)
    Me.sicRibbon.ImageSource.Images.SetKeyName(12, "delete")
    Me.sicRibbon.ImageSource.InsertImage(My.Resources.res_Ribbon_Icons.delete1, "delete1", GetType(My.Resources.res_Ribbon_Icons), 13)
    Me.sicRibbon.ImageSource.Images.SetKeyName(13, "delete1")
    Me.sicRibbon.ImageSource.InsertImage(My.Resources.res_Ribbon_Icons.delete2, "delete2", GetType(My.Resources.res_Ribbon_Icons), 14)
    Me.sicRibbon.ImageSource.Images.SetKeyName(14, "delete2")
    Me.sicRibbon.ImageSource.InsertImage(My.Resources.res_Ribbon_Icons.edit, "edit", GetType(My.Resources.res_Ribbon_Icons), 15)
    Me.sicRibbon.ImageSource.Images.SetKeyName(15, "edit")
    Me.sicRibbon.ImageSource.InsertImage(My.Resources.res_Ribbon_Icons.edit1, "edit1", GetType(My.Resources.res_Ribbon_Icons), 16)
    Me.sicRibbon.ImageSource.Images.SetKeyName(16, "edit1")
    Me.sicRibbon.ImageSource.InsertImage(My.Resources.res_Ribbon_Icons.edit2, "edit2", GetType(My.Resources.res_Ribbon_Icons), 17)
    Me.sicRibbon.ImageSource.Images.SetKeyName(17, "edit2")
    Me.sicRibbon.ImageSource.InsertImage(My.Resources.res_Ribbon_Icons.Kopieren, "Kopieren", GetType(My.Resources.res_Ribbon_Icons), 18)
    Me.sicRibbon.ImageSource.Images.SetKeyName(18, "Kopieren")
    Me.sicRibbon.ImageSource.InsertImage(My.Resources.res_Ribbon_Icons.Kopieren1, "Kopieren1", GetType(My.Resources.res_Ribbon_Icons), 19)
    Me.sicRibbon.ImageSource.Images.SetKeyName(19, "Kopieren1")
    Me.sicRibbon.ImageSource.InsertImage(My.Resources.res_Ribbon_Icons.Kopieren2, "Kopieren2", GetType(My.Resources.res_Ribbon_Icons), 20)
    Me.sicRibbon.ImageSource.Images.SetKeyName(20, "Kopieren2")
    Me.sicRibbon.ImageSource.InsertImage(My.Resources.res_Ribbon_Icons.Maske_Schließen, "Maske_Schließen", GetType(My.Resources.res_Ribbon_Icons), 21)
    Me.sicRibbon.ImageSource.Images.SetKeyName(21, "Maske_Schließen")
    Me.sicRibbon.ImageSource.InsertImage(My.Resources.res_Ribbon_Icons.Maske_Schließen1, "Maske_Schließen1", GetType(My.Resources.res_Ribbon_Icons), 22)
    Me.sicRibbon.ImageSource.Images.SetKeyName(22, "Maske_Schließen1")
    Me.sicRibbon.ImageSource.InsertImage(My.Resources.res_Ribbon_Icons.Maske_Schließen2, "Maske_Schließen2", GetType(My.Resources.res_Ribbon_Icons), 23)
    Me.sicRibbon.ImageSource.Images.SetKeyName(23, "Maske_Schließen2")
    Me.sicRibbon.ImageSource.InsertImage(My.Resources.res_Ribbon_Icons.Modelle, "Modelle", GetType(My.Resources.res_Ribbon_Icons), 24)
    Me.sicRibbon.ImageSource.Images.SetKeyName(24, "Modelle")
    Me.sicRibbon.ImageSource.InsertImage(My.Resources.res_Ribbon_Icons.Modelle1, "Modelle1", GetType(My.Resources.res_Ribbon_Icons), 25)
    Me.sicRibbon.ImageSource.Images.SetKeyName(25, "Modelle1")
    Me.sicRibbon.ImageSource.InsertImage(My.Resources.res_Ribbon_Icons.Modelle2, "Modelle2", GetType(My.Resources.res_Ribbon_Icons), 26)
    Me.sicRibbon.ImageSource.Images.SetKeyName(26, "Modelle2")
    Me.sicRibbon.ImageSource.InsertImage(My.Resources.res_Ribbon_Icons.Pruefen, "Pruefen", GetType(My.Resources.res_Ribbon_Icons), 27)
    Me.sicRibbon.ImageSource.Images.SetKeyName(27, "Pruefen")
    Me.sicRibbon.ImageSource.InsertImage(My.Resources.res_Ribbon_Icons.Pruefen1, "Pruefen1", GetType(My.Resources.res_Ribbon_Icons), 28)
    Me.sicRibbon.ImageSource.Images.SetKeyName(28, "Pruefen1")
    Me.sicRibbon.ImageSource.InsertImage(My.Resources.res_Ribbon_Icons.Pruefen2, "Pruefen2", GetType(My.Resources.res_Ribbon_Icons), 29)
    Me.sicRibbon.ImageSource.Images.SetKeyName(29, "Pruefen2")
    Me.sicRibbon.ImageSource.InsertImage(My.Resources.res_Ribbon_Icons.Reset_Clear, "Reset_Clear", GetType(My.Resources.res_Ribbon_Icons), 30)
    Me.sicRibbon.ImageSource.Images.SetKeyName(30, "Reset_Clear")
    Me.sicRibbon.ImageSource.InsertImage(My.Resources.res_Ribbon_Icons.Reset_Clear1, "Reset_Clear1", GetType(My.Resources.res_Ribbon_Icons), 31)
    Me.sicRibbon.ImageSource.Images.SetKeyName(31, "Reset_Clear1")
    Me.sicRibbon.ImageSource.InsertImage(My.Resources.res_Ribbon_Icons.Reset_Clear2, "Reset_Clear2", GetType(My.Resources.res_Ribbon_Icons), 32)
    Me.sicRibbon.ImageSource.Images.SetKeyName(32, "Reset_Clear2")
    Me.sicRibbon.ImageSource.InsertImage(My.Resources.res_Ribbon_Icons.Selektion_Filter, "Selektion_Filter", GetType(My.Resources.res_Ribbon_Icons), 33)
    Me.sicRibbon.ImageSource.Images.SetKeyName(33, "Selektion_Filter")
    Me.sicRibbon.ImageSource.InsertImage(My.Resources.res_Ribbon_Icons.Selektion_Filter1, "Selektion_Filter1", GetType(My.Resources.res_Ribbon_Icons), 34)
    Me.sicRibbon.ImageSource.Images.SetKeyName(34, "Selektion_Filter1")
    Me.sicRibbon.ImageSource.InsertImage(My.Resources.res_Ribbon_Icons.Selektion_Filter2, "Selektion_Filter2", GetType(My.Resources.res_Ribbon_Icons), 35)
    Me.sicRibbon.ImageSource.Images.SetKeyName(35, "Selektion_Filter2")
    Me.sicRibbon.ImageSource.InsertImage(My.Resources.res_Ribbon_Icons.Speichern, "Speichern", GetType(My.Resources.res_Ribbon_Icons), 36)
    Me.sicRibbon.ImageSource.Images.SetKeyName(36, "Speichern")
    Me.sicRibbon.ImageSource.InsertImage(My.Resources.res_Ribbon_Icons.Speichern1, "Speichern1", GetType(My.Resources.res_Ribbon_Icons), 37)
    Me.sicRibbon.ImageSource.Images.SetKeyName(37, "Speichern1")
    Me.sicRibbon.ImageSource.InsertImage(My.Resources.res_Ribbon_Icons.Speichern2, "Speichern2", GetType(My.Resources.res_Ribbon_Icons), 38)
    Me.sicRibbon.ImageSource.Images.SetKeyName(38, "Speichern2")
    Me.sicRibbon.ImageSource.InsertImage(My.Resources.res_Ribbon_Icons.Suchen, "Suchen", GetType(My.Resources.res_Ribbon_Icons), 39)
    Me.sicRibbon.ImageSource.Images.SetKeyName(39, "Suchen")
    Me.sicRibbon.ImageSource.InsertImage(My.Resources.res_Ribbon_Icons.Suchen1, "Suchen1", GetType(My.Resources.res_Ribbon_Icons), 40)
    Me.sicRibbon.ImageSource.Images.SetKeyName(40, "Suchen1")
    Me.sicRibbon.ImageSource.InsertImage(My.Resources.res_Ribbon_Icons.Suchen2, "Suchen2", GetType(My.Resources.res_Ribbon_Icons), 41)
    Me.sicRibbon.ImageSource.Images.SetKeyName(41, "Suchen2")
    Me.sicRibbon.ImageSource.InsertImage(My.Resources.res_Ribbon_Icons.Vollbild, "Vollbild", GetType(My.Resources.res_Ribbon_Icons), 42)
    Me.sicRibbon.ImageSource.Images.SetKeyName(42, "Vollbild")
    Me.sicRibbon.ImageSource.InsertImage(My.Resources.res_Ribbon_Icons.Vollbild1, "Vollbild1", GetType(My.Resources.res_Ribbon_Icons), 43)
    Me.sicRibbon.ImageSource.Images.SetKeyName(43, "Vollbild1")
    Me.sicRibbon.ImageSource.InsertImage(My.Resources.res_Ribbon_Icons.Vollbild2, "Vollbild2", GetType(My.Resources.res_Ribbon_Icons), 44)
    Me.sicRibbon.ImageSource.Images.SetKeyName(44, "Vollbild2")
    Me.sicRibbon.ImageSource.InsertImage(My.Resources.res_Ribbon_Icons.Export, "Export", GetType(My.Resources.res_Ribbon_Icons), 45)
    Me.sicRibbon.ImageSource.Images.SetKeyName(45, "Export")
    Me.sicRibbon.ImageSource.InsertImage(My.Resources.res_Ribbon_Icons.Export1, "Export1", GetType(My.Resources.res_Ribbon_Icons), 46)
    Me.sicRibbon.ImageSource.Images.SetKeyName(46, "Export1")
    Me.sicRibbon.ImageSource.InsertImage(My.Resources.res_Ribbon_Icons.Export2, "Export2", GetType(My.Resources.res_Ribbon_Icons), 47)
    Me.sicRibbon.ImageSource.Images.SetKeyName(47, "Export2")
    Me.sicRibbon.ImageSource.InsertImage(My.Resources.res_Ribbon_Icons.ExportToExcel_16x16, "ExportToExcel_16x16", GetType(My.Resources.res_Ribbon_Icons), 48)
    Me.sicRibbon.ImageSource.Images.SetKeyName(48, "ExportToExcel_16x16")
    Me.sicRibbon.ImageSource.InsertImage(My.Resources.res_Ribbon_Icons.ExportToExcel_32x32, "ExportToExcel_32x32", GetType(My.Resources.res_Ribbon_Icons), 49)
    Me.sicRibbon.ImageSource.Images.SetKeyName(49, "ExportToExcel_32x32")
    Me.sicRibbon.ImageSource.InsertImage(My.Resources.res_Ribbon_Icons.ExportToHTML_16x16, "ExportToHTML_16x16", GetType(My.Resources.res_Ribbon_Icons), 50)
    Me.sicRibbon.ImageSource.Images.SetKeyName(50, "ExportToHTML_16x16")
    Me.sicRibbon.ImageSource.InsertImage(My.Resources.res_Ribbon_Icons.ExportToHTML_32x32, "ExportToHTML_32x32", GetType(My.Resources.res_Ribbon_Icons), 51)
    Me.sicRibbon.ImageSource.Images.SetKeyName(51, "ExportToHTML_32x32")
    Me.sicRibbon.ImageSource.InsertImage(My.Resources.res_Ribbon_Icons.ExportToIMG_16x16, "ExportToIMG_16x16", GetType(My.Resources.res_Ribbon_Icons), 52)
    Me.sicRibbon.ImageSource.Images.SetKeyName(52, "ExportToIMG_16x16")
    Me.sicRibbon.ImageSource.InsertImage(My.Resources.res_Ribbon_Icons.ExportToIMG_32x32, "ExportToIMG_32x32", GetType(My.Resources.res_Ribbon_Icons), 53)
    Me.sicRibbon.ImageSource.Images.SetKeyName(53, "ExportToIMG_32x32")
    Me.sicRibbon.ImageSource.InsertImage(My.Resources.res_Ribbon_Icons.ExportToMHT_16x16, "ExportToMHT_16x16", GetType(My.Resources.res_Ribbon_Icons), 54)
    Me.sicRibbon.ImageSource.Images.SetKeyName(54, "ExportToMHT_16x16")
    Me.sicRibbon.ImageSource.InsertImage(My.Resources.res_Ribbon_Icons.ExportToMHT_32x32, "ExportToMHT_32x32", GetType(My.Resources.res_Ribbon_Icons), 55)
    Me.sicRibbon.ImageSource.Images.SetKeyName(55, "ExportToMHT_32x32")
    Me.sicRibbon.ImageSource.InsertImage(My.Resources.res_Ribbon_Icons.ExportToPDF_16x16, "ExportToPDF_16x16", GetType(My.Resources.res_Ribbon_Icons), 56)
    Me.sicRibbon.ImageSource.Images.SetKeyName(56, "ExportToPDF_16x16")
    Me.sicRibbon.ImageSource.InsertImage(My.Resources.res_Ribbon_Icons.ExportToPDF_32x32, "ExportToPDF_32x32", GetType(My.Resources.res_Ribbon_Icons), 57)
    Me.sicRibbon.ImageSource.Images.SetKeyName(57, "ExportToPDF_32x32")
    Me.sicRibbon.ImageSource.InsertImage(My.Resources.res_Ribbon_Icons.ExportToRTF_16x16, "ExportToRTF_16x16", GetType(My.Resources.res_Ribbon_Icons), 58)
    Me.sicRibbon.ImageSource.Images.SetKeyName(58, "ExportToRTF_16x16")
    Me.sicRibbon.ImageSource.InsertImage(My.Resources.res_Ribbon_Icons.ExportToRTF_32x32, "ExportToRTF_32x32", GetType(My.Resources.res_Ribbon_Icons), 59)
    Me.sicRibbon.ImageSource.Images.SetKeyName(59, "ExportToRTF_32x32")
    Me.sicRibbon.ImageSource.InsertImage(My.Resources.res_Ribbon_Icons.ExportToTXT_16x16, "ExportToTXT_16x16", GetType(My.Resources.res_Ribbon_Icons), 60)
    Me.sicRibbon.ImageSource.Images.SetKeyName(60, "ExportToTXT_16x16")
    Me.sicRibbon.ImageSource.InsertImage(My.Resources.res_Ribbon_Icons.ExportToTXT_32x32, "ExportToTXT_32x32", GetType(My.Resources.res_Ribbon_Icons), 61)
    Me.sicRibbon.ImageSource.Images.SetKeyName(61, "ExportToTXT_32x32")
    Me.sicRibbon.ImageSource.InsertImage(My.Resources.res_Ribbon_Icons.ExportToXML_16x16, "ExportToXML_16x16", GetType(My.Resources.res_Ribbon_Icons), 62)
    Me.sicRibbon.ImageSource.Images.SetKeyName(62, "ExportToXML_16x16")
    Me.sicRibbon.ImageSource.InsertImage(My.Resources.res_Ribbon_Icons.ExportToXML_32x32, "ExportToXML_32x32", GetType(My.Resources.res_Ribbon_Icons), 63)
    Me.sicRibbon.ImageSource.Images.SetKeyName(63, "ExportToXML_32x32")
    Me.sicRibbon.ImageSource.InsertImage(My.Resources.res_Ribbon_Icons.internet, "internet", GetType(My.Resources.res_Ribbon_Icons), 64)
    Me.sicRibbon.ImageSource.Images.SetKeyName(64, "internet")
    Me.sicRibbon.ImageSource.InsertImage(My.Resources.res_Ribbon_Icons.internet1, "internet1", GetType(My.Resources.res_Ribbon_Icons), 65)
    Me.sicRibbon.ImageSource.Images.SetKeyName(65, "internet1")
    Me.sicRibbon.ImageSource.InsertImage(My.Resources.res_Ribbon_Icons.internet2, "internet2", GetType(My.Resources.res_Ribbon_Icons), 66)
    Me.sicRibbon.ImageSource.Images.SetKeyName(66, "internet2")
    Me.sicRibbon.ImageSource.InsertImage(My.Resources.res_Ribbon_Icons.mail, "mail", GetType(My.Resources.res_Ribbon_Icons), 67)
    Me.sicRibbon.ImageSource.Images.SetKeyName(67, "mail")
    Me.sicRibbon.ImageSource.InsertImage(My.Resources.res_Ribbon_Icons.mail1, "mail1", GetType(My.Resources.res_Ribbon_Icons), 68)
    Me.sicRibbon.ImageSource.Images.SetKeyName(68, "mail1")
    Me.sicRibbon.ImageSource.InsertImage(My.Resources.res_Ribbon_Icons.mail2, "mail2", GetType(My.Resources.res_Ribbon_Icons), 69)
    Me.sicRibbon.ImageSource.Images.SetKeyName(69, "mail2")
    Me.sicRibbon.ImageSource.InsertImage(My.Resources.res_Ribbon_Icons.map, "map", GetType(My.Resources.res_Ribbon_Icons), 70)
    Me.sicRibbon.ImageSource.Images.SetKeyName(70, "map")
    Me.sicRibbon.ImageSource.InsertImage(My.Resources.res_Ribbon_Icons.map1, "map1", GetType(My.Resources.res_Ribbon_Icons), 71)
    Me.sicRibbon.ImageSource.Images.SetKeyName(71, "map1")
    Me.sicRibbon.ImageSource.InsertImage(My.Resources.res_Ribbon_Icons.map2, "map2", GetType(My.Resources.res_Ribbon_Icons), 72)
    Me.sicRibbon.ImageSource.Images.SetKeyName(72, "map2")
    Me.sicRibbon.ImageSource.InsertImage(My.Resources.res_Ribbon_Icons.Photo, "Photo", GetType(My.Resources.res_Ribbon_Icons), 73)
    Me.sicRibbon.ImageSource.Images.SetKeyName(73, "Photo")
    Me.sicRibbon.ImageSource.InsertImage(My.Resources.res_Ribbon_Icons.Photo1, "Photo1", GetType(My.Resources.res_Ribbon_Icons), 74)
    Me.sicRibbon.ImageSource.Images.SetKeyName(74, "Photo1")
    Me.sicRibbon.ImageSource.InsertImage(My.Resources.res_Ribbon_Icons.Photo2, "Photo2", GetType(My.Resources.res_Ribbon_Icons), 75)
    Me.sicRibbon.ImageSource.Images.SetKeyName(75, "Photo2")
    Me.sicRibbon.ImageSource.InsertImage(My.Resources.res_Ribbon_Icons.Photo_Remove, "Photo_Remove", GetType(My.Resources.res_Ribbon_Icons), 76)
    Me.sicRibbon.ImageSource.Images.SetKeyName(76, "Photo_Remove")
    Me.sicRibbon.ImageSource.InsertImage(My.Resources.res_Ribbon_Icons.Photo_Remove1, "Photo_Remove1", GetType(My.Resources.res_Ribbon_Icons), 77)
    Me.sicRibbon.ImageSource.Images.SetKeyName(77, "Photo_Remove1")
    Me.sicRibbon.ImageSource.InsertImage(My.Resources.res_Ribbon_Icons.Photo_Remove2, "Photo_Remove2", GetType(My.Resources.res_Ribbon_Icons), 78)
    Me.sicRibbon.ImageSource.Images.SetKeyName(78, "Photo_Remove2")
    Me.sicRibbon.ImageSource.InsertImage(My.Resources.res_Ribbon_Icons.print_preview, "print_preview", GetType(My.Resources.res_Ribbon_Icons), 79)
    Me.sicRibbon.ImageSource.Images.SetKeyName(79, "print_preview")
    Me.sicRibbon.ImageSource.InsertImage(My.Resources.res_Ribbon_Icons.print_preview1, "print_preview1", GetType(My.Resources.res_Ribbon_Icons), 80)
    Me.sicRibbon.ImageSource.Images.SetKeyName(80, "print_preview1")
    Me.sicRibbon.ImageSource.InsertImage(My.Resources.res_Ribbon_Icons.print_preview2, "print_preview2", GetType(My.Resources.res_Ribbon_Icons), 81)
    Me.sicRibbon.ImageSource.Images.SetKeyName(81, "print_preview2")
    Me.sicRibbon.ImageSource.InsertImage(My.Resources.res_Ribbon_Icons.journal_new, "journal_new", GetType(My.Resources.res_Ribbon_Icons), 82)
    Me.sicRibbon.ImageSource.Images.SetKeyName(82, "journal_new")
    Me.sicRibbon.ImageSource.InsertImage(My.Resources.res_Ribbon_Icons.journal_new1, "journal_new1", GetType(My.Resources.res_Ribbon_Icons), 83)
    Me.sicRibbon.ImageSource.Images.SetKeyName(83, "journal_new1")
    Me.sicRibbon.ImageSource.InsertImage(My.Resources.res_Ribbon_Icons.journal_new2, "journal_new2", GetType(My.Resources.res_Ribbon_Icons), 84)
    Me.sicRibbon.ImageSource.Images.SetKeyName(84, "journal_new2")
    Me.sicRibbon.ImageSource.InsertImage(My.Resources.res_Ribbon_Icons.print, "print", GetType(My.Resources.res_Ribbon_Icons), 85)
    Me.sicRibbon.ImageSource.Images.SetKeyName(85, "print")
    Me.sicRibbon.ImageSource.InsertImage(My.Resources.res_Ribbon_Icons.print1, "print1", GetType(My.Resources.res_Ribbon_Icons), 86)
    Me.sicRibbon.ImageSource.Images.SetKeyName(86, "print1")
    Me.sicRibbon.ImageSource.InsertImage(My.Resources.res_Ribbon_Icons.print2, "print2", GetType(My.Resources.res_Ribbon_Icons), 87)
    Me.sicRibbon.ImageSource.Images.SetKeyName(87, "print2")
    Me.sicRibbon.ImageSource.InsertImage(My.Resources.res_Ribbon_Icons.Choose, "Choose", GetType(My.Resources.res_Ribbon_Icons), 88)
    Me.sicRibbon.ImageSource.Images.SetKeyName(88, "Choose")
    Me.sicRibbon.ImageSource.InsertImage(My.Resources.res_Ribbon_Icons.Choose1, "Choose1", GetType(My.Resources.res_Ribbon_Icons), 89)
    Me.sicRibbon.ImageSource.Images.SetKeyName(89, "Choose1")
    Me.sicRibbon.ImageSource.InsertImage(My.Resources.res_Ribbon_Icons.Choose2, "Choose2", GetType(My.Resources.res_Ribbon_Icons), 90)
    Me.sicRibbon.ImageSource.Images.SetKeyName(90, "Choose2")
    Me.sicRibbon.ImageSource.InsertImage(My.Resources.res_Ribbon_Icons.Edit_Report, "Edit_Report", GetType(My.Resources.res_Ribbon_Icons), 91)
    Me.sicRibbon.ImageSource.Images.SetKeyName(91, "Edit_Report")
    Me.sicRibbon.ImageSource.InsertImage(My.Resources.res_Ribbon_Icons.Edit_Report1, "Edit_Report1", GetType(My.Resources.res_Ribbon_Icons), 92)
    Me.sicRibbon.ImageSource.Images.SetKeyName(92, "Edit_Report1")
    Me.sicRibbon.ImageSource.InsertImage(My.Resources.res_Ribbon_Icons.Edit_Report2, "Edit_Report2", GetType(My.Resources.res_Ribbon_Icons), 93)
    Me.sicRibbon.ImageSource.Images.SetKeyName(93, "Edit_Report2")
    Me.sicRibbon.ImageSource.InsertImage(My.Resources.res_Ribbon_Icons.FullTextSearch, "FullTextSearch", GetType(My.Resources.res_Ribbon_Icons), 94)
    Me.sicRibbon.ImageSource.Images.SetKeyName(94, "FullTextSearch")
    Me.sicRibbon.ImageSource.InsertImage(My.Resources.res_Ribbon_Icons.FullTextSearch1, "FullTextSearch1", GetType(My.Resources.res_Ribbon_Icons), 95)
    Me.sicRibbon.ImageSource.Images.SetKeyName(95, "FullTextSearch1")
    Me.sicRibbon.ImageSource.InsertImage(My.Resources.res_Ribbon_Icons.FullTextSearch2, "FullTextSearch2", GetType(My.Resources.res_Ribbon_Icons), 96)
    Me.sicRibbon.ImageSource.Images.SetKeyName(96, "FullTextSearch2")
    Me.sicRibbon.ImageSource.InsertImage(My.Resources.res_Ribbon_Icons.Export_file, "Export_file", GetType(My.Resources.res_Ribbon_Icons), 97)
    Me.sicRibbon.ImageSource.Images.SetKeyName(97, "Export_file")
    Me.sicRibbon.ImageSource.InsertImage(My.Resources.res_Ribbon_Icons.Export_file1, "Export_file1", GetType(My.Resources.res_Ribbon_Icons), 98)
    Me.sicRibbon.ImageSource.Images.SetKeyName(98, "Export_file1")
    Me.sicRibbon.ImageSource.InsertImage(My.Resources.res_Ribbon_Icons.Export_file2, "Export_file2", GetType(My.Resources.res_Ribbon_Icons), 99)
    Me.sicRibbon.ImageSource.Images.SetKeyName(99, "Export_file2")
    Me.sicRibbon.ImageSource.InsertImage(My.Resources.res_Ribbon_Icons.Import_file, "Import_file", GetType(My.Resources.res_Ribbon_Icons), 100)
    Me.sicRibbon.ImageSource.Images.SetKeyName(100, "Import_file")
    Me.sicRibbon.ImageSource.InsertImage(My.Resources.res_Ribbon_Icons.Import_file1, "Import_file1", GetType(My.Resources.res_Ribbon_Icons), 101)
    Me.sicRibbon.ImageSource.Images.SetKeyName(101, "Import_file1")
    Me.sicRibbon.ImageSource.InsertImage(My.Resources.res_Ribbon_Icons.Import_file2, "Import_file2", GetType(My.Resources.res_Ribbon_Icons), 102)
    Me.sicRibbon.ImageSource.Images.SetKeyName(102, "Import_file2")
    Me.sicRibbon.ImageSource.InsertImage(My.Resources.res_Ribbon_Icons.route, "route", GetType(My.Resources.res_Ribbon_Icons), 103)
    Me.sicRibbon.ImageSource.Images.SetKeyName(103, "route")
    Me.sicRibbon.ImageSource.InsertImage(My.Resources.res_Ribbon_Icons.route1, "route1", GetType(My.Resources.res_Ribbon_Icons), 104)
    Me.sicRibbon.ImageSource.Images.SetKeyName(104, "route1")
    Me.sicRibbon.ImageSource.InsertImage(My.Resources.res_Ribbon_Icons.route2, "route2", GetType(My.Resources.res_Ribbon_Icons), 105)
    Me.sicRibbon.ImageSource.Images.SetKeyName(105, "route2")
    Me.sicRibbon.ImageSource.InsertImage(My.Resources.res_Ribbon_Icons.go_bottom, "go_bottom", GetType(My.Resources.res_Ribbon_Icons), 106)
    Me.sicRibbon.ImageSource.Images.SetKeyName(106, "go_bottom")
    Me.sicRibbon.ImageSource.InsertImage(My.Resources.res_Ribbon_Icons.go_bottom1, "go_bottom1", GetType(My.Resources.res_Ribbon_Icons), 107)
    Me.sicRibbon.ImageSource.Images.SetKeyName(107, "go_bottom1")
    Me.sicRibbon.ImageSource.InsertImage(My.Resources.res_Ribbon_Icons.go_bottom2, "go_bottom2", GetType(My.Resources.res_Ribbon_Icons), 108)
    Me.sicRibbon.ImageSource.Images.SetKeyName(108, "go_bottom2")
    Me.sicRibbon.ImageSource.InsertImage(My.Resources.res_Ribbon_Icons.go_down, "go_down", GetType(My.Resources.res_Ribbon_Icons), 109)
    Me.sicRibbon.ImageSource.Images.SetKeyName(109, "go_down")
    Me.sicRibbon.ImageSource.InsertImage(My.Resources.res_Ribbon_Icons.go_down1, "go_down1", GetType(My.Resources.res_Ribbon_Icons), 110)
    Me.sicRibbon.ImageSource.Images.SetKeyName(110, "go_down1")
    Me.sicRibbon.ImageSource.InsertImage(My.Resources.res_Ribbon_Icons.go_down2, "go_down2", GetType(My.Resources.res_Ribbon_Icons), 111)
    Me.sicRibbon.ImageSource.Images.SetKeyName(111, "go_down2")
    Me.sicRibbon.ImageSource.InsertImage(My.Resources.res_Ribbon_Icons.go_first, "go_first", GetType(My.Resources.res_Ribbon_Icons), 112)
    Me.sicRibbon.ImageSource.Images.SetKeyName(112, "go_first")
    Me.sicRibbon.ImageSource.InsertImage(My.Resources.res_Ribbon_Icons.go_first1, "go_first1", GetType(My.Resources.res_Ribbon_Icons), 113)
    Me.sicRibbon.ImageSource.Images.SetKeyName(113, "go_first1")
    Me.sicRibbon.ImageSource.InsertImage(My.Resources.res_Ribbon_Icons.go_first2, "go_first2", GetType(My.Resources.res_Ribbon_Icons), 114)
    Me.sicRibbon.ImageSource.Images.SetKeyName(114, "go_first2")
    Me.sicRibbon.ImageSource.InsertImage(My.Resources.res_Ribbon_Icons.go_last, "go_last", GetType(My.Resources.res_Ribbon_Icons), 115)
    Me.sicRibbon.ImageSource.Images.SetKeyName(115, "go_last")
    Me.sicRibbon.ImageSource.InsertImage(My.Resources.res_Ribbon_Icons.go_last1, "go_last1", GetType(My.Resources.res_Ribbon_Icons), 116)
    Me.sicRibbon.ImageSource.Images.SetKeyName(116, "go_last1")
    Me.sicRibbon.ImageSource.InsertImage(My.Resources.res_Ribbon_Icons.go_last2, "go_last2", GetType(My.Resources.res_Ribbon_Icons), 117)
    Me.sicRibbon.ImageSource.Images.SetKeyName(117, "go_last2")
    Me.sicRibbon.ImageSource.InsertImage(My.Resources.res_Ribbon_Icons.go_next, "go_next", GetType(My.Resources.res_Ribbon_Icons), 118)
    Me.sicRibbon.ImageSource.Images.SetKeyName(118, "go_next")
    Me.sicRibbon.ImageSource.InsertImage(My.Resources.res_Ribbon_Icons.go_next2, "go_next2", GetType(My.Resources.res_Ribbon_Icons), 119)
    Me.sicRibbon.ImageSource.Images.SetKeyName(119, "go_next2")
    Me.sicRibbon.ImageSource.InsertImage(My.Resources.res_Ribbon_Icons.go_next1, "go_next1", GetType(My.Resources.res_Ribbon_Icons), 120)
    Me.sicRibbon.ImageSource.Images.SetKeyName(120, "go_next1")
    Me.sicRibbon.ImageSource.InsertImage(My.Resources.res_Ribbon_Icons.go_previous, "go_previous", GetType(My.Resources.res_Ribbon_Icons), 121)
    Me.sicRibbon.ImageSource.Images.SetKeyName(121, "go_previous")
    Me.sicRibbon.ImageSource.InsertImage(My.Resources.res_Ribbon_Icons.go_previous1, "go_previous1", GetType(My.Resources.res_Ribbon_Icons), 122)
    Me.sicRibbon.ImageSource.Images.SetKeyName(122, "go_previous1")
    Me.sicRibbon.ImageSource.InsertImage(My.Resources.res_Ribbon_Icons.go_previous2, "go_previous2", GetType(My.Resources.res_Ribbon_Icons), 123)
    Me.sicRibbon.ImageSource.Images.SetKeyName(123, "go_previous2")
    Me.sicRibbon.ImageSource.InsertImage(My.Resources.res_Ribbon_Icons.go_top, "go_top", GetType(My.Resources.res_Ribbon_Icons), 124)
    Me.sicRibbon.ImageSource.Images.SetKeyName(124, "go_top")
    Me.sicRibbon.ImageSource.InsertImage(My.Resources.res_Ribbon_Icons.go_top1, "go_top1", GetType(My.Resources.res_Ribbon_Icons), 125)
    Me.sicRibbon.ImageSource.Images.SetKeyName(125, "go_top1")
    Me.sicRibbon.ImageSource.InsertImage(My.Resources.res_Ribbon_Icons.go_top2, "go_top2", GetType(My.Resources.res_Ribbon_Icons), 126)
    Me.sicRibbon.ImageSource.Images.SetKeyName(126, "go_top2")
    Me.sicRibbon.ImageSource.InsertImage(My.Resources.res_Ribbon_Icons.go_up, "go_up", GetType(My.Resources.res_Ribbon_Icons), 127)
    Me.sicRibbon.ImageSource.Images.SetKeyName(127, "go_up")
    Me.sicRibbon.ImageSource.InsertImage(My.Resources.res_Ribbon_Icons.go_up1, "go_up1", GetType(My.Resources.res_Ribbon_Icons), 128)
    Me.sicRibbon.ImageSource.Images.SetKeyName(128, "go_up1")
    Me.sicRibbon.ImageSource.InsertImage(My.Resources.res_Ribbon_Icons.go_up2, "go_up2", GetType(My.Resources.res_Ribbon_Icons), 129)
    Me.sicRibbon.ImageSource.Images.SetKeyName(129, "go_up2")
    Me.sicRibbon.ImageSource.InsertImage(My.Resources.res_Ribbon_Icons.AddUser, "AddUser", GetType(My.Resources.res_Ribbon_Icons), 130)
    Me.sicRibbon.ImageSource.Images.SetKeyName(130, "AddUser")
    Me.sicRibbon.ImageSource.InsertImage(My.Resources.res_Ribbon_Icons.AddUser1, "AddUser1", GetType(My.Resources.res_Ribbon_Icons), 131)
    Me.sicRibbon.ImageSource.Images.SetKeyName(131, "AddUser1")
    Me.sicRibbon.ImageSource.InsertImage(My.Resources.res_Ribbon_Icons.AddUser2, "AddUser2", GetType(My.Resources.res_Ribbon_Icons), 132)
    Me.sicRibbon.ImageSource.Images.SetKeyName(132, "AddUser2")
    Me.sicRibbon.ImageSource.InsertImage(My.Resources.res_Ribbon_Icons.CreateUser, "CreateUser", GetType(My.Resources.res_Ribbon_Icons), 133)
    Me.sicRibbon.ImageSource.Images.SetKeyName(133, "CreateUser")
    Me.sicRibbon.ImageSource.InsertImage(My.Resources.res_Ribbon_Icons.CreateUser1, "CreateUser1", GetType(My.Resources.res_Ribbon_Icons), 134)
    Me.sicRibbon.ImageSource.Images.SetKeyName(134, "CreateUser1")
    Me.sicRibbon.ImageSource.InsertImage(My.Resources.res_Ribbon_Icons.CreateUser2, "CreateUser2", GetType(My.Resources.res_Ribbon_Icons), 135)
    Me.sicRibbon.ImageSource.Images.SetKeyName(135, "CreateUser2")
    Me.sicRibbon.ImageSource.InsertImage(My.Resources.res_Ribbon_Icons.help_about, "help_about", GetType(My.Resources.res_Ribbon_Icons), 136)
    Me.sicRibbon.ImageSource.Images.SetKeyName(136, "help_about")
    Me.sicRibbon.ImageSource.InsertImage(My.Resources.res_Ribbon_Icons.help_about1, "help_about1", GetType(My.Resources.res_Ribbon_Icons), 137)
    Me.sicRibbon.ImageSource.Images.SetKeyName(137, "help_about1")
    Me.sicRibbon.ImageSource.InsertImage(My.Resources.res_Ribbon_Icons.help_about2, "help_about2", GetType(My.Resources.res_Ribbon_Icons), 138)
    Me.sicRibbon.ImageSource.Images.SetKeyName(138, "help_about2")
    Me.sicRibbon.ImageSource.InsertImage(My.Resources.res_Ribbon_Icons.Calendar_Reminder, "Calendar_Reminder", GetType(My.Resources.res_Ribbon_Icons), 139)
    Me.sicRibbon.ImageSource.Images.SetKeyName(139, "Calendar_Reminder")
    Me.sicRibbon.ImageSource.InsertImage(My.Resources.res_Ribbon_Icons.Calendar_Reminder1, "Calendar_Reminder1", GetType(My.Resources.res_Ribbon_Icons), 140)
    Me.sicRibbon.ImageSource.Images.SetKeyName(140, "Calendar_Reminder1")
    Me.sicRibbon.ImageSource.InsertImage(My.Resources.res_Ribbon_Icons.Calendar_Reminder2, "Calendar_Reminder2", GetType(My.Resources.res_Ribbon_Icons), 141)
    Me.sicRibbon.ImageSource.Images.SetKeyName(141, "Calendar_Reminder2")
    Me.sicRibbon.ImageSource.InsertImage(My.Resources.res_Ribbon_Icons.qgis, "qgis", GetType(My.Resources.res_Ribbon_Icons), 142)
    Me.sicRibbon.ImageSource.Images.SetKeyName(142, "qgis")
    Me.sicRibbon.ImageSource.InsertImage(My.Resources.res_Ribbon_Icons.qgis1, "qgis1", GetType(My.Resources.res_Ribbon_Icons), 143)
    Me.sicRibbon.ImageSource.Images.SetKeyName(143, "qgis1")
    Me.sicRibbon.ImageSource.InsertImage(My.Resources.res_Ribbon_Icons.qgis2, "qgis2", GetType(My.Resources.res_Ribbon_Icons), 144)
    Me.sicRibbon.ImageSource.Images.SetKeyName(144, "qgis2")
    Me.sicRibbon.ImageSource.InsertImage(My.Resources.res_Ribbon_Icons.qgis_set_area, "qgis_set_area", GetType(My.Resources.res_Ribbon_Icons), 145)
    Me.sicRibbon.ImageSource.Images.SetKeyName(145, "qgis_set_area")
    Me.sicRibbon.ImageSource.InsertImage(My.Resources.res_Ribbon_Icons.qgis_set_area1, "qgis_set_area1", GetType(My.Resources.res_Ribbon_Icons), 146)
    Me.sicRibbon.ImageSource.Images.SetKeyName(146, "qgis_set_area1")
    Me.sicRibbon.ImageSource.InsertImage(My.Resources.res_Ribbon_Icons.qgis_set_area2, "qgis_set_area2", GetType(My.Resources.res_Ribbon_Icons), 147)
    Me.sicRibbon.ImageSource.Images.SetKeyName(147, "qgis_set_area2")
    Me.sicRibbon.ImageSource.InsertImage(My.Resources.res_Ribbon_Icons.document_open, "document_open", GetType(My.Resources.res_Ribbon_Icons), 148)
    Me.sicRibbon.ImageSource.Images.SetKeyName(148, "document_open")
    Me.sicRibbon.ImageSource.InsertImage(My.Resources.res_Ribbon_Icons.document_open1, "document_open1", GetType(My.Resources.res_Ribbon_Icons), 149)
    Me.sicRibbon.ImageSource.Images.SetKeyName(149, "document_open1")
    Me.sicRibbon.ImageSource.InsertImage(My.Resources.res_Ribbon_Icons.document_open2, "document_open2", GetType(My.Resources.res_Ribbon_Icons), 150)
    Me.sicRibbon.ImageSource.Images.SetKeyName(150, "document_open2")
    Me.sicRibbon.ImageSource.InsertImage(My.Resources.res_Ribbon_Icons.Einzelstammverfolgung, "Einzelstammverfolgung", GetType(My.Resources.res_Ribbon_Icons), 151)
    Me.sicRibbon.ImageSource.Images.SetKeyName(151, "Einzelstammverfolgung")
    Me.sicRibbon.ImageSource.InsertImage(My.Resources.res_Ribbon_Icons.Einzelstammverfolgung1, "Einzelstammverfolgung1", GetType(My.Resources.res_Ribbon_Icons), 152)
    Me.sicRibbon.ImageSource.Images.SetKeyName(152, "Einzelstammverfolgung1")
    Me.sicRibbon.ImageSource.InsertImage(My.Resources.res_Ribbon_Icons.Einzelstammverfolgung2, "Einzelstammverfolgung2", GetType(My.Resources.res_Ribbon_Icons), 153)
    Me.sicRibbon.ImageSource.Images.SetKeyName(153, "Einzelstammverfolgung2")
    Me.sicRibbon.ImageSource.InsertImage(My.Resources.res_Ribbon_Icons.Assistent_Abbrechen, "Assistent_Abbrechen", GetType(My.Resources.res_Ribbon_Icons), 154)
    Me.sicRibbon.ImageSource.Images.SetKeyName(154, "Assistent_Abbrechen")
    Me.sicRibbon.ImageSource.InsertImage(My.Resources.res_Ribbon_Icons.Assistent_Abbrechen1, "Assistent_Abbrechen1", GetType(My.Resources.res_Ribbon_Icons), 155)
    Me.sicRibbon.ImageSource.Images.SetKeyName(155, "Assistent_Abbrechen1")
    Me.sicRibbon.ImageSource.InsertImage(My.Resources.res_Ribbon_Icons.Assistent_Abbrechen2, "Assistent_Abbrechen2", GetType(My.Resources.res_Ribbon_Icons), 156)
    Me.sicRibbon.ImageSource.Images.SetKeyName(156, "Assistent_Abbrechen2")
    Me.sicRibbon.ImageSource.InsertImage(My.Resources.res_Ribbon_Icons.Assistent_Vor, "Assistent_Vor", GetType(My.Resources.res_Ribbon_Icons), 157)
    Me.sicRibbon.ImageSource.Images.SetKeyName(157, "Assistent_Vor")
    Me.sicRibbon.ImageSource.InsertImage(My.Resources.res_Ribbon_Icons.Assistent_Vor1, "Assistent_Vor1", GetType(My.Resources.res_Ribbon_Icons), 158)
    Me.sicRibbon.ImageSource.Images.SetKeyName(158, "Assistent_Vor1")
    Me.sicRibbon.ImageSource.InsertImage(My.Resources.res_Ribbon_Icons.Assistent_Vor2, "Assistent_Vor2", GetType(My.Resources.res_Ribbon_Icons), 159)
    Me.sicRibbon.ImageSource.Images.SetKeyName(159, "Assistent_Vor2")
    Me.sicRibbon.ImageSource.InsertImage(My.Resources.res_Ribbon_Icons.Assistent_Zurueck, "Assistent_Zurueck", GetType(My.Resources.res_Ribbon_Icons), 160)
    Me.sicRibbon.ImageSource.Images.SetKeyName(160, "Assistent_Zurueck")
    Me.sicRibbon.ImageSource.InsertImage(My.Resources.res_Ribbon_Icons.Assistent_Zurueck1, "Assistent_Zurueck1", GetType(My.Resources.res_Ribbon_Icons), 161)
    Me.sicRibbon.ImageSource.Images.SetKeyName(161, "Assistent_Zurueck1")
    Me.sicRibbon.ImageSource.InsertImage(My.Resources.res_Ribbon_Icons.Assistent_Zurueck2, "Assistent_Zurueck2", GetType(My.Resources.res_Ribbon_Icons), 162)
    Me.sicRibbon.ImageSource.Images.SetKeyName(162, "Assistent_Zurueck2")
    Me.sicRibbon.ImageSource.InsertImage(My.Resources.res_Ribbon_Icons.Baumeintraege_bottom, "Baumeintraege_bottom", GetType(My.Resources.res_Ribbon_Icons), 163)
    Me.sicRibbon.ImageSource.Images.SetKeyName(163, "Baumeintraege_bottom")
    Me.sicRibbon.ImageSource.InsertImage(My.Resources.res_Ribbon_Icons.Baumeintraege_bottom1, "Baumeintraege_bottom1", GetType(My.Resources.res_Ribbon_Icons), 164)
    Me.sicRibbon.ImageSource.Images.SetKeyName(164, "Baumeintraege_bottom1")
    Me.sicRibbon.ImageSource.InsertImage(My.Resources.res_Ribbon_Icons.Baumeintraege_bottom2, "Baumeintraege_bottom2", GetType(My.Resources.res_Ribbon_Icons), 165)
    Me.sicRibbon.ImageSource.Images.SetKeyName(165, "Baumeintraege_bottom2")
    Me.sicRibbon.ImageSource.InsertImage(My.Resources.res_Ribbon_Icons.Baumeintraege_left, "Baumeintraege_left", GetType(My.Resources.res_Ribbon_Icons), 166)
    Me.sicRibbon.ImageSource.Images.SetKeyName(166, "Baumeintraege_left")
    Me.sicRibbon.ImageSource.InsertImage(My.Resources.res_Ribbon_Icons.Baumeintraege_left1, "Baumeintraege_left1", GetType(My.Resources.res_Ribbon_Icons), 167)
    Me.sicRibbon.ImageSource.Images.SetKeyName(167, "Baumeintraege_left1")
    Me.sicRibbon.ImageSource.InsertImage(My.Resources.res_Ribbon_Icons.Baumeintraege_left2, "Baumeintraege_left2", GetType(My.Resources.res_Ribbon_Icons), 168)
    Me.sicRibbon.ImageSource.Images.SetKeyName(168, "Baumeintraege_left2")
    Me.sicRibbon.ImageSource.InsertImage(My.Resources.res_Ribbon_Icons.Baumeintraege_right, "Baumeintraege_right", GetType(My.Resources.res_Ribbon_Icons), 169)
    Me.sicRibbon.ImageSource.Images.SetKeyName(169, "Baumeintraege_right")
    Me.sicRibbon.ImageSource.InsertImage(My.Resources.res_Ribbon_Icons.Baumeintraege_right1, "Baumeintraege_right1", GetType(My.Resources.res_Ribbon_Icons), 170)
    Me.sicRibbon.ImageSource.Images.SetKeyName(170, "Baumeintraege_right1")
    Me.sicRibbon.ImageSource.InsertImage(My.Resources.res_Ribbon_Icons.Baumeintraege_right2, "Baumeintraege_right2", GetType(My.Resources.res_Ribbon_Icons), 171)
    Me.sicRibbon.ImageSource.Images.SetKeyName(171, "Baumeintraege_right2")
    Me.sicRibbon.ImageSource.InsertImage(My.Resources.res_Ribbon_Icons.Aendern, "Aendern", GetType(My.Resources.res_Ribbon_Icons), 172)
    Me.sicRibbon.ImageSource.Images.SetKeyName(172, "Aendern")
    Me.sicRibbon.ImageSource.InsertImage(My.Resources.res_Ribbon_Icons.Aendern1, "Aendern1", GetType(My.Resources.res_Ribbon_Icons), 173)
    Me.sicRibbon.ImageSource.Images.SetKeyName(173, "Aendern1")
    Me.sicRibbon.ImageSource.InsertImage(My.Resources.res_Ribbon_Icons.Aendern2, "Aendern2", GetType(My.Resources.res_Ribbon_Icons), 174)
    Me.sicRibbon.ImageSource.Images.SetKeyName(174, "Aendern2")
    Me.sicRibbon.ImageSource.InsertImage(My.Resources.res_Ribbon_Icons.Gis_online, "Gis_online", GetType(My.Resources.res_Ribbon_Icons), 175)
    Me.sicRibbon.ImageSource.Images.SetKeyName(175, "Gis_online")
    Me.sicRibbon.ImageSource.InsertImage(My.Resources.res_Ribbon_Icons.Gis_online1, "Gis_online1", GetType(My.Resources.res_Ribbon_Icons), 176)
    Me.sicRibbon.ImageSource.Images.SetKeyName(176, "Gis_online1")
    Me.sicRibbon.ImageSource.InsertImage(My.Resources.res_Ribbon_Icons.Gis_online2, "Gis_online2", GetType(My.Resources.res_Ribbon_Icons), 177)
    Me.sicRibbon.ImageSource.Images.SetKeyName(177, "Gis_online2")
    Me.sicRibbon.ImageSource.InsertImage(My.Resources.res_Ribbon_Icons.Havester, "Havester", GetType(My.Resources.res_Ribbon_Icons), 178)
    Me.sicRibbon.ImageSource.Images.SetKeyName(178, "Havester")
    Me.sicRibbon.ImageSource.InsertImage(My.Resources.res_Ribbon_Icons.Havester1, "Havester1", GetType(My.Resources.res_Ribbon_Icons), 179)
    Me.sicRibbon.ImageSource.Images.SetKeyName(179, "Havester1")
    Me.sicRibbon.ImageSource.InsertImage(My.Resources.res_Ribbon_Icons.Havester2, "Havester2", GetType(My.Resources.res_Ribbon_Icons), 180)
    Me.sicRibbon.ImageSource.Images.SetKeyName(180, "Havester2")
    Me.sicRibbon.ImageSource.InsertImage(My.Resources.res_Ribbon_Icons.Holzauswahl, "Holzauswahl", GetType(My.Resources.res_Ribbon_Icons), 181)
    Me.sicRibbon.ImageSource.Images.SetKeyName(181, "Holzauswahl")
    Me.sicRibbon.ImageSource.InsertImage(My.Resources.res_Ribbon_Icons.Holzauswahl1, "Holzauswahl1", GetType(My.Resources.res_Ribbon_Icons), 182)
    Me.sicRibbon.ImageSource.Images.SetKeyName(182, "Holzauswahl1")
    Me.sicRibbon.ImageSource.InsertImage(My.Resources.res_Ribbon_Icons.Holzauswahl2, "Holzauswahl2", GetType(My.Resources.res_Ribbon_Icons), 183)
    Me.sicRibbon.ImageSource.Images.SetKeyName(183, "Holzauswahl2")
    Me.sicRibbon.ImageSource.InsertImage(My.Resources.res_Ribbon_Icons.Losubersicht, "Losubersicht", GetType(My.Resources.res_Ribbon_Icons), 184)
    Me.sicRibbon.ImageSource.Images.SetKeyName(184, "Losubersicht")
    Me.sicRibbon.ImageSource.InsertImage(My.Resources.res_Ribbon_Icons.Losubersicht1, "Losubersicht1", GetType(My.Resources.res_Ribbon_Icons), 185)
    Me.sicRibbon.ImageSource.Images.SetKeyName(185, "Losubersicht1")
    Me.sicRibbon.ImageSource.InsertImage(My.Resources.res_Ribbon_Icons.Losubersicht2, "Losubersicht2", GetType(My.Resources.res_Ribbon_Icons), 186)
    Me.sicRibbon.ImageSource.Images.SetKeyName(186, "Losubersicht2")
    Me.sicRibbon.ImageSource.InsertImage(My.Resources.res_Ribbon_Icons.Polterverwaltung, "Polterverwaltung", GetType(My.Resources.res_Ribbon_Icons), 187)
    Me.sicRibbon.ImageSource.Images.SetKeyName(187, "Polterverwaltung")
    Me.sicRibbon.ImageSource.InsertImage(My.Resources.res_Ribbon_Icons.Polterverwaltung1, "Polterverwaltung1", GetType(My.Resources.res_Ribbon_Icons), 188)
    Me.sicRibbon.ImageSource.Images.SetKeyName(188, "Polterverwaltung1")
    Me.sicRibbon.ImageSource.InsertImage(My.Resources.res_Ribbon_Icons.Polterverwaltung2, "Polterverwaltung2", GetType(My.Resources.res_Ribbon_Icons), 189)
    Me.sicRibbon.ImageSource.Images.SetKeyName(189, "Polterverwaltung2")
    Me.sicRibbon.ImageSource.InsertImage(My.Resources.res_Ribbon_Icons.Storno, "Storno", GetType(My.Resources.res_Ribbon_Icons), 190)
    Me.sicRibbon.ImageSource.Images.SetKeyName(190, "Storno")
    Me.sicRibbon.ImageSource.InsertImage(My.Resources.res_Ribbon_Icons.Storno1, "Storno1", GetType(My.Resources.res_Ribbon_Icons), 191)
    Me.sicRibbon.ImageSource.Images.SetKeyName(191, "Storno1")
    Me.sicRibbon.ImageSource.InsertImage(My.Resources.res_Ribbon_Icons.Storno2, "Storno2", GetType(My.Resources.res_Ribbon_Icons), 192)
    Me.sicRibbon.ImageSource.Images.SetKeyName(192, "Storno2")
    Me.sicRibbon.ImageSource.InsertImage(My.Resources.res_Ribbon_Icons.Zwischenablage, "Zwischenablage", GetType(My.Resources.res_Ribbon_Icons), 193)
    Me.sicRibbon.ImageSource.Images.SetKeyName(193, "Zwischenablage")
    Me.sicRibbon.ImageSource.InsertImage(My.Resources.res_Ribbon_Icons.Zwischenablage1, "Zwischenablage1", GetType(My.Resources.res_Ribbon_Icons), 194)
    Me.sicRibbon.ImageSource.Images.SetKeyName(194, "Zwischenablage1")
    Me.sicRibbon.ImageSource.InsertImage(My.Resources.res_Ribbon_Icons.Zwischenablage2, "Zwischenablage2", GetType(My.Resources.res_Ribbon_Icons), 195)
    Me.sicRibbon.ImageSource.Images.SetKeyName(195, "Zwischenablage2")
    Me.sicRibbon.ImageSource.InsertImage(My.Resources.res_Ribbon_Icons.Eldat_export, "Eldat_export", GetType(My.Resources.res_Ribbon_Icons), 196)
    Me.sicRibbon.ImageSource.Images.SetKeyName(196, "Eldat_export")
    Me.sicRibbon.ImageSource.InsertImage(My.Resources.res_Ribbon_Icons.Eldat_export1, "Eldat_export1", GetType(My.Resources.res_Ribbon_Icons), 197)
    Me.sicRibbon.ImageSource.Images.SetKeyName(197, "Eldat_export1")
    Me.sicRibbon.ImageSource.InsertImage(My.Resources.res_Ribbon_Icons.Eldat_export2, "Eldat_export2", GetType(My.Resources.res_Ribbon_Icons), 198)
    Me.sicRibbon.ImageSource.Images.SetKeyName(198, "Eldat_export2")
    Me.sicRibbon.ImageSource.InsertImage(My.Resources.res_Ribbon_Icons.Eldat_import, "Eldat_import", GetType(My.Resources.res_Ribbon_Icons), 199)
    Me.sicRibbon.ImageSource.Images.SetKeyName(199, "Eldat_import")
    Me.sicRibbon.ImageSource.InsertImage(My.Resources.res_Ribbon_Icons.Eldat_import1, "Eldat_import1", GetType(My.Resources.res_Ribbon_Icons), 200)
    Me.sicRibbon.ImageSource.Images.SetKeyName(200, "Eldat_import1")
    Me.sicRibbon.ImageSource.InsertImage(My.Resources.res_Ribbon_Icons.Eldat_import2, "Eldat_import2", GetType(My.Resources.res_Ribbon_Icons), 201)
    Me.sicRibbon.ImageSource.Images.SetKeyName(201, "Eldat_import2")
    Me.sicRibbon.ImageSource.InsertImage(My.Resources.res_Ribbon_Icons.GPX_Format, "GPX_Format", GetType(My.Resources.res_Ribbon_Icons), 202)
    Me.sicRibbon.ImageSource.Images.SetKeyName(202, "GPX_Format")
    Me.sicRibbon.ImageSource.InsertImage(My.Resources.res_Ribbon_Icons.GPX_Format1, "GPX_Format1", GetType(My.Resources.res_Ribbon_Icons), 203)
    Me.sicRibbon.ImageSource.Images.SetKeyName(203, "GPX_Format1")
    Me.sicRibbon.ImageSource.InsertImage(My.Resources.res_Ribbon_Icons.GPX_Format2, "GPX_Format2", GetType(My.Resources.res_Ribbon_Icons), 204)
    Me.sicRibbon.ImageSource.Images.SetKeyName(204, "GPX_Format2")
    Me.sicRibbon.ImageSource.InsertImage(My.Resources.res_Ribbon_Icons.Position_ubernehmen, "Position_ubernehmen", GetType(My.Resources.res_Ribbon_Icons), 205)
    Me.sicRibbon.ImageSource.Images.SetKeyName(205, "Position_ubernehmen")
    Me.sicRibbon.ImageSource.InsertImage(My.Resources.res_Ribbon_Icons.Position_ubernehmen1, "Position_ubernehmen1", GetType(My.Resources.res_Ribbon_Icons), 206)
    Me.sicRibbon.ImageSource.Images.SetKeyName(206, "Position_ubernehmen1")
    Me.sicRibbon.ImageSource.InsertImage(My.Resources.res_Ribbon_Icons.Position_ubernehmen2, "Position_ubernehmen2", GetType(My.Resources.res_Ribbon_Icons), 207)
    Me.sicRibbon.ImageSource.Images.SetKeyName(207, "Position_ubernehmen2")
    Me.sicRibbon.ImageSource.InsertImage(My.Resources.res_Ribbon_Icons.Schnellerfassung_Excel, "Schnellerfassung_Excel", GetType(My.Resources.res_Ribbon_Icons), 208)
    Me.sicRibbon.ImageSource.Images.SetKeyName(208, "Schnellerfassung_Excel")
    Me.sicRibbon.ImageSource.InsertImage(My.Resources.res_Ribbon_Icons.Schnellerfassung_Excel1, "Schnellerfassung_Excel1", GetType(My.Resources.res_Ribbon_Icons), 209)
    Me.sicRibbon.ImageSource.Images.SetKeyName(209, "Schnellerfassung_Excel1")
    Me.sicRibbon.ImageSource.InsertImage(My.Resources.res_Ribbon_Icons.Schnellerfassung_Excel2, "Schnellerfassung_Excel2", GetType(My.Resources.res_Ribbon_Icons), 210)
    Me.sicRibbon.ImageSource.Images.SetKeyName(210, "Schnellerfassung_Excel2")
    Me.sicRibbon.ImageSource.InsertImage(My.Resources.res_Ribbon_Icons.Sollmenge_Lieferplan, "Sollmenge_Lieferplan", GetType(My.Resources.res_Ribbon_Icons), 211)
    Me.sicRibbon.ImageSource.Images.SetKeyName(211, "Sollmenge_Lieferplan")
    Me.sicRibbon.ImageSource.InsertImage(My.Resources.res_Ribbon_Icons.Sollmenge_Lieferplan1, "Sollmenge_Lieferplan1", GetType(My.Resources.res_Ribbon_Icons), 212)
    Me.sicRibbon.ImageSource.Images.SetKeyName(212, "Sollmenge_Lieferplan1")
    Me.sicRibbon.ImageSource.InsertImage(My.Resources.res_Ribbon_Icons.Sollmenge_Lieferplan2, "Sollmenge_Lieferplan2", GetType(My.Resources.res_Ribbon_Icons), 213)
    Me.sicRibbon.ImageSource.Images.SetKeyName(213, "Sollmenge_Lieferplan2")
    Me.sicRibbon.ImageSource.InsertImage(My.Resources.res_Ribbon_Icons.Abschluss_Transfer, "Abschluss_Transfer", GetType(My.Resources.res_Ribbon_Icons), 214)
    Me.sicRibbon.ImageSource.Images.SetKeyName(214, "Abschluss_Transfer")
    Me.sicRibbon.ImageSource.InsertImage(My.Resources.res_Ribbon_Icons.Abschluss_Transfer1, "Abschluss_Transfer1", GetType(My.Resources.res_Ribbon_Icons), 215)
    Me.sicRibbon.ImageSource.Images.SetKeyName(215, "Abschluss_Transfer1")
    Me.sicRibbon.ImageSource.InsertImage(My.Resources.res_Ribbon_Icons.Abschluss_Transfer2, "Abschluss_Transfer2", GetType(My.Resources.res_Ribbon_Icons), 216)
    Me.sicRibbon.ImageSource.Images.SetKeyName(216, "Abschluss_Transfer2")
    Me.sicRibbon.ImageSource.InsertImage(My.Resources.res_Ribbon_Icons.Berichts_Ausdruck, "Berichts_Ausdruck", GetType(My.Resources.res_Ribbon_Icons), 217)
    Me.sicRibbon.ImageSource.Images.SetKeyName(217, "Berichts_Ausdruck")
    Me.sicRibbon.ImageSource.InsertImage(My.Resources.res_Ribbon_Icons.Berichts_Ausdruck1, "Berichts_Ausdruck1", GetType(My.Resources.res_Ribbon_Icons), 218)
    Me.sicRibbon.ImageSource.Images.SetKeyName(218, "Berichts_Ausdruck1")
    Me.sicRibbon.ImageSource.InsertImage(My.Resources.res_Ribbon_Icons.Berichts_Ausdruck2, "Berichts_Ausdruck2", GetType(My.Resources.res_Ribbon_Icons), 219)
    Me.sicRibbon.ImageSource.Images.SetKeyName(219, "Berichts_Ausdruck2")
    Me.sicRibbon.ImageSource.InsertImage(My.Resources.res_Ribbon_Icons.Bezahltsetzen, "Bezahltsetzen", GetType(My.Resources.res_Ribbon_Icons), 220)
    Me.sicRibbon.ImageSource.Images.SetKeyName(220, "Bezahltsetzen")
    Me.sicRibbon.ImageSource.InsertImage(My.Resources.res_Ribbon_Icons.Bezahltsetzen1, "Bezahltsetzen1", GetType(My.Resources.res_Ribbon_Icons), 221)
    Me.sicRibbon.ImageSource.Images.SetKeyName(221, "Bezahltsetzen1")
    Me.sicRibbon.ImageSource.InsertImage(My.Resources.res_Ribbon_Icons.Bezahltsetzen2, "Bezahltsetzen2", GetType(My.Resources.res_Ribbon_Icons), 222)
    Me.sicRibbon.ImageSource.Images.SetKeyName(222, "Bezahltsetzen2")
    Me.sicRibbon.ImageSource.InsertImage(My.Resources.res_Ribbon_Icons.Dokument_per_Mail, "Dokument_per_Mail", GetType(My.Resources.res_Ribbon_Icons), 223)
    Me.sicRibbon.ImageSource.Images.SetKeyName(223, "Dokument_per_Mail")
    Me.sicRibbon.ImageSource.InsertImage(My.Resources.res_Ribbon_Icons.Dokument_per_Mail1, "Dokument_per_Mail1", GetType(My.Resources.res_Ribbon_Icons), 224)
    Me.sicRibbon.ImageSource.Images.SetKeyName(224, "Dokument_per_Mail1")
    Me.sicRibbon.ImageSource.InsertImage(My.Resources.res_Ribbon_Icons.Dokument_per_Mail2, "Dokument_per_Mail2", GetType(My.Resources.res_Ribbon_Icons), 225)
    Me.sicRibbon.ImageSource.Images.SetKeyName(225, "Dokument_per_Mail2")
    Me.sicRibbon.ImageSource.InsertImage(My.Resources.res_Ribbon_Icons.Druck, "Druck", GetType(My.Resources.res_Ribbon_Icons), 226)
    Me.sicRibbon.ImageSource.Images.SetKeyName(226, "Druck")
    Me.sicRibbon.ImageSource.InsertImage(My.Resources.res_Ribbon_Icons.Druck1, "Druck1", GetType(My.Resources.res_Ribbon_Icons), 227)
    Me.sicRibbon.ImageSource.Images.SetKeyName(227, "Druck1")
    Me.sicRibbon.ImageSource.InsertImage(My.Resources.res_Ribbon_Icons.Druck2, "Druck2", GetType(My.Resources.res_Ribbon_Icons), 228)
    Me.sicRibbon.ImageSource.Images.SetKeyName(228, "Druck2")
    Me.sicRibbon.ImageSource.InsertImage(My.Resources.res_Ribbon_Icons.Probedruck, "Probedruck", GetType(My.Resources.res_Ribbon_Icons), 229)
    Me.sicRibbon.ImageSource.Images.SetKeyName(229, "Probedruck")
    Me.sicRibbon.ImageSource.InsertImage(My.Resources.res_Ribbon_Icons.Probedruck1, "Probedruck1", GetType(My.Resources.res_Ribbon_Icons), 230)
    Me.sicRibbon.ImageSource.Images.SetKeyName(230, "Probedruck1")
    Me.sicRibbon.ImageSource.InsertImage(My.Resources.res_Ribbon_Icons.Probedruck2, "Probedruck2", GetType(My.Resources.res_Ribbon_Icons), 231)
    Me.sicRibbon.ImageSource.Images.SetKeyName(231, "Probedruck2")
    Me.sicRibbon.ImageSource.InsertImage(My.Resources.res_Ribbon_Icons.Rücksetzung, "Rücksetzung", GetType(My.Resources.res_Ribbon_Icons), 232)
    Me.sicRibbon.ImageSource.Images.SetKeyName(232, "Rücksetzung")
    Me.sicRibbon.ImageSource.InsertImage(My.Resources.res_Ribbon_Icons.Rücksetzung1, "Rücksetzung1", GetType(My.Resources.res_Ribbon_Icons), 233)
    Me.sicRibbon.ImageSource.Images.SetKeyName(233, "Rücksetzung1")
    Me.sicRibbon.ImageSource.InsertImage(My.Resources.res_Ribbon_Icons.Rücksetzung2, "Rücksetzung2", GetType(My.Resources.res_Ribbon_Icons), 234)
    Me.sicRibbon.ImageSource.Images.SetKeyName(234, "Rücksetzung2")
    Me.sicRibbon.ImageSource.InsertImage(My.Resources.res_Ribbon_Icons.Stapelrechnung, "Stapelrechnung", GetType(My.Resources.res_Ribbon_Icons), 235)
    Me.sicRibbon.ImageSource.Images.SetKeyName(235, "Stapelrechnung")
    Me.sicRibbon.ImageSource.InsertImage(My.Resources.res_Ribbon_Icons.Stapelrechnung1, "Stapelrechnung1", GetType(My.Resources.res_Ribbon_Icons), 236)
    Me.sicRibbon.ImageSource.Images.SetKeyName(236, "Stapelrechnung1")
    Me.sicRibbon.ImageSource.InsertImage(My.Resources.res_Ribbon_Icons.Stapelrechnung2, "Stapelrechnung2", GetType(My.Resources.res_Ribbon_Icons), 237)
    Me.sicRibbon.ImageSource.Images.SetKeyName(237, "Stapelrechnung2")
    Me.sicRibbon.ImageSource.InsertImage(My.Resources.res_Ribbon_Icons.Wiederholungsdruck, "Wiederholungsdruck", GetType(My.Resources.res_Ribbon_Icons), 238)
    Me.sicRibbon.ImageSource.Images.SetKeyName(238, "Wiederholungsdruck")
    Me.sicRibbon.ImageSource.InsertImage(My.Resources.res_Ribbon_Icons.Wiederholungsdruck1, "Wiederholungsdruck1", GetType(My.Resources.res_Ribbon_Icons), 239)
    Me.sicRibbon.ImageSource.Images.SetKeyName(239, "Wiederholungsdruck1")
    Me.sicRibbon.ImageSource.InsertImage(My.Resources.res_Ribbon_Icons.Wiederholungsdruck2, "Wiederholungsdruck2", GetType(My.Resources.res_Ribbon_Icons), 240)
    Me.sicRibbon.ImageSource.Images.SetKeyName(240, "Wiederholungsdruck2")
    Me.sicRibbon.ImageSource.InsertImage(My.Resources.res_Ribbon_Icons.Angebot, "Angebot", GetType(My.Resources.res_Ribbon_Icons), 241)
    Me.sicRibbon.ImageSource.Images.SetKeyName(241, "Angebot")
    Me.sicRibbon.ImageSource.InsertImage(My.Resources.res_Ribbon_Icons.Angebot1, "Angebot1", GetType(My.Resources.res_Ribbon_Icons), 242)
    Me.sicRibbon.ImageSource.Images.SetKeyName(242, "Angebot1")
    Me.sicRibbon.ImageSource.InsertImage(My.Resources.res_Ribbon_Icons.Angebot2, "Angebot2", GetType(My.Resources.res_Ribbon_Icons), 243)
    Me.sicRibbon.ImageSource.Images.SetKeyName(243, "Angebot2")
    Me.sicRibbon.ImageSource.InsertImage(My.Resources.res_Ribbon_Icons.Artikelrechnung, "Artikelrechnung", GetType(My.Resources.res_Ribbon_Icons), 244)
    Me.sicRibbon.ImageSource.Images.SetKeyName(244, "Artikelrechnung")
    Me.sicRibbon.ImageSource.InsertImage(My.Resources.res_Ribbon_Icons.Artikelrechnung1, "Artikelrechnung1", GetType(My.Resources.res_Ribbon_Icons), 245)
    Me.sicRibbon.ImageSource.Images.SetKeyName(245, "Artikelrechnung1")
    Me.sicRibbon.ImageSource.InsertImage(My.Resources.res_Ribbon_Icons.Artikelrechnung2, "Artikelrechnung2", GetType(My.Resources.res_Ribbon_Icons), 246)
    Me.sicRibbon.ImageSource.Images.SetKeyName(246, "Artikelrechnung2")
    Me.sicRibbon.ImageSource.InsertImage(My.Resources.res_Ribbon_Icons.Holz_und_Artikelrechnung, "Holz_und_Artikelrechnung", GetType(My.Resources.res_Ribbon_Icons), 247)
    Me.sicRibbon.ImageSource.Images.SetKeyName(247, "Holz_und_Artikelrechnung")
    Me.sicRibbon.ImageSource.InsertImage(My.Resources.res_Ribbon_Icons.Holz_und_Artikelrechnung1, "Holz_und_Artikelrechnung1", GetType(My.Resources.res_Ribbon_Icons), 248)
    Me.sicRibbon.ImageSource.Images.SetKeyName(248, "Holz_und_Artikelrechnung1")
    Me.sicRibbon.ImageSource.InsertImage(My.Resources.res_Ribbon_Icons.Holz_und_Artikelrechnung2, "Holz_und_Artikelrechnung2", GetType(My.Resources.res_Ribbon_Icons), 249)
    Me.sicRibbon.ImageSource.Images.SetKeyName(249, "Holz_und_Artikelrechnung2")
    Me.sicRibbon.ImageSource.InsertImage(My.Resources.res_Ribbon_Icons.Holzrechnung, "Holzrechnung", GetType(My.Resources.res_Ribbon_Icons), 250)
    Me.sicRibbon.ImageSource.Images.SetKeyName(250, "Holzrechnung")
    Me.sicRibbon.ImageSource.InsertImage(My.Resources.res_Ribbon_Icons.Holzrechnung1, "Holzrechnung1", GetType(My.Resources.res_Ribbon_Icons), 251)
    Me.sicRibbon.ImageSource.Images.SetKeyName(251, "Holzrechnung1")
    Me.sicRibbon.ImageSource.InsertImage(My.Resources.res_Ribbon_Icons.Holzrechnung2, "Holzrechnung2", GetType(My.Resources.res_Ribbon_Icons), 252)
    Me.sicRibbon.ImageSource.Images.SetKeyName(252, "Holzrechnung2")
    Me.sicRibbon.ImageSource.InsertImage(My.Resources.res_Ribbon_Icons.Start_ueber_Adresse, "Start_ueber_Adresse", GetType(My.Resources.res_Ribbon_Icons), 253)
    Me.sicRibbon.ImageSource.Images.SetKeyName(253, "Start_ueber_Adresse")
    Me.sicRibbon.ImageSource.InsertImage(My.Resources.res_Ribbon_Icons.Start_ueber_Adresse1, "Start_ueber_Adresse1", GetType(My.Resources.res_Ribbon_Icons), 254)
    Me.sicRibbon.ImageSource.Images.SetKeyName(254, "Start_ueber_Adresse1")
    Me.sicRibbon.ImageSource.InsertImage(My.Resources.res_Ribbon_Icons.Start_ueber_Adresse2, "Start_ueber_Adresse2", GetType(My.Resources.res_Ribbon_Icons), 255)
    Me.sicRibbon.ImageSource.Images.SetKeyName(255, "Start_ueber_Adresse2")
    Me.sicRibbon.ImageSource.InsertImage(My.Resources.res_Ribbon_Icons.Start_ueber_Holz, "Start_ueber_Holz", GetType(My.Resources.res_Ribbon_Icons), 256)
    Me.sicRibbon.ImageSource.Images.SetKeyName(256, "Start_ueber_Holz")
    Me.sicRibbon.ImageSource.InsertImage(My.Resources.res_Ribbon_Icons.Start_ueber_Holz1, "Start_ueber_Holz1", GetType(My.Resources.res_Ribbon_Icons), 257)
    Me.sicRibbon.ImageSource.Images.SetKeyName(257, "Start_ueber_Holz1")
    Me.sicRibbon.ImageSource.InsertImage(My.Resources.res_Ribbon_Icons.Start_ueber_Holz2, "Start_ueber_Holz2", GetType(My.Resources.res_Ribbon_Icons), 258)
    Me.sicRibbon.ImageSource.Images.SetKeyName(258, "Start_ueber_Holz2")
    Me.sicRibbon.ImageSource.InsertImage(My.Resources.res_Ribbon_Icons._or, "_or", GetType(My.Resources.res_Ribbon_Icons), 259)
    Me.sicRibbon.ImageSource.Images.SetKeyName(259, "_or")
    Me.sicRibbon.ImageSource.InsertImage(My.Resources.res_Ribbon_Icons._or1, "_or1", GetType(My.Resources.res_Ribbon_Icons), 260)
    Me.sicRibbon.ImageSource.Images.SetKeyName(260, "_or1")
    Me.sicRibbon.ImageSource.InsertImage(My.Resources.res_Ribbon_Icons._or2, "_or2", GetType(My.Resources.res_Ribbon_Icons), 261)
    Me.sicRibbon.ImageSource.Images.SetKeyName(261, "_or2")
    Me.sicRibbon.ImageSource.InsertImage(My.Resources.res_Ribbon_Icons.action, "action", GetType(My.Resources.res_Ribbon_Icons), 262)
    Me.sicRibbon.ImageSource.Images.SetKeyName(262, "action")
    Me.sicRibbon.ImageSource.InsertImage(My.Resources.res_Ribbon_Icons.action1, "action1", GetType(My.Resources.res_Ribbon_Icons), 263)
    Me.sicRibbon.ImageSource.Images.SetKeyName(263, "action1")
    Me.sicRibbon.ImageSource.InsertImage(My.Resources.res_Ribbon_Icons.action2, "action2", GetType(My.Resources.res_Ribbon_Icons), 264)
    Me.sicRibbon.ImageSource.Images.SetKeyName(264, "action2")
    Me.sicRibbon.ImageSource.InsertImage(My.Resources.res_Ribbon_Icons.Alle_Polter_anzeigen, "Alle_Polter_anzeigen", GetType(My.Resources.res_Ribbon_Icons), 265)
    Me.sicRibbon.ImageSource.Images.SetKeyName(265, "Alle_Polter_anzeigen")
    Me.sicRibbon.ImageSource.InsertImage(My.Resources.res_Ribbon_Icons.Alle_Polter_anzeigen1, "Alle_Polter_anzeigen1", GetType(My.Resources.res_Ribbon_Icons), 266)
    Me.sicRibbon.ImageSource.Images.SetKeyName(266, "Alle_Polter_anzeigen1")
    Me.sicRibbon.ImageSource.InsertImage(My.Resources.res_Ribbon_Icons.Alle_Polter_anzeigen2, "Alle_Polter_anzeigen2", GetType(My.Resources.res_Ribbon_Icons), 267)
    Me.sicRibbon.ImageSource.Images.SetKeyName(267, "Alle_Polter_anzeigen2")
    Me.sicRibbon.ImageSource.InsertImage(My.Resources.res_Ribbon_Icons.Anhang_loeschen, "Anhang_loeschen", GetType(My.Resources.res_Ribbon_Icons), 268)
    Me.sicRibbon.ImageSource.Images.SetKeyName(268, "Anhang_loeschen")
    Me.sicRibbon.ImageSource.InsertImage(My.Resources.res_Ribbon_Icons.Anhang_loeschen1, "Anhang_loeschen1", GetType(My.Resources.res_Ribbon_Icons), 269)
    Me.sicRibbon.ImageSource.Images.SetKeyName(269, "Anhang_loeschen1")
    Me.sicRibbon.ImageSource.InsertImage(My.Resources.res_Ribbon_Icons.Anhang_loeschen2, "Anhang_loeschen2", GetType(My.Resources.res_Ribbon_Icons), 270)
    Me.sicRibbon.ImageSource.Images.SetKeyName(270, "Anhang_loeschen2")
    Me.sicRibbon.ImageSource.InsertImage(My.Resources.res_Ribbon_Icons.Anhang_neuer, "Anhang_neuer", GetType(My.Resources.res_Ribbon_Icons), 271)
    Me.sicRibbon.ImageSource.Images.SetKeyName(271, "Anhang_neuer")
    Me.sicRibbon.ImageSource.InsertImage(My.Resources.res_Ribbon_Icons.Anhang_neuer1, "Anhang_neuer1", GetType(My.Resources.res_Ribbon_Icons), 272)
    Me.sicRibbon.ImageSource.Images.SetKeyName(272, "Anhang_neuer1")
    Me.sicRibbon.ImageSource.InsertImage(My.Resources.res_Ribbon_Icons.Anhang_Neuer2, "Anhang_Neuer2", GetType(My.Resources.res_Ribbon_Icons), 273)
    Me.sicRibbon.ImageSource.Images.SetKeyName(273, "Anhang_Neuer2")
    Me.sicRibbon.ImageSource.InsertImage(My.Resources.res_Ribbon_Icons.Anhang_oeffnen, "Anhang_oeffnen", GetType(My.Resources.res_Ribbon_Icons), 274)
    Me.sicRibbon.ImageSource.Images.SetKeyName(274, "Anhang_oeffnen")
    Me.sicRibbon.ImageSource.InsertImage(My.Resources.res_Ribbon_Icons.Anhang_oeffnen1, "Anhang_oeffnen1", GetType(My.Resources.res_Ribbon_Icons), 275)
    Me.sicRibbon.ImageSource.Images.SetKeyName(275, "Anhang_oeffnen1")
    Me.sicRibbon.ImageSource.InsertImage(My.Resources.res_Ribbon_Icons.Anhang_oeffnen2, "Anhang_oeffnen2", GetType(My.Resources.res_Ribbon_Icons), 276)
    Me.sicRibbon.ImageSource.Images.SetKeyName(276, "Anhang_oeffnen2")
    Me.sicRibbon.ImageSource.InsertImage(My.Resources.res_Ribbon_Icons.anrufen, "anrufen", GetType(My.Resources.res_Ribbon_Icons), 277)
    Me.sicRibbon.ImageSource.Images.SetKeyName(277, "anrufen")
    Me.sicRibbon.ImageSource.InsertImage(My.Resources.res_Ribbon_Icons.anrufen1, "anrufen1", GetType(My.Resources.res_Ribbon_Icons), 278)
    Me.sicRibbon.ImageSource.Images.SetKeyName(278, "anrufen1")
    Me.sicRibbon.ImageSource.InsertImage(My.Resources.res_Ribbon_Icons.anrufen2, "anrufen2", GetType(My.Resources.res_Ribbon_Icons), 279)
    Me.sicRibbon.ImageSource.Images.SetKeyName(279, "anrufen2")
    Me.sicRibbon.ImageSource.InsertImage(My.Resources.res_Ribbon_Icons.Artikelauswahl, "Artikelauswahl", GetType(My.Resources.res_Ribbon_Icons), 280)
    Me.sicRibbon.ImageSource.Images.SetKeyName(280, "Artikelauswahl")
    Me.sicRibbon.ImageSource.InsertImage(My.Resources.res_Ribbon_Icons.Artikelauswahl1, "Artikelauswahl1", GetType(My.Resources.res_Ribbon_Icons), 281)
    Me.sicRibbon.ImageSource.Images.SetKeyName(281, "Artikelauswahl1")
    Me.sicRibbon.ImageSource.InsertImage(My.Resources.res_Ribbon_Icons.Artikelauswahl2, "Artikelauswahl2", GetType(My.Resources.res_Ribbon_Icons), 282)
    Me.sicRibbon.ImageSource.Images.SetKeyName(282, "Artikelauswahl2")
    Me.sicRibbon.ImageSource.InsertImage(My.Resources.res_Ribbon_Icons.auflegen, "auflegen", GetType(My.Resources.res_Ribbon_Icons), 283)
    Me.sicRibbon.ImageSource.Images.SetKeyName(283, "auflegen")
    Me.sicRibbon.ImageSource.InsertImage(My.Resources.res_Ribbon_Icons.auflegen1, "auflegen1", GetType(My.Resources.res_Ribbon_Icons), 284)
    Me.sicRibbon.ImageSource.Images.SetKeyName(284, "auflegen1")
    Me.sicRibbon.ImageSource.InsertImage(My.Resources.res_Ribbon_Icons.auflegen2, "auflegen2", GetType(My.Resources.res_Ribbon_Icons), 285)
    Me.sicRibbon.ImageSource.Images.SetKeyName(285, "auflegen2")
    Me.sicRibbon.ImageSource.InsertImage(My.Resources.res_Ribbon_Icons.bearbeiten_neu, "bearbeiten_neu", GetType(My.Resources.res_Ribbon_Icons), 286)
    Me.sicRibbon.ImageSource.Images.SetKeyName(286, "bearbeiten_neu")
    Me.sicRibbon.ImageSource.InsertImage(My.Resources.res_Ribbon_Icons.bearbeiten_neu1, "bearbeiten_neu1", GetType(My.Resources.res_Ribbon_Icons), 287)
    Me.sicRibbon.ImageSource.Images.SetKeyName(287, "bearbeiten_neu1")
    Me.sicRibbon.ImageSource.InsertImage(My.Resources.res_Ribbon_Icons.bearbeiten_neu2, "bearbeiten_neu2", GetType(My.Resources.res_Ribbon_Icons), 288)
    Me.sicRibbon.ImageSource.Images.SetKeyName(288, "bearbeiten_neu2")
    Me.sicRibbon.ImageSource.InsertImage(My.Resources.res_Ribbon_Icons.delete_line, "delete_line", GetType(My.Resources.res_Ribbon_Icons), 289)
    Me.sicRibbon.ImageSource.Images.SetKeyName(289, "delete_line")
    Me.sicRibbon.ImageSource.InsertImage(My.Resources.res_Ribbon_Icons.delete_line1, "delete_line1", GetType(My.Resources.res_Ribbon_Icons), 290)
    Me.sicRibbon.ImageSource.Images.SetKeyName(290, "delete_line1")
    Me.sicRibbon.ImageSource.InsertImage(My.Resources.res_Ribbon_Icons.delete_line2, "delete_line2", GetType(My.Resources.res_Ribbon_Icons), 291)
    Me.sicRibbon.ImageSource.Images.SetKeyName(291, "delete_line2")
    Me.sicRibbon.ImageSource.InsertImage(My.Resources.res_Ribbon_Icons.dialog_ok, "dialog_ok", GetType(My.Resources.res_Ribbon_Icons), 292)
    Me.sicRibbon.ImageSource.Images.SetKeyName(292, "dialog_ok")
    Me.sicRibbon.ImageSource.InsertImage(My.Resources.res_Ribbon_Icons.dialog_ok1, "dialog_ok1", GetType(My.Resources.res_Ribbon_Icons), 293)
    Me.sicRibbon.ImageSource.Images.SetKeyName(293, "dialog_ok1")
    Me.sicRibbon.ImageSource.InsertImage(My.Resources.res_Ribbon_Icons.dialog_ok2, "dialog_ok2", GetType(My.Resources.res_Ribbon_Icons), 294)
    Me.sicRibbon.ImageSource.Images.SetKeyName(294, "dialog_ok2")
    Me.sicRibbon.ImageSource.InsertImage(My.Resources.res_Ribbon_Icons.Endpunkt, "Endpunkt", GetType(My.Resources.res_Ribbon_Icons), 295)
    Me.sicRibbon.ImageSource.Images.SetKeyName(295, "Endpunkt")
    Me.sicRibbon.ImageSource.InsertImage(My.Resources.res_Ribbon_Icons.Endpunkt1, "Endpunkt1", GetType(My.Resources.res_Ribbon_Icons), 296)
    Me.sicRibbon.ImageSource.Images.SetKeyName(296, "Endpunkt1")
    Me.sicRibbon.ImageSource.InsertImage(My.Resources.res_Ribbon_Icons.Endpunkt2, "Endpunkt2", GetType(My.Resources.res_Ribbon_Icons), 297)
    Me.sicRibbon.ImageSource.Images.SetKeyName(297, "Endpunkt2")
    Me.sicRibbon.ImageSource.InsertImage(My.Resources.res_Ribbon_Icons.HAB, "HAB", GetType(My.Resources.res_Ribbon_Icons), 298)
    Me.sicRibbon.ImageSource.Images.SetKeyName(298, "HAB")
    Me.sicRibbon.ImageSource.InsertImage(My.Resources.res_Ribbon_Icons.HAB1, "HAB1", GetType(My.Resources.res_Ribbon_Icons), 299)
    Me.sicRibbon.ImageSource.Images.SetKeyName(299, "HAB1")
    Me.sicRibbon.ImageSource.InsertImage(My.Resources.res_Ribbon_Icons.HAB2, "HAB2", GetType(My.Resources.res_Ribbon_Icons), 300)
    Me.sicRibbon.ImageSource.Images.SetKeyName(300, "HAB2")
    Me.sicRibbon.ImageSource.InsertImage(My.Resources.res_Ribbon_Icons.insert_line, "insert_line", GetType(My.Resources.res_Ribbon_Icons), 301)
    Me.sicRibbon.ImageSource.Images.SetKeyName(301, "insert_line")
    Me.sicRibbon.ImageSource.InsertImage(My.Resources.res_Ribbon_Icons.insert_line1, "insert_line1", GetType(My.Resources.res_Ribbon_Icons), 302)
    Me.sicRibbon.ImageSource.Images.SetKeyName(302, "insert_line1")
    Me.sicRibbon.ImageSource.InsertImage(My.Resources.res_Ribbon_Icons.insert_line2, "insert_line2", GetType(My.Resources.res_Ribbon_Icons), 303)
    Me.sicRibbon.ImageSource.Images.SetKeyName(303, "insert_line2")
    Me.sicRibbon.ImageSource.InsertImage(My.Resources.res_Ribbon_Icons.Karte_speichern, "Karte_speichern", GetType(My.Resources.res_Ribbon_Icons), 304)
    Me.sicRibbon.ImageSource.Images.SetKeyName(304, "Karte_speichern")
    Me.sicRibbon.ImageSource.InsertImage(My.Resources.res_Ribbon_Icons.Karte_speichern1, "Karte_speichern1", GetType(My.Resources.res_Ribbon_Icons), 305)
    Me.sicRibbon.ImageSource.Images.SetKeyName(305, "Karte_speichern1")
    Me.sicRibbon.ImageSource.InsertImage(My.Resources.res_Ribbon_Icons.Karte_speichern2, "Karte_speichern2", GetType(My.Resources.res_Ribbon_Icons), 306)
    Me.sicRibbon.ImageSource.Images.SetKeyName(306, "Karte_speichern2")
    Me.sicRibbon.ImageSource.InsertImage(My.Resources.res_Ribbon_Icons.Kartenbereich_leeren, "Kartenbereich_leeren", GetType(My.Resources.res_Ribbon_Icons), 307)
    Me.sicRibbon.ImageSource.Images.SetKeyName(307, "Kartenbereich_leeren")
    Me.sicRibbon.ImageSource.InsertImage(My.Resources.res_Ribbon_Icons.Kartenbereich_leeren1, "Kartenbereich_leeren1", GetType(My.Resources.res_Ribbon_Icons), 308)
    Me.sicRibbon.ImageSource.Images.SetKeyName(308, "Kartenbereich_leeren1")
    Me.sicRibbon.ImageSource.InsertImage(My.Resources.res_Ribbon_Icons.Kartenbereich_leeren2, "Kartenbereich_leeren2", GetType(My.Resources.res_Ribbon_Icons), 309)
    Me.sicRibbon.ImageSource.Images.SetKeyName(309, "Kartenbereich_leeren2")
    Me.sicRibbon.ImageSource.InsertImage(My.Resources.res_Ribbon_Icons.Kartenbereich_speichern, "Kartenbereich_speichern", GetType(My.Resources.res_Ribbon_Icons), 310)
    Me.sicRibbon.ImageSource.Images.SetKeyName(310, "Kartenbereich_speichern")
    Me.sicRibbon.ImageSource.InsertImage(My.Resources.res_Ribbon_Icons.Kartenbereich_speichern1, "Kartenbereich_speichern1", GetType(My.Resources.res_Ribbon_Icons), 311)
    Me.sicRibbon.ImageSource.Images.SetKeyName(311, "Kartenbereich_speichern1")
    Me.sicRibbon.ImageSource.InsertImage(My.Resources.res_Ribbon_Icons.Kartenbereich_speichern2, "Kartenbereich_speichern2", GetType(My.Resources.res_Ribbon_Icons), 312)
    Me.sicRibbon.ImageSource.Images.SetKeyName(312, "Kartenbereich_speichern2")
    Me.sicRibbon.ImageSource.InsertImage(My.Resources.res_Ribbon_Icons.Kopfdaten, "Kopfdaten", GetType(My.Resources.res_Ribbon_Icons), 313)
    Me.sicRibbon.ImageSource.Images.SetKeyName(313, "Kopfdaten")
    Me.sicRibbon.ImageSource.InsertImage(My.Resources.res_Ribbon_Icons.Kopfdaten1, "Kopfdaten1", GetType(My.Resources.res_Ribbon_Icons), 314)
    Me.sicRibbon.ImageSource.Images.SetKeyName(314, "Kopfdaten1")
    Me.sicRibbon.ImageSource.InsertImage(My.Resources.res_Ribbon_Icons.Kopfdaten2, "Kopfdaten2", GetType(My.Resources.res_Ribbon_Icons), 315)
    Me.sicRibbon.ImageSource.Images.SetKeyName(315, "Kopfdaten2")
    Me.sicRibbon.ImageSource.InsertImage(My.Resources.res_Ribbon_Icons.Kunde, "Kunde", GetType(My.Resources.res_Ribbon_Icons), 316)
    Me.sicRibbon.ImageSource.Images.SetKeyName(316, "Kunde")
    Me.sicRibbon.ImageSource.InsertImage(My.Resources.res_Ribbon_Icons.Kunde1, "Kunde1", GetType(My.Resources.res_Ribbon_Icons), 317)
    Me.sicRibbon.ImageSource.Images.SetKeyName(317, "Kunde1")
    Me.sicRibbon.ImageSource.InsertImage(My.Resources.res_Ribbon_Icons.Kunde2, "Kunde2", GetType(My.Resources.res_Ribbon_Icons), 318)
    Me.sicRibbon.ImageSource.Images.SetKeyName(318, "Kunde2")
    Me.sicRibbon.ImageSource.InsertImage(My.Resources.res_Ribbon_Icons.Kunden_anzeigen, "Kunden_anzeigen", GetType(My.Resources.res_Ribbon_Icons), 319)
    Me.sicRibbon.ImageSource.Images.SetKeyName(319, "Kunden_anzeigen")
    Me.sicRibbon.ImageSource.InsertImage(My.Resources.res_Ribbon_Icons.Kunden_anzeigen1, "Kunden_anzeigen1", GetType(My.Resources.res_Ribbon_Icons), 320)
    Me.sicRibbon.ImageSource.Images.SetKeyName(320, "Kunden_anzeigen1")
    Me.sicRibbon.ImageSource.InsertImage(My.Resources.res_Ribbon_Icons.Kunden_anzeigen2, "Kunden_anzeigen2", GetType(My.Resources.res_Ribbon_Icons), 321)
    Me.sicRibbon.ImageSource.Images.SetKeyName(321, "Kunden_anzeigen2")
    Me.sicRibbon.ImageSource.InsertImage(My.Resources.res_Ribbon_Icons.Langbeschreibung, "Langbeschreibung", GetType(My.Resources.res_Ribbon_Icons), 322)
    Me.sicRibbon.ImageSource.Images.SetKeyName(322, "Langbeschreibung")
    Me.sicRibbon.ImageSource.InsertImage(My.Resources.res_Ribbon_Icons.Langbeschreibung1, "Langbeschreibung1", GetType(My.Resources.res_Ribbon_Icons), 323)
    Me.sicRibbon.ImageSource.Images.SetKeyName(323, "Langbeschreibung1")
    Me.sicRibbon.ImageSource.InsertImage(My.Resources.res_Ribbon_Icons.Langbeschreibung2, "Langbeschreibung2", GetType(My.Resources.res_Ribbon_Icons), 324)
    Me.sicRibbon.ImageSource.Images.SetKeyName(324, "Langbeschreibung2")
    Me.sicRibbon.ImageSource.InsertImage(My.Resources.res_Ribbon_Icons.Massart_1, "Massart_1", GetType(My.Resources.res_Ribbon_Icons), 325)
    Me.sicRibbon.ImageSource.Images.SetKeyName(325, "Massart_1")
    Me.sicRibbon.ImageSource.InsertImage(My.Resources.res_Ribbon_Icons.Massart_11, "Massart_11", GetType(My.Resources.res_Ribbon_Icons), 326)
    Me.sicRibbon.ImageSource.Images.SetKeyName(326, "Massart_11")
    Me.sicRibbon.ImageSource.InsertImage(My.Resources.res_Ribbon_Icons.Massart_12, "Massart_12", GetType(My.Resources.res_Ribbon_Icons), 327)
    Me.sicRibbon.ImageSource.Images.SetKeyName(327, "Massart_12")
    Me.sicRibbon.ImageSource.InsertImage(My.Resources.res_Ribbon_Icons.Massart_2, "Massart_2", GetType(My.Resources.res_Ribbon_Icons), 328)
    Me.sicRibbon.ImageSource.Images.SetKeyName(328, "Massart_2")
    Me.sicRibbon.ImageSource.InsertImage(My.Resources.res_Ribbon_Icons.Massart_21, "Massart_21", GetType(My.Resources.res_Ribbon_Icons), 329)
    Me.sicRibbon.ImageSource.Images.SetKeyName(329, "Massart_21")
    Me.sicRibbon.ImageSource.InsertImage(My.Resources.res_Ribbon_Icons.Massart_22, "Massart_22", GetType(My.Resources.res_Ribbon_Icons), 330)
    Me.sicRibbon.ImageSource.Images.SetKeyName(330, "Massart_22")
    Me.sicRibbon.ImageSource.InsertImage(My.Resources.res_Ribbon_Icons.Massart_3, "Massart_3", GetType(My.Resources.res_Ribbon_Icons), 331)
    Me.sicRibbon.ImageSource.Images.SetKeyName(331, "Massart_3")
    Me.sicRibbon.ImageSource.InsertImage(My.Resources.res_Ribbon_Icons.Massart_31, "Massart_31", GetType(My.Resources.res_Ribbon_Icons), 332)
    Me.sicRibbon.ImageSource.Images.SetKeyName(332, "Massart_31")
    Me.sicRibbon.ImageSource.InsertImage(My.Resources.res_Ribbon_Icons.Massart_32, "Massart_32", GetType(My.Resources.res_Ribbon_Icons), 333)
    Me.sicRibbon.ImageSource.Images.SetKeyName(333, "Massart_32")
    Me.sicRibbon.ImageSource.InsertImage(My.Resources.res_Ribbon_Icons.Massart_4, "Massart_4", GetType(My.Resources.res_Ribbon_Icons), 334)
    Me.sicRibbon.ImageSource.Images.SetKeyName(334, "Massart_4")
    Me.sicRibbon.ImageSource.InsertImage(My.Resources.res_Ribbon_Icons.Massart_41, "Massart_41", GetType(My.Resources.res_Ribbon_Icons), 335)
    Me.sicRibbon.ImageSource.Images.SetKeyName(335, "Massart_41")
    Me.sicRibbon.ImageSource.InsertImage(My.Resources.res_Ribbon_Icons.Massart_42, "Massart_42", GetType(My.Resources.res_Ribbon_Icons), 336)
    Me.sicRibbon.ImageSource.Images.SetKeyName(336, "Massart_42")
    Me.sicRibbon.ImageSource.InsertImage(My.Resources.res_Ribbon_Icons.Menge, "Menge", GetType(My.Resources.res_Ribbon_Icons), 337)
    Me.sicRibbon.ImageSource.Images.SetKeyName(337, "Menge")
    Me.sicRibbon.ImageSource.InsertImage(My.Resources.res_Ribbon_Icons.Menge1, "Menge1", GetType(My.Resources.res_Ribbon_Icons), 338)
    Me.sicRibbon.ImageSource.Images.SetKeyName(338, "Menge1")
    Me.sicRibbon.ImageSource.InsertImage(My.Resources.res_Ribbon_Icons.Menge2, "Menge2", GetType(My.Resources.res_Ribbon_Icons), 339)
    Me.sicRibbon.ImageSource.Images.SetKeyName(339, "Menge2")
    Me.sicRibbon.ImageSource.InsertImage(My.Resources.res_Ribbon_Icons.overwrite_line, "overwrite_line", GetType(My.Resources.res_Ribbon_Icons), 340)
    Me.sicRibbon.ImageSource.Images.SetKeyName(340, "overwrite_line")
    Me.sicRibbon.ImageSource.InsertImage(My.Resources.res_Ribbon_Icons.overwrite_line1, "overwrite_line1", GetType(My.Resources.res_Ribbon_Icons), 341)
    Me.sicRibbon.ImageSource.Images.SetKeyName(341, "overwrite_line1")
    Me.sicRibbon.ImageSource.InsertImage(My.Resources.res_Ribbon_Icons.overwrite_line2, "overwrite_line2", GetType(My.Resources.res_Ribbon_Icons), 342)
    Me.sicRibbon.ImageSource.Images.SetKeyName(342, "overwrite_line2")
    Me.sicRibbon.ImageSource.InsertImage(My.Resources.res_Ribbon_Icons.Preise, "Preise", GetType(My.Resources.res_Ribbon_Icons), 343)
    Me.sicRibbon.ImageSource.Images.SetKeyName(343, "Preise")
    Me.sicRibbon.ImageSource.InsertImage(My.Resources.res_Ribbon_Icons.Preise1, "Preise1", GetType(My.Resources.res_Ribbon_Icons), 344)
    Me.sicRibbon.ImageSource.Images.SetKeyName(344, "Preise1")
    Me.sicRibbon.ImageSource.InsertImage(My.Resources.res_Ribbon_Icons.Preise2, "Preise2", GetType(My.Resources.res_Ribbon_Icons), 345)
    Me.sicRibbon.ImageSource.Images.SetKeyName(345, "Preise2")
    Me.sicRibbon.ImageSource.InsertImage(My.Resources.res_Ribbon_Icons.Route_berechnen, "Route_berechnen", GetType(My.Resources.res_Ribbon_Icons), 346)
    Me.sicRibbon.ImageSource.Images.SetKeyName(346, "Route_berechnen")
    Me.sicRibbon.ImageSource.InsertImage(My.Resources.res_Ribbon_Icons.Route_berechnen1, "Route_berechnen1", GetType(My.Resources.res_Ribbon_Icons), 347)
    Me.sicRibbon.ImageSource.Images.SetKeyName(347, "Route_berechnen1")
    Me.sicRibbon.ImageSource.InsertImage(My.Resources.res_Ribbon_Icons.Route_berechnen2, "Route_berechnen2", GetType(My.Resources.res_Ribbon_Icons), 348)
    Me.sicRibbon.ImageSource.Images.SetKeyName(348, "Route_berechnen2")
    Me.sicRibbon.ImageSource.InsertImage(My.Resources.res_Ribbon_Icons.Route_loeschen, "Route_loeschen", GetType(My.Resources.res_Ribbon_Icons), 349)
    Me.sicRibbon.ImageSource.Images.SetKeyName(349, "Route_loeschen")
    Me.sicRibbon.ImageSource.InsertImage(My.Resources.res_Ribbon_Icons.Route_loeschen1, "Route_loeschen1", GetType(My.Resources.res_Ribbon_Icons), 350)
    Me.sicRibbon.ImageSource.Images.SetKeyName(350, "Route_loeschen1")
    Me.sicRibbon.ImageSource.InsertImage(My.Resources.res_Ribbon_Icons.Route_loeschen2, "Route_loeschen2", GetType(My.Resources.res_Ribbon_Icons), 351)
    Me.sicRibbon.ImageSource.Images.SetKeyName(351, "Route_loeschen2")
    Me.sicRibbon.ImageSource.InsertImage(My.Resources.res_Ribbon_Icons.Route_speichern, "Route_speichern", GetType(My.Resources.res_Ribbon_Icons), 352)
    Me.sicRibbon.ImageSource.Images.SetKeyName(352, "Route_speichern")
    Me.sicRibbon.ImageSource.InsertImage(My.Resources.res_Ribbon_Icons.Route_speichern1, "Route_speichern1", GetType(My.Resources.res_Ribbon_Icons), 353)
    Me.sicRibbon.ImageSource.Images.SetKeyName(353, "Route_speichern1")
    Me.sicRibbon.ImageSource.InsertImage(My.Resources.res_Ribbon_Icons.Route_speichern2, "Route_speichern2", GetType(My.Resources.res_Ribbon_Icons), 354)
    Me.sicRibbon.ImageSource.Images.SetKeyName(354, "Route_speichern2")
    Me.sicRibbon.ImageSource.InsertImage(My.Resources.res_Ribbon_Icons.save, "save", GetType(My.Resources.res_Ribbon_Icons), 355)
    Me.sicRibbon.ImageSource.Images.SetKeyName(355, "save")
    Me.sicRibbon.ImageSource.InsertImage(My.Resources.res_Ribbon_Icons.save1, "save1", GetType(My.Resources.res_Ribbon_Icons), 356)
    Me.sicRibbon.ImageSource.Images.SetKeyName(356, "save1")
    Me.sicRibbon.ImageSource.InsertImage(My.Resources.res_Ribbon_Icons.save2, "save2", GetType(My.Resources.res_Ribbon_Icons), 357)
    Me.sicRibbon.ImageSource.Images.SetKeyName(357, "save2")
    Me.sicRibbon.ImageSource.InsertImage(My.Resources.res_Ribbon_Icons.save_as, "save_as", GetType(My.Resources.res_Ribbon_Icons), 358)
    Me.sicRibbon.ImageSource.Images.SetKeyName(358, "save_as")
    Me.sicRibbon.ImageSource.InsertImage(My.Resources.res_Ribbon_Icons.save_as1, "save_as1", GetType(My.Resources.res_Ribbon_Icons), 359)
    Me.sicRibbon.ImageSource.Images.SetKeyName(359, "save_as1")
    Me.sicRibbon.ImageSource.InsertImage(My.Resources.res_Ribbon_Icons.save_as2, "save_as2", GetType(My.Resources.res_Ribbon_Icons), 360)
    Me.sicRibbon.ImageSource.Images.SetKeyName(360, "save_as2")
    Me.sicRibbon.ImageSource.InsertImage(My.Resources.res_Ribbon_Icons.Selektionskriterien, "Selektionskriterien", GetType(My.Resources.res_Ribbon_Icons), 361)
    Me.sicRibbon.ImageSource.Images.SetKeyName(361, "Selektionskriterien")
    Me.sicRibbon.ImageSource.InsertImage(My.Resources.res_Ribbon_Icons.Selektionskriterien1, "Selektionskriterien1", GetType(My.Resources.res_Ribbon_Icons), 362)
    Me.sicRibbon.ImageSource.Images.SetKeyName(362, "Selektionskriterien1")
    Me.sicRibbon.ImageSource.InsertImage(My.Resources.res_Ribbon_Icons.Selektionskriterien2, "Selektionskriterien2", GetType(My.Resources.res_Ribbon_Icons), 363)
    Me.sicRibbon.ImageSource.Images.SetKeyName(363, "Selektionskriterien2")
    Me.sicRibbon.ImageSource.InsertImage(My.Resources.res_Ribbon_Icons.Spalten_einstellen, "Spalten_einstellen", GetType(My.Resources.res_Ribbon_Icons), 364)
    Me.sicRibbon.ImageSource.Images.SetKeyName(364, "Spalten_einstellen")
    Me.sicRibbon.ImageSource.InsertImage(My.Resources.res_Ribbon_Icons.Spalten_einstellen1, "Spalten_einstellen1", GetType(My.Resources.res_Ribbon_Icons), 365)
    Me.sicRibbon.ImageSource.Images.SetKeyName(365, "Spalten_einstellen1")
    Me.sicRibbon.ImageSource.InsertImage(My.Resources.res_Ribbon_Icons.Spalten_einstellen2, "Spalten_einstellen2", GetType(My.Resources.res_Ribbon_Icons), 366)
    Me.sicRibbon.ImageSource.Images.SetKeyName(366, "Spalten_einstellen2")
    Me.sicRibbon.ImageSource.InsertImage(My.Resources.res_Ribbon_Icons.Speichern_und_schliessen, "Speichern_und_schliessen", GetType(My.Resources.res_Ribbon_Icons), 367)
    Me.sicRibbon.ImageSource.Images.SetKeyName(367, "Speichern_und_schliessen")
    Me.sicRibbon.ImageSource.InsertImage(My.Resources.res_Ribbon_Icons.Speichern_und_schliessen1, "Speichern_und_schliessen1", GetType(My.Resources.res_Ribbon_Icons), 368)
    Me.sicRibbon.ImageSource.Images.SetKeyName(368, "Speichern_und_schliessen1")
    Me.sicRibbon.ImageSource.InsertImage(My.Resources.res_Ribbon_Icons.Speichern_und_schliessen2, "Speichern_und_schliessen2", GetType(My.Resources.res_Ribbon_Icons), 369)
    Me.sicRibbon.ImageSource.Images.SetKeyName(369, "Speichern_und_schliessen2")
    Me.sicRibbon.ImageSource.InsertImage(My.Resources.res_Ribbon_Icons.Startpunkt, "Startpunkt", GetType(My.Resources.res_Ribbon_Icons), 370)
    Me.sicRibbon.ImageSource.Images.SetKeyName(370, "Startpunkt")
    Me.sicRibbon.ImageSource.InsertImage(My.Resources.res_Ribbon_Icons.Startpunkt1, "Startpunkt1", GetType(My.Resources.res_Ribbon_Icons), 371)
    Me.sicRibbon.ImageSource.Images.SetKeyName(371, "Startpunkt1")
    Me.sicRibbon.ImageSource.InsertImage(My.Resources.res_Ribbon_Icons.Startpunkt2, "Startpunkt2", GetType(My.Resources.res_Ribbon_Icons), 372)
    Me.sicRibbon.ImageSource.Images.SetKeyName(372, "Startpunkt2")
    Me.sicRibbon.ImageSource.InsertImage(My.Resources.res_Ribbon_Icons.Vermarktung, "Vermarktung", GetType(My.Resources.res_Ribbon_Icons), 373)
    Me.sicRibbon.ImageSource.Images.SetKeyName(373, "Vermarktung")
    Me.sicRibbon.ImageSource.InsertImage(My.Resources.res_Ribbon_Icons.Vermarktung1, "Vermarktung1", GetType(My.Resources.res_Ribbon_Icons), 374)
    Me.sicRibbon.ImageSource.Images.SetKeyName(374, "Vermarktung1")
    Me.sicRibbon.ImageSource.InsertImage(My.Resources.res_Ribbon_Icons.Vermarktung2, "Vermarktung2", GetType(My.Resources.res_Ribbon_Icons), 375)
    Me.sicRibbon.ImageSource.Images.SetKeyName(375, "Vermarktung2")
    Me.sicRibbon.ImageSource.InsertImage(My.Resources.res_Ribbon_Icons.Vertrag, "Vertrag", GetType(My.Resources.res_Ribbon_Icons), 376)
    Me.sicRibbon.ImageSource.Images.SetKeyName(376, "Vertrag")
    Me.sicRibbon.ImageSource.InsertImage(My.Resources.res_Ribbon_Icons.Vertrag1, "Vertrag1", GetType(My.Resources.res_Ribbon_Icons), 377)
    Me.sicRibbon.ImageSource.Images.SetKeyName(377, "Vertrag1")
    Me.sicRibbon.ImageSource.InsertImage(My.Resources.res_Ribbon_Icons.Vertrag2, "Vertrag2", GetType(My.Resources.res_Ribbon_Icons), 378)
    Me.sicRibbon.ImageSource.Images.SetKeyName(378, "Vertrag2")
    Me.sicRibbon.ImageSource.InsertImage(My.Resources.res_Ribbon_Icons.view, "view", GetType(My.Resources.res_Ribbon_Icons), 379)
    Me.sicRibbon.ImageSource.Images.SetKeyName(379, "view")
    Me.sicRibbon.ImageSource.InsertImage(My.Resources.res_Ribbon_Icons.view1, "view1", GetType(My.Resources.res_Ribbon_Icons), 380)
    Me.sicRibbon.ImageSource.Images.SetKeyName(380, "view1")
    Me.sicRibbon.ImageSource.InsertImage(My.Resources.res_Ribbon_Icons.view2, "view2", GetType(My.Resources.res_Ribbon_Icons), 381)
    Me.sicRibbon.ImageSource.Images.SetKeyName(381, "view2")
    Me.sicRibbon.ImageSource.InsertImage(My.Resources.res_Ribbon_Icons.Weitere_Infos16x16, "Weitere_Infos16x16", GetType(My.Resources.res_Ribbon_Icons), 382)
    Me.sicRibbon.ImageSource.Images.SetKeyName(382, "Weitere_Infos16x16")
    Me.sicRibbon.ImageSource.InsertImage(My.Resources.res_Ribbon_Icons.Weitere_Infos24x24, "Weitere_Infos24x24", GetType(My.Resources.res_Ribbon_Icons), 383)
    Me.sicRibbon.ImageSource.Images.SetKeyName(383, "Weitere_Infos24x24")
    Me.sicRibbon.ImageSource.InsertImage(My.Resources.res_Ribbon_Icons.Weitere_Infos32x32, "Weitere_Infos32x32", GetType(My.Resources.res_Ribbon_Icons), 384)
    Me.sicRibbon.ImageSource.Images.SetKeyName(384, "Weitere_Infos32x32")
    Me.sicRibbon.ImageSource.InsertImage(My.Resources.res_Ribbon_Icons.Zusatztext, "Zusatztext", GetType(My.Resources.res_Ribbon_Icons), 385)
    Me.sicRibbon.ImageSource.Images.SetKeyName(385, "Zusatztext")
    Me.sicRibbon.ImageSource.InsertImage(My.Resources.res_Ribbon_Icons.Zusatztext1, "Zusatztext1", GetType(My.Resources.res_Ribbon_Icons), 386)
    Me.sicRibbon.ImageSource.Images.SetKeyName(386, "Zusatztext1")
    Me.sicRibbon.ImageSource.InsertImage(My.Resources.res_Ribbon_Icons.Zusatztext2, "Zusatztext2", GetType(My.Resources.res_Ribbon_Icons), 387)
    Me.sicRibbon.ImageSource.Images.SetKeyName(387, "Zusatztext2")
    Me.sicRibbon.ImageSource.InsertImage(My.Resources.res_Ribbon_Icons.Filter_speichern, "Filter_speichern", GetType(My.Resources.res_Ribbon_Icons), 388)
    Me.sicRibbon.ImageSource.Images.SetKeyName(388, "Filter_speichern")
    Me.sicRibbon.ImageSource.InsertImage(My.Resources.res_Ribbon_Icons.Filter_speichern1, "Filter_speichern1", GetType(My.Resources.res_Ribbon_Icons), 389)
    Me.sicRibbon.ImageSource.Images.SetKeyName(389, "Filter_speichern1")
    Me.sicRibbon.ImageSource.InsertImage(My.Resources.res_Ribbon_Icons.Filter_speichern2, "Filter_speichern2", GetType(My.Resources.res_Ribbon_Icons), 390)
    Me.sicRibbon.ImageSource.Images.SetKeyName(390, "Filter_speichern2")
    Me.sicRibbon.ImageSource.InsertImage(My.Resources.res_Ribbon_Icons.Kombi_Modell_erstellen, "Kombi_Modell_erstellen", GetType(My.Resources.res_Ribbon_Icons), 391)
    Me.sicRibbon.ImageSource.Images.SetKeyName(391, "Kombi_Modell_erstellen")
    Me.sicRibbon.ImageSource.InsertImage(My.Resources.res_Ribbon_Icons.Kombi_Modell_erstellen1, "Kombi_Modell_erstellen1", GetType(My.Resources.res_Ribbon_Icons), 392)
    Me.sicRibbon.ImageSource.Images.SetKeyName(392, "Kombi_Modell_erstellen1")
    Me.sicRibbon.ImageSource.InsertImage(My.Resources.res_Ribbon_Icons.Kombi_Modell_erstellen2, "Kombi_Modell_erstellen2", GetType(My.Resources.res_Ribbon_Icons), 393)
    Me.sicRibbon.ImageSource.Images.SetKeyName(393, "Kombi_Modell_erstellen2")
    Me.sicRibbon.ImageSource.InsertImage(My.Resources.res_Ribbon_Icons.Spaltenauswahl, "Spaltenauswahl", GetType(My.Resources.res_Ribbon_Icons), 394)
    Me.sicRibbon.ImageSource.Images.SetKeyName(394, "Spaltenauswahl")
    Me.sicRibbon.ImageSource.InsertImage(My.Resources.res_Ribbon_Icons.Spaltenauswahl1, "Spaltenauswahl1", GetType(My.Resources.res_Ribbon_Icons), 395)
    Me.sicRibbon.ImageSource.Images.SetKeyName(395, "Spaltenauswahl1")
    Me.sicRibbon.ImageSource.InsertImage(My.Resources.res_Ribbon_Icons.Spaltenauswahl2, "Spaltenauswahl2", GetType(My.Resources.res_Ribbon_Icons), 396)
    Me.sicRibbon.ImageSource.Images.SetKeyName(396, "Spaltenauswahl2")
    Me.sicRibbon.ImageSource.InsertImage(My.Resources.res_Ribbon_Icons.Spaltenauswahl_speichern, "Spaltenauswahl_speichern", GetType(My.Resources.res_Ribbon_Icons), 397)
    Me.sicRibbon.ImageSource.Images.SetKeyName(397, "Spaltenauswahl_speichern")
    Me.sicRibbon.ImageSource.InsertImage(My.Resources.res_Ribbon_Icons.Spaltenauswahl_speichern1, "Spaltenauswahl_speichern1", GetType(My.Resources.res_Ribbon_Icons), 398)
    Me.sicRibbon.ImageSource.Images.SetKeyName(398, "Spaltenauswahl_speichern1")
    Me.sicRibbon.ImageSource.InsertImage(My.Resources.res_Ribbon_Icons.Spaltenauswahl_speichern2, "Spaltenauswahl_speichern2", GetType(My.Resources.res_Ribbon_Icons), 399)
    Me.sicRibbon.ImageSource.Images.SetKeyName(399, "Spaltenauswahl_speichern2")
    Me.sicRibbon.ParentControl = Me
    '
    'bbiPrintPreview
    '
    Me.bbiPrintPreview.Caption = "Druckvorschau"
    Me.bbiPrintPreview.Id = 7
    Me.bbiPrintPreview.ImageOptions.ImageIndex = 79
    Me.bbiPrintPreview.ImageOptions.LargeImageIndex = 81
    Me.bbiPrintPreview.Name = "bbiPrintPreview"
    '
    'bbiExport
    '
    Me.bbiExport.ActAsDropDown = True
    Me.bbiExport.ButtonStyle = DevExpress.XtraBars.BarButtonStyle.DropDown
    Me.bbiExport.Caption = "Export"
    Me.bbiExport.DropDownControl = Me.pmExport
    Me.bbiExport.Id = 8
    Me.bbiExport.ImageOptions.ImageIndex = 45
    Me.bbiExport.ImageOptions.LargeImageIndex = 47
    Me.bbiExport.Name = "bbiExport"
    '
    'pmExport
    '
    Me.pmExport.ItemLinks.Add(Me.bbiExportToPDF)
    Me.pmExport.ItemLinks.Add(Me.bbiExportToXLSX)
    Me.pmExport.ItemLinks.Add(Me.bbiExportToHTML)
    Me.pmExport.ItemLinks.Add(Me.bbiExportToText)
    Me.pmExport.ItemLinks.Add(Me.bbiExportToMHT)
    Me.pmExport.ItemLinks.Add(Me.bbiExportToXLS)
    Me.pmExport.ItemLinks.Add(Me.bbiExportToRTF)
    Me.pmExport.MenuDrawMode = DevExpress.XtraBars.MenuDrawMode.LargeImagesText
    Me.pmExport.Name = "pmExport"
    Me.pmExport.Ribbon = Me.rcMain
    '
    'bbiExportToPDF
    '
    Me.bbiExportToPDF.Caption = "Export to PDF"
    Me.bbiExportToPDF.Id = 9
    Me.bbiExportToPDF.ImageOptions.ImageIndex = 56
    Me.bbiExportToPDF.Name = "bbiExportToPDF"
    '
    'bbiExportToXLSX
    '
    Me.bbiExportToXLSX.Caption = "Export to XLSX"
    Me.bbiExportToXLSX.Id = 10
    Me.bbiExportToXLSX.ImageOptions.ImageIndex = 48
    Me.bbiExportToXLSX.Name = "bbiExportToXLSX"
    '
    'bbiExportToHTML
    '
    Me.bbiExportToHTML.Caption = "Export to HTML"
    Me.bbiExportToHTML.Id = 11
    Me.bbiExportToHTML.ImageOptions.ImageIndex = 50
    Me.bbiExportToHTML.Name = "bbiExportToHTML"
    '
    'bbiExportToText
    '
    Me.bbiExportToText.Caption = "Export to Text"
    Me.bbiExportToText.Id = 12
    Me.bbiExportToText.ImageOptions.ImageIndex = 60
    Me.bbiExportToText.Name = "bbiExportToText"
    '
    'bbiExportToMHT
    '
    Me.bbiExportToMHT.Caption = "Export to MHT"
    Me.bbiExportToMHT.Id = 13
    Me.bbiExportToMHT.ImageOptions.ImageIndex = 54
    Me.bbiExportToMHT.Name = "bbiExportToMHT"
    '
    'bbiExportToXLS
    '
    Me.bbiExportToXLS.Caption = "Export to XLS"
    Me.bbiExportToXLS.Id = 14
    Me.bbiExportToXLS.ImageOptions.ImageIndex = 48
    Me.bbiExportToXLS.Name = "bbiExportToXLS"
    '
    'bbiExportToRTF
    '
    Me.bbiExportToRTF.Caption = "Export to RTF"
    Me.bbiExportToRTF.Id = 15
    Me.bbiExportToRTF.ImageOptions.ImageIndex = 58
    Me.bbiExportToRTF.Name = "bbiExportToRTF"
    '
    'bbiZoomAll
    '
    Me.bbiZoomAll.Caption = "Alle anzeigen"
    Me.bbiZoomAll.Id = 19
    Me.bbiZoomAll.ImageOptions.ImageIndex = 265
    Me.bbiZoomAll.ImageOptions.LargeImageIndex = 267
    Me.bbiZoomAll.Name = "bbiZoomAll"
    '
    'BarButtonItem1
    '
    Me.BarButtonItem1.Caption = "BarButtonItem1"
    Me.BarButtonItem1.Id = 23
    Me.BarButtonItem1.Name = "BarButtonItem1"
    '
    'bbiExportMap
    '
    Me.bbiExportMap.Caption = "Karte speichern"
    Me.bbiExportMap.Id = 24
    Me.bbiExportMap.ImageOptions.ImageIndex = 304
    Me.bbiExportMap.ImageOptions.LargeImageIndex = 306
    Me.bbiExportMap.Name = "bbiExportMap"
    '
    'bbiStartPoint
    '
    Me.bbiStartPoint.Caption = "Startpunkt"
    Me.bbiStartPoint.Id = 25
    Me.bbiStartPoint.ImageOptions.ImageIndex = 370
    Me.bbiStartPoint.ImageOptions.LargeImageIndex = 372
    Me.bbiStartPoint.Name = "bbiStartPoint"
    '
    'bbiEndPoint
    '
    Me.bbiEndPoint.Caption = "Endpunkt"
    Me.bbiEndPoint.Id = 26
    Me.bbiEndPoint.ImageOptions.ImageIndex = 295
    Me.bbiEndPoint.ImageOptions.LargeImageIndex = 297
    Me.bbiEndPoint.Name = "bbiEndPoint"
    '
    'bbiShowRoute
    '
    Me.bbiShowRoute.Caption = "Route berechnen"
    Me.bbiShowRoute.Id = 27
    Me.bbiShowRoute.ImageOptions.ImageIndex = 346
    Me.bbiShowRoute.ImageOptions.LargeImageIndex = 348
    Me.bbiShowRoute.Name = "bbiShowRoute"
    '
    'bbiClerarRoute
    '
    Me.bbiClerarRoute.Caption = "Weg löschen"
    Me.bbiClerarRoute.Id = 28
    Me.bbiClerarRoute.ImageOptions.ImageIndex = 349
    Me.bbiClerarRoute.ImageOptions.LargeImageIndex = 351
    Me.bbiClerarRoute.Name = "bbiClerarRoute"
    '
    'bbiClose
    '
    Me.bbiClose.Caption = "Schließen"
    Me.bbiClose.Id = 123
    Me.bbiClose.ImageOptions.ImageIndex = 21
    Me.bbiClose.ImageOptions.LargeImageIndex = 23
    Me.bbiClose.Name = "bbiClose"
    '
    'bbiRefresh
    '
    Me.bbiRefresh.Caption = "Karte aktualisieren"
    Me.bbiRefresh.Id = 125
    Me.bbiRefresh.ImageOptions.ImageIndex = 379
    Me.bbiRefresh.ImageOptions.LargeImageIndex = 381
    Me.bbiRefresh.Name = "bbiRefresh"
    '
    'bbiZwischenablage
    '
    Me.bbiZwischenablage.Caption = "Kopieren in Zwischenablage"
    Me.bbiZwischenablage.Id = 126
    Me.bbiZwischenablage.ImageOptions.ImageIndex = 193
    Me.bbiZwischenablage.ImageOptions.LargeImageIndex = 195
    Me.bbiZwischenablage.Name = "bbiZwischenablage"
    '
    'bbiPrefetchCache
    '
    Me.bbiPrefetchCache.Caption = "Kartenbereich speichern"
    Me.bbiPrefetchCache.Id = 128
    Me.bbiPrefetchCache.ImageOptions.ImageIndex = 310
    Me.bbiPrefetchCache.ImageOptions.LargeImageIndex = 312
    Me.bbiPrefetchCache.Name = "bbiPrefetchCache"
    '
    'bbiClearCache
    '
    Me.bbiClearCache.Caption = "Kartenbereich leeren"
    Me.bbiClearCache.Id = 129
    Me.bbiClearCache.ImageOptions.ImageIndex = 307
    Me.bbiClearCache.ImageOptions.LargeImageIndex = 309
    Me.bbiClearCache.Name = "bbiClearCache"
    '
    'bbiZoomSelected
    '
    Me.bbiZoomSelected.Caption = "Aktuelle anzeigen"
    Me.bbiZoomSelected.Id = 130
    Me.bbiZoomSelected.ImageOptions.ImageIndex = 265
    Me.bbiZoomSelected.ImageOptions.LargeImageIndex = 267
    Me.bbiZoomSelected.Name = "bbiZoomSelected"
    '
    'bwmSpace
    '
    Me.bwmSpace.Caption = "Arbeitsbereich"
    Me.bwmSpace.Id = 131
    Me.bwmSpace.Name = "bwmSpace"
    Me.bwmSpace.WorkspaceManager = Me.wmGeo
    '
    'wmGeo
    '
    Me.wmGeo.TargetControl = Me.ucMain
    Me.wmGeo.TransitionType = CoverTransition1
    '
    'ucMain
    '
    Me.ucMain.Dock = System.Windows.Forms.DockStyle.Fill
    Me.ucMain.Location = New System.Drawing.Point(0, 0)
    Me.ucMain.Name = "ucMain"
    Me.ucMain.Size = New System.Drawing.Size(892, 547)
    Me.ucMain.TabIndex = 0
    '
    'bsiWorkspaceModel
    '
    Me.bsiWorkspaceModel.Caption = "Aktuelles Modell: "
    Me.bsiWorkspaceModel.Id = 133
    Me.bsiWorkspaceModel.Name = "bsiWorkspaceModel"
    '
    'bbiAbout
    '
    Me.bbiAbout.Caption = "Info"
    Me.bbiAbout.Id = 135
    Me.bbiAbout.ImageOptions.ImageIndex = 136
    Me.bbiAbout.ImageOptions.LargeImageIndex = 138
    Me.bbiAbout.Name = "bbiAbout"
    '
    'bsiVersion
    '
    Me.bsiVersion.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Right
    Me.bsiVersion.Caption = "Version"
    Me.bsiVersion.Id = 136
    Me.bsiVersion.Name = "bsiVersion"
    '
    'bbiUbergabeIDs
    '
    Me.bbiUbergabeIDs.Caption = "Übergabe IDs"
    Me.bbiUbergabeIDs.Id = 142
    Me.bbiUbergabeIDs.Name = "bbiUbergabeIDs"
    '
    'bsiLicence
    '
    Me.bsiLicence.Caption = "Lizenz:"
    Me.bsiLicence.Id = 144
    Me.bsiLicence.Name = "bsiLicence"
    '
    'bbiBearbeiten
    '
    Me.bbiBearbeiten.Caption = "Bearbeiten"
    Me.bbiBearbeiten.Id = 145
    Me.bbiBearbeiten.ImageOptions.ImageIndex = 15
    Me.bbiBearbeiten.ImageOptions.LargeImageIndex = 17
    Me.bbiBearbeiten.Name = "bbiBearbeiten"
    '
    'bbiSpeichern
    '
    Me.bbiSpeichern.Caption = "Position speichern"
    Me.bbiSpeichern.Id = 146
    Me.bbiSpeichern.ImageOptions.ImageIndex = 36
    Me.bbiSpeichern.ImageOptions.LargeImageIndex = 38
    Me.bbiSpeichern.Name = "bbiSpeichern"
    '
    'bbiAbbrechen
    '
    Me.bbiAbbrechen.Caption = "Abbrechen"
    Me.bbiAbbrechen.Id = 147
    Me.bbiAbbrechen.ImageOptions.ImageIndex = 3
    Me.bbiAbbrechen.ImageOptions.LargeImageIndex = 5
    Me.bbiAbbrechen.Name = "bbiAbbrechen"
    '
    'bbiReport
    '
    Me.bbiReport.Caption = "Druckvorschau"
    Me.bbiReport.Id = 148
    Me.bbiReport.ImageOptions.ImageIndex = 85
    Me.bbiReport.ImageOptions.LargeImageIndex = 87
    Me.bbiReport.Name = "bbiReport"
    '
    'bbiReportSQL
    '
    Me.bbiReportSQL.ActAsDropDown = True
    Me.bbiReportSQL.ButtonStyle = DevExpress.XtraBars.BarButtonStyle.DropDown
    Me.bbiReportSQL.Caption = "Druckvorlagen"
    Me.bbiReportSQL.DropDownControl = Me.pmReportSQL
    Me.bbiReportSQL.Id = 149
    Me.bbiReportSQL.ImageOptions.ImageIndex = 217
    Me.bbiReportSQL.ImageOptions.LargeImageIndex = 219
    Me.bbiReportSQL.Name = "bbiReportSQL"
    '
    'pmReportSQL
    '
    Me.pmReportSQL.Name = "pmReportSQL"
    Me.pmReportSQL.Ribbon = Me.rcMain
    '
    'rpMainMenu
    '
    Me.rpMainMenu.Groups.AddRange(New DevExpress.XtraBars.Ribbon.RibbonPageGroup() {Me.rpgAktionen, Me.rpgSpecialAktionen, Me.rpgRouting, Me.rpgCache, Me.rpgClose})
    Me.rpMainMenu.Name = "rpMainMenu"
    Me.rpMainMenu.Text = "Hauptmenu"
    '
    'rpgAktionen
    '
    Me.rpgAktionen.CaptionButtonVisible = DevExpress.Utils.DefaultBoolean.[False]
    Me.rpgAktionen.ItemLinks.Add(Me.bbiBearbeiten)
    Me.rpgAktionen.ItemLinks.Add(Me.bbiSpeichern)
    Me.rpgAktionen.ItemLinks.Add(Me.bbiAbbrechen)
    Me.rpgAktionen.Name = "rpgAktionen"
    Me.rpgAktionen.Text = "Aktionen"
    '
    'rpgSpecialAktionen
    '
    Me.rpgSpecialAktionen.CaptionButtonVisible = DevExpress.Utils.DefaultBoolean.[False]
    Me.rpgSpecialAktionen.ItemLinks.Add(Me.bbiRefresh)
    Me.rpgSpecialAktionen.ItemLinks.Add(Me.bbiZwischenablage)
    Me.rpgSpecialAktionen.ItemLinks.Add(Me.bbiZoomAll)
    Me.rpgSpecialAktionen.ItemLinks.Add(Me.bbiZoomSelected)
    Me.rpgSpecialAktionen.Name = "rpgSpecialAktionen"
    Me.rpgSpecialAktionen.Text = "Spezialaktionen"
    '
    'rpgRouting
    '
    Me.rpgRouting.CaptionButtonVisible = DevExpress.Utils.DefaultBoolean.[False]
    Me.rpgRouting.ItemLinks.Add(Me.bbiStartPoint)
    Me.rpgRouting.ItemLinks.Add(Me.bbiEndPoint)
    Me.rpgRouting.ItemLinks.Add(Me.bbiShowRoute)
    Me.rpgRouting.ItemLinks.Add(Me.bbiClerarRoute)
    Me.rpgRouting.Name = "rpgRouting"
    Me.rpgRouting.Text = "Routing"
    '
    'rpgCache
    '
    Me.rpgCache.CaptionButtonVisible = DevExpress.Utils.DefaultBoolean.[False]
    Me.rpgCache.ItemLinks.Add(Me.bbiPrefetchCache)
    Me.rpgCache.ItemLinks.Add(Me.bbiClearCache)
    Me.rpgCache.Name = "rpgCache"
    Me.rpgCache.Text = "Cache"
    '
    'rpgClose
    '
    Me.rpgClose.CaptionButtonVisible = DevExpress.Utils.DefaultBoolean.[False]
    Me.rpgClose.ItemLinks.Add(Me.bbiClose)
    Me.rpgClose.Name = "rpgClose"
    Me.rpgClose.State = DevExpress.XtraBars.Ribbon.RibbonPageGroupState.Expanded
    Me.rpgClose.Text = "Beenden"
    '
    'rpWeitereFunktionen
    '
    Me.rpWeitereFunktionen.Groups.AddRange(New DevExpress.XtraBars.Ribbon.RibbonPageGroup() {Me.rpgWorkspace, Me.rpgCustAction, Me.rpgInfo})
    Me.rpWeitereFunktionen.Name = "rpWeitereFunktionen"
    Me.rpWeitereFunktionen.Text = "Weitere Funktionen"
    '
    'rpgWorkspace
    '
    Me.rpgWorkspace.CaptionButtonVisible = DevExpress.Utils.DefaultBoolean.[False]
    Me.rpgWorkspace.ItemLinks.Add(Me.bwmSpace)
    Me.rpgWorkspace.ItemLinks.Add(Me.bsiWorkspaceModel)
    Me.rpgWorkspace.Name = "rpgWorkspace"
    Me.rpgWorkspace.Text = "Arbeitsbereicheinstellungen"
    '
    'rpgCustAction
    '
    Me.rpgCustAction.CaptionButtonVisible = DevExpress.Utils.DefaultBoolean.[False]
    Me.rpgCustAction.ItemLinks.Add(Me.bbiUbergabeIDs)
    Me.rpgCustAction.Name = "rpgCustAction"
    Me.rpgCustAction.Text = "Benutzeraktionen"
    Me.rpgCustAction.Visible = False
    '
    'rpgInfo
    '
    Me.rpgInfo.CaptionButtonVisible = DevExpress.Utils.DefaultBoolean.[False]
    Me.rpgInfo.ItemLinks.Add(Me.bbiAbout)
    Me.rpgInfo.Name = "rpgInfo"
    Me.rpgInfo.Text = "Info"
    '
    'rpExport
    '
    Me.rpExport.Groups.AddRange(New DevExpress.XtraBars.Ribbon.RibbonPageGroup() {Me.rpgExport})
    Me.rpExport.Name = "rpExport"
    Me.rpExport.Text = "Druck und Export"
    '
    'rpgExport
    '
    Me.rpgExport.AllowTextClipping = False
    Me.rpgExport.ItemLinks.Add(Me.bbiExportMap)
    Me.rpgExport.ItemLinks.Add(Me.bbiPrintPreview)
    Me.rpgExport.ItemLinks.Add(Me.bbiExport)
    Me.rpgExport.ItemLinks.Add(Me.bbiReport)
    Me.rpgExport.ItemLinks.Add(Me.bbiReportSQL)
    Me.rpgExport.Name = "rpgExport"
    Me.rpgExport.Text = "Druck und Export"
    '
    'ripeLogo
    '
    Me.ripeLogo.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
    Me.ripeLogo.Name = "ripeLogo"
    '
    'RepositoryItemImageEdit1
    '
    Me.RepositoryItemImageEdit1.AutoHeight = False
    Me.RepositoryItemImageEdit1.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
    Me.RepositoryItemImageEdit1.Name = "RepositoryItemImageEdit1"
    '
    'RepositoryItemPictureEdit1
    '
    Me.RepositoryItemPictureEdit1.Name = "RepositoryItemPictureEdit1"
    '
    'RibbonStatusBar
    '
    Me.RibbonStatusBar.ItemLinks.Add(Me.bsiVersion)
    Me.RibbonStatusBar.ItemLinks.Add(Me.bsiLicence)
    Me.RibbonStatusBar.Location = New System.Drawing.Point(0, 709)
    Me.RibbonStatusBar.Name = "RibbonStatusBar"
    Me.RibbonStatusBar.Ribbon = Me.rcMain
    Me.RibbonStatusBar.Size = New System.Drawing.Size(1065, 26)
    '
    'sscMain
    '
    Me.sscMain.Dock = System.Windows.Forms.DockStyle.Fill
    Me.sscMain.Location = New System.Drawing.Point(0, 162)
    Me.sscMain.Name = "sscMain"
    '
    'sscMain.Panel1
    '
    Me.sscMain.Panel1.Controls.Add(Me.nbcMain)
    Me.sscMain.Panel1.Text = "pNavBar"
    '
    'sscMain.Panel2
    '
    Me.sscMain.Panel2.Controls.Add(Me.ucMain)
    Me.sscMain.Panel2.Text = "pContent"
    Me.sscMain.Size = New System.Drawing.Size(1065, 547)
    Me.sscMain.SplitterPosition = 163
    Me.sscMain.TabIndex = 2
    Me.sscMain.Text = "SplitContainerControl1"
    '
    'nbcMain
    '
    Me.nbcMain.ActiveGroup = Me.NavBarGroup1
    Me.nbcMain.Dock = System.Windows.Forms.DockStyle.Fill
    Me.nbcMain.Groups.AddRange(New DevExpress.XtraNavBar.NavBarGroup() {Me.NavBarGroup1})
    Me.nbcMain.LinkSelectionMode = DevExpress.XtraNavBar.LinkSelectionModeType.OneInGroup
    Me.nbcMain.Location = New System.Drawing.Point(0, 0)
    Me.nbcMain.Name = "nbcMain"
    Me.nbcMain.OptionsNavPane.ExpandedWidth = 163
    Me.nbcMain.PaintStyleKind = DevExpress.XtraNavBar.NavBarViewKind.NavigationPane
    Me.nbcMain.Size = New System.Drawing.Size(163, 547)
    Me.nbcMain.TabIndex = 0
    Me.nbcMain.Text = "NavBarControl1"
    '
    'NavBarGroup1
    '
    Me.NavBarGroup1.Caption = "NavBarGroup1"
    Me.NavBarGroup1.Expanded = True
    Me.NavBarGroup1.Name = "NavBarGroup1"
    '
    'F_Main
    '
    Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
    Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
    Me.ClientSize = New System.Drawing.Size(1065, 735)
    Me.Controls.Add(Me.sscMain)
    Me.Controls.Add(Me.RibbonStatusBar)
    Me.Controls.Add(Me.rcMain)
    Me.IconOptions.Icon = CType(resources.GetObject("F_Main.IconOptions.Icon"), System.Drawing.Icon)
    Me.MinimizeBox = False
    Me.MinimumSize = New System.Drawing.Size(900, 700)
    Me.Name = "F_Main"
    Me.Ribbon = Me.rcMain
    Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
    Me.StatusBar = Me.RibbonStatusBar
    Me.Text = "Geografisches Informationszentrum"
    CType(Me.rcMain, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.badcMainDx, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.sicRibbon.ImageSource, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.sicRibbon, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.pmExport, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.pmReportSQL, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.ripeLogo, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.RepositoryItemImageEdit1, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.RepositoryItemPictureEdit1, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.sscMain.Panel1, System.ComponentModel.ISupportInitialize).EndInit()
    Me.sscMain.Panel1.ResumeLayout(False)
    CType(Me.sscMain.Panel2, System.ComponentModel.ISupportInitialize).EndInit()
    Me.sscMain.Panel2.ResumeLayout(False)
    CType(Me.sscMain, System.ComponentModel.ISupportInitialize).EndInit()
    Me.sscMain.ResumeLayout(False)
    CType(Me.nbcMain, System.ComponentModel.ISupportInitialize).EndInit()
    Me.ResumeLayout(False)
    Me.PerformLayout()

  End Sub

End Class
