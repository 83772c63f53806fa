#If CADAPP = "Belderio.HeatCAD" Then
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class WaterTempTreeControl
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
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

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(WaterTempTreeControl))
        Me.WaterTempTree = New System.Windows.Forms.TreeView()
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.RefreshButton = New System.Windows.Forms.Button()
        Me.AutoMapButton = New System.Windows.Forms.Button()
        Me.SuspendLayout
        '
        'WaterTempTree
        '
        Me.WaterTempTree.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top  _
            Or System.Windows.Forms.AnchorStyles.Bottom)  _
            Or System.Windows.Forms.AnchorStyles.Left)  _
            Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
        Me.WaterTempTree.ImageIndex = 0
        Me.WaterTempTree.ImageList = Me.ImageList1
        Me.WaterTempTree.Location = New System.Drawing.Point(3, 31)
        Me.WaterTempTree.Name = "WaterTempTree"
        Me.WaterTempTree.SelectedImageIndex = 0
        Me.WaterTempTree.Size = New System.Drawing.Size(242, 624)
        Me.WaterTempTree.TabIndex = 0
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"),System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Fuchsia
        Me.ImageList1.Images.SetKeyName(0, "Circuit")
        Me.ImageList1.Images.SetKeyName(1, "Manifold")
        '
        'RefreshButton
        '
        Me.RefreshButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
        Me.RefreshButton.Location = New System.Drawing.Point(170, 3)
        Me.RefreshButton.Name = "RefreshButton"
        Me.RefreshButton.Size = New System.Drawing.Size(75, 23)
        Me.RefreshButton.TabIndex = 1
        Me.RefreshButton.Text = "Refresh"
        Me.RefreshButton.UseVisualStyleBackColor = true
        '
        'AutoMapButton
        '
        Me.AutoMapButton.Location = New System.Drawing.Point(4, 2)
        Me.AutoMapButton.Name = "AutoMapButton"
        Me.AutoMapButton.Size = New System.Drawing.Size(75, 23)
        Me.AutoMapButton.TabIndex = 2
        Me.AutoMapButton.Text = "Auto"
        Me.AutoMapButton.UseVisualStyleBackColor = true
        '
        'WaterTempSideBar
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6!, 13!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.AutoMapButton)
        Me.Controls.Add(Me.RefreshButton)
        Me.Controls.Add(Me.WaterTempTree)
        Me.Name = "WaterTempSideBar"
        Me.Size = New System.Drawing.Size(248, 658)
        Me.ResumeLayout(false)

End Sub

    Friend WithEvents WaterTempTree As System.Windows.Forms.TreeView
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents RefreshButton As Button
    Friend WithEvents AutoMapButton As Button
End Class
#End If
