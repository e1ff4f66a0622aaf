<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class ucGMap
    Inherits System.Windows.Forms.UserControl

    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.Map = New GMap.NET.WindowsForms.GMapControl()
        Me.cboMap = New System.Windows.Forms.ComboBox()
        Me.btnLayers = New System.Windows.Forms.Button()
        Me.cmsLayers = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.SuspendLayout()
        '
        'Map
        '
        Me.Map.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Map.Location = New System.Drawing.Point(0, 0)
        Me.Map.Name = "Map"
        Me.Map.Size = New System.Drawing.Size(400, 300)
        Me.Map.TabIndex = 0
        '
        'cboMap
        '
        Me.cboMap.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboMap.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboMap.Location = New System.Drawing.Point(246, 6)
        Me.cboMap.Name = "cboMap"
        Me.cboMap.Size = New System.Drawing.Size(148, 21)
        Me.cboMap.TabIndex = 1
        '
        'btnLayers
        '
        Me.btnLayers.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnLayers.Location = New System.Drawing.Point(166, 5)
        Me.btnLayers.Name = "btnLayers"
        Me.btnLayers.Size = New System.Drawing.Size(76, 23)
        Me.btnLayers.TabIndex = 2
        Me.btnLayers.ContextMenuStrip = Me.cmsLayers
        Me.btnLayers.Text = "Ebenen ▾"
        Me.btnLayers.Visible = False
        '
        'cmsLayers
        '
        Me.cmsLayers.Name = "cmsLayers"
        '
        'ucGMap
        '
        Me.Controls.Add(Me.btnLayers)
        Me.Controls.Add(Me.cboMap)
        Me.Controls.Add(Me.Map)
        Me.Name = "ucGMap"
        Me.Size = New System.Drawing.Size(400, 300)
        Me.ResumeLayout(False)

    End Sub

    Public WithEvents Map As GMap.NET.WindowsForms.GMapControl
    Friend WithEvents cboMap As System.Windows.Forms.ComboBox
    Friend WithEvents btnLayers As System.Windows.Forms.Button
    Friend WithEvents cmsLayers As System.Windows.Forms.ContextMenuStrip
End Class
