<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ucContent
    Inherits DevExpress.XtraEditors.XtraUserControl

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim DockingContainer1 As DevExpress.XtraBars.Docking2010.Views.Tabbed.DockingContainer = New DevExpress.XtraBars.Docking2010.Views.Tabbed.DockingContainer()
        Dim DockingContainer2 As DevExpress.XtraBars.Docking2010.Views.Tabbed.DockingContainer = New DevExpress.XtraBars.Docking2010.Views.Tabbed.DockingContainer()
        Me.DocumentGroup1 = New DevExpress.XtraBars.Docking2010.Views.Tabbed.DocumentGroup(Me.components)
        Me.Document1 = New DevExpress.XtraBars.Docking2010.Views.Tabbed.Document(Me.components)
        Me.DocumentGroup2 = New DevExpress.XtraBars.Docking2010.Views.Tabbed.DocumentGroup(Me.components)
        Me.Document2 = New DevExpress.XtraBars.Docking2010.Views.Tabbed.Document(Me.components)
        Me.dManager = New DevExpress.XtraBars.Docking.DockManager(Me.components)
        Me.dpMap = New DevExpress.XtraBars.Docking.DockPanel()
        Me.DockPanel1_Container = New DevExpress.XtraBars.Docking.ControlContainer()
        Me.ucMap = New WfpGMapCore.ucGMap()
        Me.dpGrid = New DevExpress.XtraBars.Docking.DockPanel()
        Me.DockPanel2_Container = New DevExpress.XtraBars.Docking.ControlContainer()
        Me.gcMain = New DevExpress.XtraGrid.GridControl()
        Me.gvMain = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.DocumentManager1 = New DevExpress.XtraBars.Docking2010.DocumentManager(Me.components)
        Me.TabbedView1 = New DevExpress.XtraBars.Docking2010.Views.Tabbed.TabbedView(Me.components)
        CType(Me.DocumentGroup1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Document1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DocumentGroup2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Document2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dManager, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.dpMap.SuspendLayout()
        Me.DockPanel1_Container.SuspendLayout()
        Me.dpGrid.SuspendLayout()
        Me.DockPanel2_Container.SuspendLayout()
        CType(Me.gcMain, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gvMain, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DocumentManager1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TabbedView1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'DocumentGroup1
        '
        Me.DocumentGroup1.Items.AddRange(New DevExpress.XtraBars.Docking2010.Views.Tabbed.Document() {Me.Document1})
        '
        'Document1
        '
        Me.Document1.Caption = "Karte"
        Me.Document1.ControlName = "dpMap"
        Me.Document1.FloatLocation = New System.Nullable(Of System.Drawing.Point)(New System.Drawing.Point(487, 341))
        Me.Document1.FloatSize = New System.Nullable(Of System.Drawing.Size)(New System.Drawing.Size(200, 200))
        Me.Document1.Properties.AllowClose = DevExpress.Utils.DefaultBoolean.[False]
        Me.Document1.Properties.AllowFloat = DevExpress.Utils.DefaultBoolean.[True]
        Me.Document1.Properties.AllowFloatOnDoubleClick = DevExpress.Utils.DefaultBoolean.[False]
        '
        'DocumentGroup2
        '
        Me.DocumentGroup2.Items.AddRange(New DevExpress.XtraBars.Docking2010.Views.Tabbed.Document() {Me.Document2})
        '
        'Document2
        '
        Me.Document2.Caption = "Grid"
        Me.Document2.ControlName = "dpGrid"
        Me.Document2.FloatLocation = New System.Nullable(Of System.Drawing.Point)(New System.Drawing.Point(486, 391))
        Me.Document2.FloatSize = New System.Nullable(Of System.Drawing.Size)(New System.Drawing.Size(200, 200))
        Me.Document2.Properties.AllowClose = DevExpress.Utils.DefaultBoolean.[False]
        Me.Document2.Properties.AllowFloat = DevExpress.Utils.DefaultBoolean.[True]
        Me.Document2.Properties.AllowFloatOnDoubleClick = DevExpress.Utils.DefaultBoolean.[False]
        '
        'dManager
        '
        Me.dManager.DockingOptions.DockPanelInCaptionRegion = DevExpress.Utils.DefaultBoolean.[False]
        Me.dManager.DockingOptions.ShowCaptionOnMouseHover = True
        Me.dManager.Form = Me
        Me.dManager.RootPanels.AddRange(New DevExpress.XtraBars.Docking.DockPanel() {Me.dpMap, Me.dpGrid})
        Me.dManager.TopZIndexControls.AddRange(New String() {"DevExpress.XtraBars.BarDockControl", "DevExpress.XtraBars.StandaloneBarDockControl", "System.Windows.Forms.StatusBar", "System.Windows.Forms.MenuStrip", "System.Windows.Forms.StatusStrip", "DevExpress.XtraBars.Ribbon.RibbonStatusBar", "DevExpress.XtraBars.Ribbon.RibbonControl", "DevExpress.XtraBars.Navigation.OfficeNavigationBar", "DevExpress.XtraBars.Navigation.TileNavPane"})
        '
        'dpMap
        '
        Me.dpMap.Controls.Add(Me.DockPanel1_Container)
        Me.dpMap.DockedAsTabbedDocument = True
        Me.dpMap.FloatLocation = New System.Drawing.Point(487, 341)
        Me.dpMap.ID = New System.Guid("97204cf0-850f-4d67-8c23-473e1acae450")
        Me.dpMap.Name = "dpMap"
        Me.dpMap.Options.AllowDockBottom = False
        Me.dpMap.Options.AllowDockLeft = False
        Me.dpMap.Options.AllowDockRight = False
        Me.dpMap.Options.AllowDockTop = False
        Me.dpMap.Options.FloatOnDblClick = False
        Me.dpMap.Options.ShowAutoHideButton = False
        Me.dpMap.Options.ShowCloseButton = False
        Me.dpMap.Options.ShowMaximizeButton = False
        Me.dpMap.OriginalSize = New System.Drawing.Size(200, 200)
        Me.dpMap.Text = "Karte"
        '
        'DockPanel1_Container
        '
        Me.DockPanel1_Container.Controls.Add(Me.ucMap)
        Me.DockPanel1_Container.Location = New System.Drawing.Point(0, 0)
        Me.DockPanel1_Container.Name = "DockPanel1_Container"
        Me.DockPanel1_Container.Size = New System.Drawing.Size(738, 248)
        Me.DockPanel1_Container.TabIndex = 0
        '
        'ucMap
        '
        Me.ucMap.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ucMap.Location = New System.Drawing.Point(5, 5)
        Me.ucMap.Name = "ucMap"
        Me.ucMap.Size = New System.Drawing.Size(730, 240)
        Me.ucMap.TabIndex = 32
        '
        'dpGrid
        '
        Me.dpGrid.Controls.Add(Me.DockPanel2_Container)
        Me.dpGrid.Dock = DevExpress.XtraBars.Docking.DockingStyle.Float
        Me.dpGrid.DockedAsTabbedDocument = True
        Me.dpGrid.FloatLocation = New System.Drawing.Point(486, 391)
        Me.dpGrid.ID = New System.Guid("730443f9-9e58-431f-a76e-be00690b14ed")
        Me.dpGrid.Location = New System.Drawing.Point(0, 0)
        Me.dpGrid.Name = "dpGrid"
        Me.dpGrid.Options.AllowDockBottom = False
        Me.dpGrid.Options.AllowDockLeft = False
        Me.dpGrid.Options.AllowDockRight = False
        Me.dpGrid.Options.AllowDockTop = False
        Me.dpGrid.Options.FloatOnDblClick = False
        Me.dpGrid.Options.ShowAutoHideButton = False
        Me.dpGrid.Options.ShowCloseButton = False
        Me.dpGrid.Options.ShowMaximizeButton = False
        Me.dpGrid.OriginalSize = New System.Drawing.Size(200, 200)
        Me.dpGrid.Size = New System.Drawing.Size(738, 249)
        Me.dpGrid.Text = "Grid"
        '
        'DockPanel2_Container
        '
        Me.DockPanel2_Container.Controls.Add(Me.gcMain)
        Me.DockPanel2_Container.Location = New System.Drawing.Point(0, 0)
        Me.DockPanel2_Container.Name = "DockPanel2_Container"
        Me.DockPanel2_Container.Size = New System.Drawing.Size(738, 249)
        Me.DockPanel2_Container.TabIndex = 0
        '
        'gcMain
        '
        Me.gcMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.gcMain.Location = New System.Drawing.Point(0, 0)
        Me.gcMain.MainView = Me.gvMain
        Me.gcMain.Name = "gcMain"
        Me.gcMain.Size = New System.Drawing.Size(738, 249)
        Me.gcMain.TabIndex = 0
        Me.gcMain.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.gvMain})
        '
        'gvMain
        '
        Me.gvMain.FocusRectStyle = DevExpress.XtraGrid.Views.Grid.DrawFocusRectStyle.CellFocus
        Me.gvMain.GridControl = Me.gcMain
        Me.gvMain.Name = "gvMain"
        Me.gvMain.OptionsBehavior.AllowIncrementalSearch = True
        Me.gvMain.OptionsBehavior.Editable = False
        Me.gvMain.OptionsFind.AlwaysVisible = True
        Me.gvMain.OptionsSelection.EnableAppearanceFocusedCell = False
        Me.gvMain.OptionsView.ColumnAutoWidth = False
        Me.gvMain.OptionsView.ShowAutoFilterRow = True
        Me.gvMain.OptionsView.ShowFooter = True
        '
        'DocumentManager1
        '
        Me.DocumentManager1.ContainerControl = Me
        Me.DocumentManager1.View = Me.TabbedView1
        Me.DocumentManager1.ViewCollection.AddRange(New DevExpress.XtraBars.Docking2010.Views.BaseView() {Me.TabbedView1})
        '
        'TabbedView1
        '
        Me.TabbedView1.DocumentGroups.AddRange(New DevExpress.XtraBars.Docking2010.Views.Tabbed.DocumentGroup() {Me.DocumentGroup1, Me.DocumentGroup2})
        Me.TabbedView1.Documents.AddRange(New DevExpress.XtraBars.Docking2010.Views.BaseDocument() {Me.Document1, Me.Document2})
        Me.TabbedView1.Orientation = System.Windows.Forms.Orientation.Vertical
        DockingContainer1.Element = Me.DocumentGroup1
        DockingContainer2.Element = Me.DocumentGroup2
        Me.TabbedView1.RootContainer.Nodes.AddRange(New DevExpress.XtraBars.Docking2010.Views.Tabbed.DockingContainer() {DockingContainer1, DockingContainer2})
        Me.TabbedView1.RootContainer.Orientation = System.Windows.Forms.Orientation.Vertical
        '
        'ucContent
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Name = "ucContent"
        Me.Size = New System.Drawing.Size(744, 570)
        CType(Me.DocumentGroup1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Document1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DocumentGroup2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Document2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dManager, System.ComponentModel.ISupportInitialize).EndInit()
        Me.dpMap.ResumeLayout(False)
        Me.DockPanel1_Container.ResumeLayout(False)
        Me.dpGrid.ResumeLayout(False)
        Me.DockPanel2_Container.ResumeLayout(False)
        CType(Me.gcMain, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gvMain, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DocumentManager1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TabbedView1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents dManager As DevExpress.XtraBars.Docking.DockManager
    Friend WithEvents dpMap As DevExpress.XtraBars.Docking.DockPanel
    Friend WithEvents DockPanel1_Container As DevExpress.XtraBars.Docking.ControlContainer
    Friend WithEvents dpGrid As DevExpress.XtraBars.Docking.DockPanel
    Friend WithEvents DockPanel2_Container As DevExpress.XtraBars.Docking.ControlContainer
    Friend WithEvents DocumentManager1 As DevExpress.XtraBars.Docking2010.DocumentManager
    Friend WithEvents TabbedView1 As DevExpress.XtraBars.Docking2010.Views.Tabbed.TabbedView
    Friend WithEvents DocumentGroup1 As DevExpress.XtraBars.Docking2010.Views.Tabbed.DocumentGroup
    Friend WithEvents Document1 As DevExpress.XtraBars.Docking2010.Views.Tabbed.Document
    Friend WithEvents DocumentGroup2 As DevExpress.XtraBars.Docking2010.Views.Tabbed.DocumentGroup
    Friend WithEvents Document2 As DevExpress.XtraBars.Docking2010.Views.Tabbed.Document
    Friend WithEvents gcMain As DevExpress.XtraGrid.GridControl
    Friend WithEvents gvMain As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents ucMap As WfpGMapCore.ucGMap
End Class
