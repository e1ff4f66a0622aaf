<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class F_Lizenz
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(F_Lizenz))
        Me.bAbrechen = New DevExpress.XtraEditors.SimpleButton()
        Me.bOK = New DevExpress.XtraEditors.SimpleButton()
        Me.gcMain = New DevExpress.XtraEditors.GroupControl()
        Me.lcFirma_KEY = New DevExpress.XtraEditors.LabelControl()
        Me.lcLIZENZ_KEY = New DevExpress.XtraEditors.LabelControl()
        Me.lcLizenzFur = New DevExpress.XtraEditors.LabelControl()
        Me.lcFirma_PLZORT = New DevExpress.XtraEditors.LabelControl()
        Me.lcFirma_Strasse = New DevExpress.XtraEditors.LabelControl()
        Me.lcFirma_Name = New DevExpress.XtraEditors.LabelControl()
        CType(Me.gcMain, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gcMain.SuspendLayout()
        Me.SuspendLayout()
        '
        'bAbrechen
        '
        Me.bAbrechen.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.bAbrechen.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.bAbrechen.Location = New System.Drawing.Point(435, 200)
        Me.bAbrechen.Name = "bAbrechen"
        Me.bAbrechen.Size = New System.Drawing.Size(80, 25)
        Me.bAbrechen.TabIndex = 3
        Me.bAbrechen.Text = "Abbrechen"
        '
        'bOK
        '
        Me.bOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.bOK.Location = New System.Drawing.Point(5, 200)
        Me.bOK.Name = "bOK"
        Me.bOK.Size = New System.Drawing.Size(100, 25)
        Me.bOK.TabIndex = 2
        Me.bOK.Text = "Lizenz anfordern"
        '
        'gcMain
        '
        Me.gcMain.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.gcMain.Controls.Add(Me.lcFirma_KEY)
        Me.gcMain.Controls.Add(Me.lcLIZENZ_KEY)
        Me.gcMain.Controls.Add(Me.lcLizenzFur)
        Me.gcMain.Controls.Add(Me.lcFirma_PLZORT)
        Me.gcMain.Controls.Add(Me.lcFirma_Strasse)
        Me.gcMain.Controls.Add(Me.lcFirma_Name)
        Me.gcMain.Location = New System.Drawing.Point(5, 5)
        Me.gcMain.Name = "gcMain"
        Me.gcMain.ShowCaption = False
        Me.gcMain.Size = New System.Drawing.Size(511, 189)
        Me.gcMain.TabIndex = 4
        Me.gcMain.Text = "GroupControl1"
        '
        'lcFirma_KEY
        '
        Me.lcFirma_KEY.Appearance.Font = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Bold)
        Me.lcFirma_KEY.Location = New System.Drawing.Point(110, 15)
        Me.lcFirma_KEY.Name = "lcFirma_KEY"
        Me.lcFirma_KEY.Size = New System.Drawing.Size(170, 16)
        Me.lcFirma_KEY.TabIndex = 1022
        Me.lcFirma_KEY.Text = "45454-5656-654544-4554"
        '
        'lcLIZENZ_KEY
        '
        Me.lcLIZENZ_KEY.Appearance.Font = New System.Drawing.Font("Tahoma", 10.0!)
        Me.lcLIZENZ_KEY.Location = New System.Drawing.Point(15, 15)
        Me.lcLIZENZ_KEY.Name = "lcLIZENZ_KEY"
        Me.lcLIZENZ_KEY.Size = New System.Drawing.Size(60, 16)
        Me.lcLIZENZ_KEY.TabIndex = 1021
        Me.lcLIZENZ_KEY.Text = "Lizenz-Key"
        '
        'lcLizenzFur
        '
        Me.lcLizenzFur.Location = New System.Drawing.Point(15, 40)
        Me.lcLizenzFur.Name = "lcLizenzFur"
        Me.lcLizenzFur.Size = New System.Drawing.Size(151, 13)
        Me.lcLizenzFur.TabIndex = 1020
        Me.lcLizenzFur.Text = "Dieses Produkt ist lizenziert für:"
        '
        'lcFirma_PLZORT
        '
        Me.lcFirma_PLZORT.Appearance.Font = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Bold)
        Me.lcFirma_PLZORT.Location = New System.Drawing.Point(110, 100)
        Me.lcFirma_PLZORT.Name = "lcFirma_PLZORT"
        Me.lcFirma_PLZORT.Size = New System.Drawing.Size(90, 16)
        Me.lcFirma_PLZORT.TabIndex = 1019
        Me.lcFirma_PLZORT.Text = "Firma_PLZORT"
        '
        'lcFirma_Strasse
        '
        Me.lcFirma_Strasse.Appearance.Font = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Bold)
        Me.lcFirma_Strasse.Location = New System.Drawing.Point(110, 80)
        Me.lcFirma_Strasse.Name = "lcFirma_Strasse"
        Me.lcFirma_Strasse.Size = New System.Drawing.Size(92, 16)
        Me.lcFirma_Strasse.TabIndex = 1018
        Me.lcFirma_Strasse.Text = "Firma_Strasse"
        '
        'lcFirma_Name
        '
        Me.lcFirma_Name.Appearance.Font = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Bold)
        Me.lcFirma_Name.Location = New System.Drawing.Point(110, 60)
        Me.lcFirma_Name.Name = "lcFirma_Name"
        Me.lcFirma_Name.Size = New System.Drawing.Size(77, 16)
        Me.lcFirma_Name.TabIndex = 1017
        Me.lcFirma_Name.Text = "Firma_Name"
        '
        'F_Lizenz
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.bAbrechen
        Me.ClientSize = New System.Drawing.Size(522, 231)
        Me.Controls.Add(Me.gcMain)
        Me.Controls.Add(Me.bAbrechen)
        Me.Controls.Add(Me.bOK)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "F_Lizenz"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Lizenzierung"
        CType(Me.gcMain, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gcMain.ResumeLayout(False)
        Me.gcMain.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents bAbrechen As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents bOK As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents gcMain As DevExpress.XtraEditors.GroupControl
    Friend WithEvents lcFirma_KEY As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lcLIZENZ_KEY As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lcLizenzFur As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lcFirma_PLZORT As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lcFirma_Strasse As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lcFirma_Name As DevExpress.XtraEditors.LabelControl
End Class
