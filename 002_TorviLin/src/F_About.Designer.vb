<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class F_About
    Inherits DevExpress.XtraEditors.XtraForm

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(F_About))
        PictureEdit1 = New DevExpress.XtraEditors.PictureEdit()
        lcVersion = New DevExpress.XtraEditors.LabelControl()
        lcWFP = New DevExpress.XtraEditors.LabelControl()
        lcCopyright = New DevExpress.XtraEditors.LabelControl()
        lcDBHost = New DevExpress.XtraEditors.LabelControl()
        lcDBInstance = New DevExpress.XtraEditors.LabelControl()
        txtDatasource = New DevExpress.XtraEditors.TextEdit()
        txtInstance = New DevExpress.XtraEditors.TextEdit()
        txtIniXmlPath = New DevExpress.XtraEditors.TextEdit()
        lcIniXmlPath = New DevExpress.XtraEditors.LabelControl()
        txtSqlDirPath = New DevExpress.XtraEditors.TextEdit()
        lctSqlDirPath = New DevExpress.XtraEditors.LabelControl()
        CType(PictureEdit1.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(txtDatasource.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(txtInstance.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(txtIniXmlPath.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(txtSqlDirPath.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        SuspendLayout()
        ' 
        ' PictureEdit1
        ' 
        PictureEdit1.EditValue = CType(resources.GetObject("PictureEdit1.EditValue"), Object)
        PictureEdit1.Location = New Point(0, 40)
        PictureEdit1.Name = "PictureEdit1"
        PictureEdit1.Properties.Appearance.BackColor = Color.Transparent
        PictureEdit1.Properties.Appearance.Options.UseBackColor = True
        PictureEdit1.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        PictureEdit1.Properties.ReadOnly = True
        PictureEdit1.Properties.ShowMenu = False
        PictureEdit1.Properties.SizeMode = DevExpress.XtraEditors.Controls.PictureSizeMode.Stretch
        PictureEdit1.Size = New Size(800, 300)
        PictureEdit1.TabIndex = 1
        ' 
        ' lcVersion
        ' 
        lcVersion.Appearance.BackColor = Color.Transparent
        lcVersion.Appearance.BackColor2 = Color.Transparent
        lcVersion.Appearance.Font = New Font("Verdana", 10F)
        lcVersion.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.Horizontal
        lcVersion.Location = New Point(680, 15)
        lcVersion.Margin = New Padding(0)
        lcVersion.Name = "lcVersion"
        lcVersion.Size = New Size(110, 15)
        lcVersion.TabIndex = 2
        lcVersion.Text = "Version: xx.xx.xx"
        ' 
        ' lcWFP
        ' 
        lcWFP.Appearance.Font = New Font("Verdana", 16F)
        lcWFP.Location = New Point(10, 10)
        lcWFP.Name = "lcWFP"
        lcWFP.Size = New Size(442, 25)
        lcWFP.TabIndex = 38
        lcWFP.Text = "Geografisches Informationszentrum (ALNOFEN)"
        ' 
        ' lcCopyright
        ' 
        lcCopyright.Appearance.BackColor = Color.Transparent
        lcCopyright.Appearance.Font = New Font("Verdana", 8.25F, FontStyle.Regular, GraphicsUnit.Point, CByte(238))
        lcCopyright.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        lcCopyright.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        lcCopyright.Location = New Point(205, 415)
        lcCopyright.Name = "lcCopyright"
        lcCopyright.Size = New Size(382, 13)
        lcCopyright.TabIndex = 39
        lcCopyright.Text = "© Copyright 2016 Ixrira GesmbH. Alle Rechte vorbehalten."
        ' 
        ' lcDBHost
        ' 
        lcDBHost.Appearance.Font = New Font("Verdana", 10F)
        lcDBHost.Location = New Point(10, 350)
        lcDBHost.Name = "lcDBHost"
        lcDBHost.Size = New Size(82, 16)
        lcDBHost.TabIndex = 40
        lcDBHost.Text = "Data Source"
        ' 
        ' lcDBInstance
        ' 
        lcDBInstance.Appearance.Font = New Font("Verdana", 10F)
        lcDBInstance.Location = New Point(10, 375)
        lcDBInstance.Name = "lcDBInstance"
        lcDBInstance.Size = New Size(91, 16)
        lcDBInstance.TabIndex = 41
        lcDBInstance.Text = "Initial Catalog"
        ' 
        ' txtDatasource
        ' 
        txtDatasource.EditValue = ""
        txtDatasource.EnterMoveNextControl = True
        txtDatasource.Location = New Point(115, 345)
        txtDatasource.Name = "txtDatasource"
        txtDatasource.Properties.AllowNullInput = DevExpress.Utils.DefaultBoolean.[True]
        txtDatasource.Properties.Appearance.Font = New Font("Verdana", 8F)
        txtDatasource.Properties.Appearance.Options.UseFont = True
        txtDatasource.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.HotFlat
        txtDatasource.Size = New Size(205, 22)
        txtDatasource.TabIndex = 42
        txtDatasource.TabStop = False
        ' 
        ' txtInstance
        ' 
        txtInstance.EditValue = ""
        txtInstance.EnterMoveNextControl = True
        txtInstance.Location = New Point(115, 370)
        txtInstance.Name = "txtInstance"
        txtInstance.Properties.AllowNullInput = DevExpress.Utils.DefaultBoolean.[True]
        txtInstance.Properties.Appearance.Font = New Font("Verdana", 8F)
        txtInstance.Properties.Appearance.Options.UseFont = True
        txtInstance.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.HotFlat
        txtInstance.Size = New Size(205, 22)
        txtInstance.TabIndex = 43
        txtInstance.TabStop = False
        ' 
        ' txtIniXmlPath
        ' 
        txtIniXmlPath.EditValue = ""
        txtIniXmlPath.EnterMoveNextControl = True
        txtIniXmlPath.Location = New Point(435, 345)
        txtIniXmlPath.Name = "txtIniXmlPath"
        txtIniXmlPath.Properties.AllowNullInput = DevExpress.Utils.DefaultBoolean.[True]
        txtIniXmlPath.Properties.Appearance.Font = New Font("Verdana", 8F)
        txtIniXmlPath.Properties.Appearance.Options.UseFont = True
        txtIniXmlPath.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.HotFlat
        txtIniXmlPath.Size = New Size(355, 22)
        txtIniXmlPath.TabIndex = 45
        txtIniXmlPath.TabStop = False
        ' 
        ' lcIniXmlPath
        ' 
        lcIniXmlPath.Appearance.Font = New Font("Verdana", 10F)
        lcIniXmlPath.Location = New Point(340, 350)
        lcIniXmlPath.Name = "lcIniXmlPath"
        lcIniXmlPath.Size = New Size(48, 16)
        lcIniXmlPath.TabIndex = 44
        lcIniXmlPath.Text = "Ini XML"
        ' 
        ' txtSqlDirPath
        ' 
        txtSqlDirPath.EditValue = ""
        txtSqlDirPath.EnterMoveNextControl = True
        txtSqlDirPath.Location = New Point(435, 370)
        txtSqlDirPath.Name = "txtSqlDirPath"
        txtSqlDirPath.Properties.AllowNullInput = DevExpress.Utils.DefaultBoolean.[True]
        txtSqlDirPath.Properties.Appearance.Font = New Font("Verdana", 8F)
        txtSqlDirPath.Properties.Appearance.Options.UseFont = True
        txtSqlDirPath.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.HotFlat
        txtSqlDirPath.Size = New Size(355, 22)
        txtSqlDirPath.TabIndex = 47
        txtSqlDirPath.TabStop = False
        ' 
        ' lctSqlDirPath
        ' 
        lctSqlDirPath.Appearance.Font = New Font("Verdana", 10F)
        lctSqlDirPath.Location = New Point(340, 375)
        lctSqlDirPath.Name = "lctSqlDirPath"
        lctSqlDirPath.Size = New Size(85, 16)
        lctSqlDirPath.TabIndex = 46
        lctSqlDirPath.Text = "Sql Directory"
        ' 
        ' F_About
        ' 
        Appearance.Options.UseFont = True
        ClientSize = New Size(800, 437)
        Controls.Add(txtSqlDirPath)
        Controls.Add(lctSqlDirPath)
        Controls.Add(txtIniXmlPath)
        Controls.Add(lcIniXmlPath)
        Controls.Add(txtInstance)
        Controls.Add(txtDatasource)
        Controls.Add(lcDBInstance)
        Controls.Add(lcDBHost)
        Controls.Add(lcCopyright)
        Controls.Add(lcWFP)
        Controls.Add(lcVersion)
        Controls.Add(PictureEdit1)
        Font = New Font("Verdana", 8.25F, FontStyle.Regular, GraphicsUnit.Point, CByte(238))
        FormBorderStyle = FormBorderStyle.None
        Icon = CType(resources.GetObject("$this.Icon"), Icon)
        Name = "F_About"
        ShowIcon = False
        ShowInTaskbar = False
        CType(PictureEdit1.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(txtDatasource.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(txtInstance.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(txtIniXmlPath.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(txtSqlDirPath.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        ResumeLayout(False)
        PerformLayout()
    End Sub

    Friend WithEvents PictureEdit1 As DevExpress.XtraEditors.PictureEdit
    Friend WithEvents lcVersion As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lcWFP As DevExpress.XtraEditors.LabelControl
    Private WithEvents lcCopyright As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lcDBHost As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lcDBInstance As DevExpress.XtraEditors.LabelControl
    Friend WithEvents txtDatasource As DevExpress.XtraEditors.TextEdit
    Friend WithEvents txtInstance As DevExpress.XtraEditors.TextEdit
    Friend WithEvents txtIniXmlPath As DevExpress.XtraEditors.TextEdit
    Friend WithEvents lcIniXmlPath As DevExpress.XtraEditors.LabelControl
    Friend WithEvents txtSqlDirPath As DevExpress.XtraEditors.TextEdit
    Friend WithEvents lctSqlDirPath As DevExpress.XtraEditors.LabelControl
End Class
