<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class MJLoopCADRoomPropertiesControl
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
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
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.GeneralTab = New System.Windows.Forms.TabPage()
        Me.MjGeneralRoomsDlgControl = New Belderio.LoopCAD.PropertyControls.MJGeneralRoomsDlgControl()
        Me.FloorTab = New System.Windows.Forms.TabPage()
        Me.MjFloorRoomsDlgContro1 = New Belderio.LoopCAD.PropertyControls.MJFloorRoomsDlgContro()
        Me.CeilingTab = New System.Windows.Forms.TabPage()
        Me.MjCeilingRoomsDlgControl1 = New Belderio.LoopCAD.PropertyControls.MJCeilingRoomsDlgControl()
        Me.WallsTab = New System.Windows.Forms.TabPage()
        Me.MjWallPropertiesControl = New Belderio.LoopCAD.MJWallPropertiesControl()
        Me.WallPropertiesNotAvailableLabelX = New DevComponents.DotNetBar.LabelX()
        Me.SkylightsTab = New System.Windows.Forms.TabPage()
        Me.SingleRoomNoteLabelX = New DevComponents.DotNetBar.LabelX()
        Me.MjSkylightRoomsDlgControl1 = New Belderio.LoopCAD.PropertyControls.MJSkylightRoomsDlgControl()
        Me.InternalLoadsTab = New System.Windows.Forms.TabPage()
        Me.MjInternalLoadsControl1 = New Belderio.LoopCAD.MJInternalLoadsControl()
        Me.SummaryTab = New System.Windows.Forms.TabPage()
        Me.SummaryNotAvaialbleLabelX = New DevComponents.DotNetBar.LabelX()
        Me.MjZoneSummaryControl1 = New Belderio.LoopCAD.MJZoneSummaryControl()
        Me.RadiantTab = New System.Windows.Forms.TabPage()
        Me.MjRadiantRoomsDlgControl1 = New Belderio.LoopCAD.PropertyControls.MJRadiantRoomsDlgControl()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.TableLayoutPanel2 = New System.Windows.Forms.TableLayoutPanel()
        Me.LabelX2 = New DevComponents.DotNetBar.LabelX()
        Me.ComboBoxEx1 = New DevComponents.DotNetBar.Controls.ComboBoxEx()
        Me.BelderioHelpProvider1 = New Belderio.UI.BelderioHelpProvider()
        Me.AddMoreWallsButton = New System.Windows.Forms.Button()
        Me.TabControl1.SuspendLayout()
        Me.GeneralTab.SuspendLayout()
        Me.FloorTab.SuspendLayout()
        Me.CeilingTab.SuspendLayout()
        Me.WallsTab.SuspendLayout()
        Me.SkylightsTab.SuspendLayout()
        Me.InternalLoadsTab.SuspendLayout()
        Me.SummaryTab.SuspendLayout()
        Me.RadiantTab.SuspendLayout()
        Me.TableLayoutPanel2.SuspendLayout()
        Me.SuspendLayout()
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.GeneralTab)
        Me.TabControl1.Controls.Add(Me.FloorTab)
        Me.TabControl1.Controls.Add(Me.CeilingTab)
        Me.TabControl1.Controls.Add(Me.WallsTab)
        Me.TabControl1.Controls.Add(Me.SkylightsTab)
        Me.TabControl1.Controls.Add(Me.InternalLoadsTab)
        Me.TabControl1.Controls.Add(Me.SummaryTab)
        Me.TabControl1.Controls.Add(Me.RadiantTab)
        Me.TabControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.BelderioHelpProvider1.SetHelpNavigator(Me.TabControl1, System.Windows.Forms.HelpNavigator.Topic)
        Me.TabControl1.Location = New System.Drawing.Point(0, 0)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.BelderioHelpProvider1.SetShowHelp(Me.TabControl1, False)
        Me.TabControl1.Size = New System.Drawing.Size(815, 579)
        Me.TabControl1.TabIndex = 0
        '
        'GeneralTab
        '
        Me.GeneralTab.AutoScroll = True
        Me.GeneralTab.Controls.Add(Me.MjGeneralRoomsDlgControl)
        Me.GeneralTab.Location = New System.Drawing.Point(4, 22)
        Me.GeneralTab.Name = "GeneralTab"
        Me.GeneralTab.Padding = New System.Windows.Forms.Padding(3)
        Me.GeneralTab.Size = New System.Drawing.Size(807, 553)
        Me.GeneralTab.TabIndex = 0
        Me.GeneralTab.Text = "General"
        Me.GeneralTab.UseVisualStyleBackColor = True
        '
        'MjGeneralRoomsDlgControl
        '
        Me.MjGeneralRoomsDlgControl.AutoScroll = True
        Me.MjGeneralRoomsDlgControl.Location = New System.Drawing.Point(3, 10)
        Me.MjGeneralRoomsDlgControl.Name = "MjGeneralRoomsDlgControl"
        Me.MjGeneralRoomsDlgControl.Size = New System.Drawing.Size(582, 421)
        Me.MjGeneralRoomsDlgControl.TabIndex = 0
        '
        'FloorTab
        '
        Me.FloorTab.AutoScroll = True
        Me.FloorTab.Controls.Add(Me.MjFloorRoomsDlgContro1)
        Me.FloorTab.Location = New System.Drawing.Point(4, 22)
        Me.FloorTab.Name = "FloorTab"
        Me.FloorTab.Padding = New System.Windows.Forms.Padding(3)
        Me.FloorTab.Size = New System.Drawing.Size(807, 553)
        Me.FloorTab.TabIndex = 4
        Me.FloorTab.Text = "Floor"
        Me.FloorTab.UseVisualStyleBackColor = True
        '
        'MjFloorRoomsDlgContro1
        '
        Me.MjFloorRoomsDlgContro1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.MjFloorRoomsDlgContro1.AutoScroll = True
        Me.MjFloorRoomsDlgContro1.Location = New System.Drawing.Point(0, 10)
        Me.MjFloorRoomsDlgContro1.Name = "MjFloorRoomsDlgContro1"
        Me.MjFloorRoomsDlgContro1.Size = New System.Drawing.Size(799, 538)
        Me.MjFloorRoomsDlgContro1.TabIndex = 0
        '
        'CeilingTab
        '
        Me.CeilingTab.AutoScroll = True
        Me.CeilingTab.Controls.Add(Me.MjCeilingRoomsDlgControl1)
        Me.CeilingTab.Location = New System.Drawing.Point(4, 22)
        Me.CeilingTab.Name = "CeilingTab"
        Me.CeilingTab.Padding = New System.Windows.Forms.Padding(3)
        Me.CeilingTab.Size = New System.Drawing.Size(807, 553)
        Me.CeilingTab.TabIndex = 3
        Me.CeilingTab.Text = "Ceiling"
        Me.CeilingTab.UseVisualStyleBackColor = True
        '
        'MjCeilingRoomsDlgControl1
        '
        Me.MjCeilingRoomsDlgControl1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.MjCeilingRoomsDlgControl1.AutoScroll = True
        Me.MjCeilingRoomsDlgControl1.Location = New System.Drawing.Point(0, 10)
        Me.MjCeilingRoomsDlgControl1.Name = "MjCeilingRoomsDlgControl1"
        Me.MjCeilingRoomsDlgControl1.Size = New System.Drawing.Size(804, 539)
        Me.MjCeilingRoomsDlgControl1.TabIndex = 0
        '
        'WallsTab
        '
        Me.WallsTab.AutoScroll = True
        Me.WallsTab.Controls.Add(Me.AddMoreWallsButton)
        Me.WallsTab.Controls.Add(Me.MjWallPropertiesControl)
        Me.WallsTab.Controls.Add(Me.WallPropertiesNotAvailableLabelX)
        Me.WallsTab.Location = New System.Drawing.Point(4, 22)
        Me.WallsTab.Name = "WallsTab"
        Me.WallsTab.Size = New System.Drawing.Size(807, 553)
        Me.WallsTab.TabIndex = 5
        Me.WallsTab.Text = "Walls"
        Me.WallsTab.UseVisualStyleBackColor = True
        '
        'MjWallPropertiesControl
        '
        Me.MjWallPropertiesControl.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.MjWallPropertiesControl.AutoScroll = True
        Me.MjWallPropertiesControl.Location = New System.Drawing.Point(0, 10)
        Me.MjWallPropertiesControl.Name = "MjWallPropertiesControl"
        Me.MjWallPropertiesControl.Size = New System.Drawing.Size(804, 540)
        Me.MjWallPropertiesControl.TabIndex = 36
        '
        'WallPropertiesNotAvailableLabelX
        '
        Me.WallPropertiesNotAvailableLabelX.AutoSize = True
        '
        '
        '
        Me.WallPropertiesNotAvailableLabelX.BackgroundStyle.Class = ""
        Me.WallPropertiesNotAvailableLabelX.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.WallPropertiesNotAvailableLabelX.Location = New System.Drawing.Point(3, 10)
        Me.WallPropertiesNotAvailableLabelX.Margin = New System.Windows.Forms.Padding(3, 0, 3, 0)
        Me.WallPropertiesNotAvailableLabelX.Name = "WallPropertiesNotAvailableLabelX"
        Me.WallPropertiesNotAvailableLabelX.Size = New System.Drawing.Size(342, 15)
        Me.WallPropertiesNotAvailableLabelX.TabIndex = 35
        Me.WallPropertiesNotAvailableLabelX.Text = "Wall properties are not available until the room(s) have been updated."
        '
        'SkylightsTab
        '
        Me.SkylightsTab.Controls.Add(Me.SingleRoomNoteLabelX)
        Me.SkylightsTab.Controls.Add(Me.MjSkylightRoomsDlgControl1)
        Me.SkylightsTab.Location = New System.Drawing.Point(4, 22)
        Me.SkylightsTab.Name = "SkylightsTab"
        Me.SkylightsTab.Padding = New System.Windows.Forms.Padding(3)
        Me.SkylightsTab.Size = New System.Drawing.Size(807, 553)
        Me.SkylightsTab.TabIndex = 6
        Me.SkylightsTab.Text = "Skylights"
        Me.SkylightsTab.UseVisualStyleBackColor = True
        '
        'SingleRoomNoteLabelX
        '
        Me.SingleRoomNoteLabelX.AutoSize = True
        '
        '
        '
        Me.SingleRoomNoteLabelX.BackgroundStyle.Class = ""
        Me.SingleRoomNoteLabelX.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.SingleRoomNoteLabelX.Location = New System.Drawing.Point(68, 30)
        Me.SingleRoomNoteLabelX.Name = "SingleRoomNoteLabelX"
        Me.SingleRoomNoteLabelX.Size = New System.Drawing.Size(316, 15)
        Me.SingleRoomNoteLabelX.TabIndex = 1
        Me.SingleRoomNoteLabelX.Text = "Skylight editing is available only when a single room is selected."
        '
        'MjSkylightRoomsDlgControl1
        '
        Me.MjSkylightRoomsDlgControl1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.MjSkylightRoomsDlgControl1.Location = New System.Drawing.Point(0, 10)
        Me.MjSkylightRoomsDlgControl1.Name = "MjSkylightRoomsDlgControl1"
        Me.MjSkylightRoomsDlgControl1.Size = New System.Drawing.Size(801, 540)
        Me.MjSkylightRoomsDlgControl1.TabIndex = 2
        '
        'InternalLoadsTab
        '
        Me.InternalLoadsTab.Controls.Add(Me.MjInternalLoadsControl1)
        Me.InternalLoadsTab.Location = New System.Drawing.Point(4, 22)
        Me.InternalLoadsTab.Name = "InternalLoadsTab"
        Me.InternalLoadsTab.Size = New System.Drawing.Size(807, 553)
        Me.InternalLoadsTab.TabIndex = 7
        Me.InternalLoadsTab.Text = "Internal Loads"
        Me.InternalLoadsTab.UseVisualStyleBackColor = True
        '
        'MjInternalLoadsControl1
        '
        Me.MjInternalLoadsControl1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.MjInternalLoadsControl1.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.MjInternalLoadsControl1.Location = New System.Drawing.Point(2, 10)
        Me.MjInternalLoadsControl1.Name = "MjInternalLoadsControl1"
        Me.MjInternalLoadsControl1.Size = New System.Drawing.Size(802, 540)
        Me.MjInternalLoadsControl1.TabIndex = 0
        '
        'SummaryTab
        '
        Me.SummaryTab.AutoScroll = True
        Me.SummaryTab.Controls.Add(Me.SummaryNotAvaialbleLabelX)
        Me.SummaryTab.Controls.Add(Me.MjZoneSummaryControl1)
        Me.SummaryTab.Location = New System.Drawing.Point(4, 22)
        Me.SummaryTab.Name = "SummaryTab"
        Me.SummaryTab.Padding = New System.Windows.Forms.Padding(3)
        Me.SummaryTab.Size = New System.Drawing.Size(807, 553)
        Me.SummaryTab.TabIndex = 1
        Me.SummaryTab.Text = "Load Summary"
        Me.SummaryTab.UseVisualStyleBackColor = True
        '
        'SummaryNotAvaialbleLabelX
        '
        Me.SummaryNotAvaialbleLabelX.AutoSize = True
        '
        '
        '
        Me.SummaryNotAvaialbleLabelX.BackgroundStyle.Class = ""
        Me.SummaryNotAvaialbleLabelX.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.SummaryNotAvaialbleLabelX.Location = New System.Drawing.Point(381, 3)
        Me.SummaryNotAvaialbleLabelX.Name = "SummaryNotAvaialbleLabelX"
        Me.SummaryNotAvaialbleLabelX.Size = New System.Drawing.Size(327, 15)
        Me.SummaryNotAvaialbleLabelX.TabIndex = 4
        Me.SummaryNotAvaialbleLabelX.Text = "The summary is not available until the room(s) have been updated."
        '
        'MjZoneSummaryControl1
        '
        Me.MjZoneSummaryControl1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.MjZoneSummaryControl1.AutoScroll = True
        Me.MjZoneSummaryControl1.Location = New System.Drawing.Point(0, 10)
        Me.MjZoneSummaryControl1.Name = "MjZoneSummaryControl1"
        Me.MjZoneSummaryControl1.Size = New System.Drawing.Size(802, 540)
        Me.MjZoneSummaryControl1.TabIndex = 3
        Me.MjZoneSummaryControl1.ZoneLoad = Nothing
        '
        'RadiantTab
        '
        Me.RadiantTab.AutoScroll = True
        Me.RadiantTab.Controls.Add(Me.MjRadiantRoomsDlgControl1)
        Me.RadiantTab.Location = New System.Drawing.Point(4, 22)
        Me.RadiantTab.Name = "RadiantTab"
        Me.RadiantTab.Size = New System.Drawing.Size(807, 553)
        Me.RadiantTab.TabIndex = 2
        Me.RadiantTab.Text = "Radiant"
        Me.RadiantTab.UseVisualStyleBackColor = True
        '
        'MjRadiantRoomsDlgControl1
        '
        Me.MjRadiantRoomsDlgControl1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.MjRadiantRoomsDlgControl1.AutoScroll = True
        Me.MjRadiantRoomsDlgControl1.Location = New System.Drawing.Point(0, 10)
        Me.MjRadiantRoomsDlgControl1.Name = "MjRadiantRoomsDlgControl1"
        Me.MjRadiantRoomsDlgControl1.Size = New System.Drawing.Size(804, 543)
        Me.MjRadiantRoomsDlgControl1.TabIndex = 0
        '
        'ToolTip1
        '
        '
        'TableLayoutPanel2
        '
        Me.TableLayoutPanel2.ColumnCount = 2
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel2.Controls.Add(Me.LabelX2, 0, 0)
        Me.TableLayoutPanel2.Location = New System.Drawing.Point(0, 0)
        Me.TableLayoutPanel2.Name = "TableLayoutPanel2"
        Me.TableLayoutPanel2.RowCount = 1
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableLayoutPanel2.Size = New System.Drawing.Size(200, 100)
        Me.TableLayoutPanel2.TabIndex = 0
        '
        'LabelX2
        '
        Me.LabelX2.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.LabelX2.AutoSize = True
        '
        '
        '
        Me.LabelX2.BackgroundStyle.Class = ""
        Me.LabelX2.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX2.Location = New System.Drawing.Point(97, 50)
        Me.LabelX2.Name = "LabelX2"
        Me.LabelX2.Size = New System.Drawing.Size(0, 0)
        Me.LabelX2.TabIndex = 15
        Me.LabelX2.Text = "Construction Type:"
        Me.LabelX2.TextAlignment = System.Drawing.StringAlignment.Far
        '
        'ComboBoxEx1
        '
        Me.ComboBoxEx1.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.ComboBoxEx1.DisplayMember = "Text"
        Me.ComboBoxEx1.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.ComboBoxEx1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBoxEx1.FormattingEnabled = True
        Me.ComboBoxEx1.ItemHeight = 14
        Me.ComboBoxEx1.Location = New System.Drawing.Point(184, 3)
        Me.ComboBoxEx1.Margin = New System.Windows.Forms.Padding(5, 3, 3, 3)
        Me.ComboBoxEx1.Name = "ComboBoxEx1"
        Me.ComboBoxEx1.Size = New System.Drawing.Size(172, 20)
        Me.ComboBoxEx1.TabIndex = 20
        '
        'AddMoreWallsButton
        '
        Me.AddMoreWallsButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.AddMoreWallsButton.Location = New System.Drawing.Point(10, 520)
        Me.AddMoreWallsButton.Name = "AddMoreWallsButton"
        Me.AddMoreWallsButton.Size = New System.Drawing.Size(122, 23)
        Me.AddMoreWallsButton.TabIndex = 36
        Me.AddMoreWallsButton.Text = "Add More Walls"
        Me.AddMoreWallsButton.UseVisualStyleBackColor = True
        '
        'MJLoopCADRoomPropertiesControl
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.TabControl1)
        Me.Name = "MJLoopCADRoomPropertiesControl"
        Me.Size = New System.Drawing.Size(815, 579)
        Me.TabControl1.ResumeLayout(False)
        Me.GeneralTab.ResumeLayout(False)
        Me.FloorTab.ResumeLayout(False)
        Me.CeilingTab.ResumeLayout(False)
        Me.WallsTab.ResumeLayout(False)
        Me.WallsTab.PerformLayout()
        Me.SkylightsTab.ResumeLayout(False)
        Me.SkylightsTab.PerformLayout()
        Me.InternalLoadsTab.ResumeLayout(False)
        Me.SummaryTab.ResumeLayout(False)
        Me.SummaryTab.PerformLayout()
        Me.RadiantTab.ResumeLayout(False)
        Me.RadiantTab.PerformLayout()
        Me.TableLayoutPanel2.ResumeLayout(False)
        Me.TableLayoutPanel2.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents GeneralTab As TabPage
    Friend WithEvents SummaryTab As TabPage
    Friend WithEvents RadiantTab As TabPage
    Friend WithEvents CeilingTab As TabPage
    Friend WithEvents ToolTip1 As ToolTip
    Friend WithEvents FloorTab As TabPage
    Friend WithEvents WallsTab As TabPage
    Friend WithEvents TableLayoutPanel2 As TableLayoutPanel
    Friend WithEvents LabelX2 As DevComponents.DotNetBar.LabelX
    Friend WithEvents ComboBoxEx1 As DevComponents.DotNetBar.Controls.ComboBoxEx
    Friend WithEvents TableLayoutPanel3 As TableLayoutPanel
    Friend WithEvents LabelX4 As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX5 As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX6 As DevComponents.DotNetBar.LabelX
    Friend WithEvents BelderioHelpProvider1 As Belderio.UI.BelderioHelpProvider
    Friend WithEvents WallPropertiesNotAvailableLabelX As DevComponents.DotNetBar.LabelX
    Friend WithEvents SkylightsTab As TabPage
    Friend WithEvents SingleRoomNoteLabelX As DevComponents.DotNetBar.LabelX
    Friend WithEvents MjWallPropertiesControl As MJWallPropertiesControl
    Friend WithEvents MjSkylightRoomsDlgControl1 As PropertyControls.MJSkylightRoomsDlgControl
    Friend WithEvents MjCeilingRoomsDlgControl1 As PropertyControls.MJCeilingRoomsDlgControl
    Friend WithEvents InternalLoadsTab As TabPage
    Friend WithEvents MjZoneSummaryControl1 As MJZoneSummaryControl
    Friend WithEvents MjFloorRoomsDlgContro1 As PropertyControls.MJFloorRoomsDlgContro
    Friend WithEvents MjGeneralRoomsDlgControl As PropertyControls.MJGeneralRoomsDlgControl
    Friend WithEvents MjRadiantRoomsDlgControl1 As PropertyControls.MJRadiantRoomsDlgControl
    Friend WithEvents MjInternalLoadsControl1 As MJInternalLoadsControl
    Friend WithEvents SummaryNotAvaialbleLabelX As DevComponents.DotNetBar.LabelX
    Friend WithEvents AddMoreWallsButton As System.Windows.Forms.Button
End Class
