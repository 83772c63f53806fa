<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class WaterTempNodeControl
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(WaterTempNodeControl))
        Me.ResetLabel = New DevComponents.DotNetBar.LabelX()
        Me.WaterTempSlider = New DevComponents.DotNetBar.Controls.Slider()
        Me.TreeView1 = New System.Windows.Forms.TreeView()
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.LabelX2 = New DevComponents.DotNetBar.LabelX()
        Me.LockPicture = New System.Windows.Forms.PictureBox()
        Me.PropertiesLabel = New DevComponents.DotNetBar.LabelX()
        Me.WaterTempInputBox = New Belderio.UI.MeasureInputTextBox()
        Me.WaterTempSliderPanel = New System.Windows.Forms.Panel()
        Me.RCWaterTempSliderPanel = New System.Windows.Forms.Panel()
        Me.RCWaterTempInputTextBox = New Belderio.UI.MeasureInputTextBox()
        Me.RCWaterTempSlider = New DevComponents.DotNetBar.Controls.Slider()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        CType(Me.LockPicture, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.WaterTempSliderPanel.SuspendLayout()
        Me.RCWaterTempSliderPanel.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'ResetLabel
        '
        Me.ResetLabel.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ResetLabel.AutoSize = True
        '
        '
        '
        Me.ResetLabel.BackgroundStyle.Class = ""
        Me.ResetLabel.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.ResetLabel.Location = New System.Drawing.Point(79, 3)
        Me.ResetLabel.Name = "ResetLabel"
        Me.ResetLabel.Size = New System.Drawing.Size(29, 15)
        Me.ResetLabel.TabIndex = 7
        Me.ResetLabel.Text = "<a>Reset</a>"
        '
        'WaterTempSlider
        '
        Me.WaterTempSlider.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        '
        '
        '
        Me.WaterTempSlider.BackgroundStyle.BorderBottom = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.WaterTempSlider.BackgroundStyle.BorderBottomWidth = 2
        Me.WaterTempSlider.BackgroundStyle.BorderColor = System.Drawing.Color.Crimson
        Me.WaterTempSlider.BackgroundStyle.BorderLeft = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.WaterTempSlider.BackgroundStyle.BorderLeftWidth = 2
        Me.WaterTempSlider.BackgroundStyle.BorderRight = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.WaterTempSlider.BackgroundStyle.BorderRightWidth = 2
        Me.WaterTempSlider.BackgroundStyle.BorderTop = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.WaterTempSlider.BackgroundStyle.BorderTopWidth = 2
        Me.WaterTempSlider.BackgroundStyle.Class = ""
        Me.WaterTempSlider.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.WaterTempSlider.FocusCuesEnabled = False
        Me.WaterTempSlider.LabelVisible = False
        Me.WaterTempSlider.Location = New System.Drawing.Point(0, 0)
        Me.WaterTempSlider.Name = "WaterTempSlider"
        Me.WaterTempSlider.Size = New System.Drawing.Size(166, 23)
        Me.WaterTempSlider.TabIndex = 5
        Me.WaterTempSlider.Value = 0
        '
        'TreeView1
        '
        Me.TreeView1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TreeView1.BackColor = System.Drawing.Color.White
        Me.TreeView1.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TableLayoutPanel1.SetColumnSpan(Me.TreeView1, 2)
        Me.TreeView1.ImageIndex = 0
        Me.TreeView1.ImageList = Me.ImageList1
        Me.TreeView1.Indent = 8
        Me.TreeView1.Location = New System.Drawing.Point(3, 108)
        Me.TreeView1.Name = "TreeView1"
        Me.TreeView1.SelectedImageIndex = 0
        Me.TreeView1.Size = New System.Drawing.Size(246, 71)
        Me.TreeView1.TabIndex = 8
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Fuchsia
        Me.ImageList1.Images.SetKeyName(0, "Circuit")
        Me.ImageList1.Images.SetKeyName(1, "CircuitAct")
        Me.ImageList1.Images.SetKeyName(2, "Manifold")
        Me.ImageList1.Images.SetKeyName(3, "ManifoldWithTemp")
        '
        'LabelX2
        '
        Me.LabelX2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        '
        '
        '
        Me.LabelX2.BackgroundStyle.BorderTop = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.LabelX2.BackgroundStyle.BorderTopColorSchemePart = CType(2, DevComponents.DotNetBar.eColorSchemePart)
        Me.LabelX2.BackgroundStyle.BorderTopWidth = 1
        Me.LabelX2.BackgroundStyle.Class = ""
        Me.LabelX2.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.TableLayoutPanel1.SetColumnSpan(Me.LabelX2, 2)
        Me.LabelX2.Location = New System.Drawing.Point(3, 79)
        Me.LabelX2.Name = "LabelX2"
        Me.LabelX2.Size = New System.Drawing.Size(246, 23)
        Me.LabelX2.TabIndex = 9
        Me.LabelX2.Text = "Manifolds:"
        '
        'LockPicture
        '
        Me.LockPicture.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LockPicture.Image = CType(resources.GetObject("LockPicture.Image"), System.Drawing.Image)
        Me.LockPicture.Location = New System.Drawing.Point(53, 0)
        Me.LockPicture.Name = "LockPicture"
        Me.LockPicture.Size = New System.Drawing.Size(20, 20)
        Me.LockPicture.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.LockPicture.TabIndex = 10
        Me.LockPicture.TabStop = False
        '
        'PropertiesLabel
        '
        Me.PropertiesLabel.AutoSize = True
        '
        '
        '
        Me.PropertiesLabel.BackgroundStyle.Class = ""
        Me.PropertiesLabel.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.PropertiesLabel.Location = New System.Drawing.Point(3, 57)
        Me.PropertiesLabel.Name = "PropertiesLabel"
        Me.PropertiesLabel.Size = New System.Drawing.Size(60, 15)
        Me.PropertiesLabel.TabIndex = 7
        Me.PropertiesLabel.Text = "<a>Properties...</a>"
        '
        'WaterTempInputBox
        '
        Me.WaterTempInputBox.AdditionalText = Nothing
        Me.WaterTempInputBox.AllowEmpty = True
        Me.WaterTempInputBox.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.WaterTempInputBox.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.WaterTempInputBox.Location = New System.Drawing.Point(169, 1)
        Me.WaterTempInputBox.Margin = New System.Windows.Forms.Padding(0)
        Me.WaterTempInputBox.Name = "WaterTempInputBox"
        Me.WaterTempInputBox.ShowButton = False
        Me.WaterTempInputBox.ShowUnits = True
        Me.WaterTempInputBox.Size = New System.Drawing.Size(77, 20)
        Me.WaterTempInputBox.TabIndex = 6
        Me.WaterTempInputBox.Template = Nothing
        Me.WaterTempInputBox.TextBoxWidth = 36
        Me.WaterTempInputBox.WatermarkColor = System.Drawing.SystemColors.GrayText
        Me.WaterTempInputBox.WatermarkEnabled = True
        Me.WaterTempInputBox.WatermarkFont = Nothing
        Me.WaterTempInputBox.WaterMarkText = ""
        '
        'WaterTempSliderPanel
        '
        Me.WaterTempSliderPanel.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TableLayoutPanel1.SetColumnSpan(Me.WaterTempSliderPanel, 2)
        Me.WaterTempSliderPanel.Controls.Add(Me.WaterTempInputBox)
        Me.WaterTempSliderPanel.Controls.Add(Me.WaterTempSlider)
        Me.WaterTempSliderPanel.Location = New System.Drawing.Point(0, 0)
        Me.WaterTempSliderPanel.Margin = New System.Windows.Forms.Padding(0)
        Me.WaterTempSliderPanel.Name = "WaterTempSliderPanel"
        Me.WaterTempSliderPanel.Size = New System.Drawing.Size(252, 27)
        Me.WaterTempSliderPanel.TabIndex = 0
        '
        'RCWaterTempSliderPanel
        '
        Me.RCWaterTempSliderPanel.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TableLayoutPanel1.SetColumnSpan(Me.RCWaterTempSliderPanel, 2)
        Me.RCWaterTempSliderPanel.Controls.Add(Me.RCWaterTempInputTextBox)
        Me.RCWaterTempSliderPanel.Controls.Add(Me.RCWaterTempSlider)
        Me.RCWaterTempSliderPanel.Location = New System.Drawing.Point(0, 27)
        Me.RCWaterTempSliderPanel.Margin = New System.Windows.Forms.Padding(0)
        Me.RCWaterTempSliderPanel.Name = "RCWaterTempSliderPanel"
        Me.RCWaterTempSliderPanel.Size = New System.Drawing.Size(252, 27)
        Me.RCWaterTempSliderPanel.TabIndex = 0
        '
        'RCWaterTempInputTextBox
        '
        Me.RCWaterTempInputTextBox.AdditionalText = Nothing
        Me.RCWaterTempInputTextBox.AllowEmpty = True
        Me.RCWaterTempInputTextBox.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.RCWaterTempInputTextBox.Location = New System.Drawing.Point(169, 4)
        Me.RCWaterTempInputTextBox.Name = "RCWaterTempInputTextBox"
        Me.RCWaterTempInputTextBox.ShowButton = False
        Me.RCWaterTempInputTextBox.ShowUnits = True
        Me.RCWaterTempInputTextBox.Size = New System.Drawing.Size(77, 20)
        Me.RCWaterTempInputTextBox.TabIndex = 6
        Me.RCWaterTempInputTextBox.Template = Nothing
        Me.RCWaterTempInputTextBox.TextBoxWidth = 36
        Me.RCWaterTempInputTextBox.WatermarkColor = System.Drawing.SystemColors.GrayText
        Me.RCWaterTempInputTextBox.WatermarkEnabled = True
        Me.RCWaterTempInputTextBox.WatermarkFont = Nothing
        Me.RCWaterTempInputTextBox.WaterMarkText = ""
        '
        'RCWaterTempSlider
        '
        Me.RCWaterTempSlider.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        '
        '
        '
        Me.RCWaterTempSlider.BackgroundStyle.BorderBottom = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.RCWaterTempSlider.BackgroundStyle.BorderBottomWidth = 2
        Me.RCWaterTempSlider.BackgroundStyle.BorderColor = System.Drawing.Color.DeepSkyBlue
        Me.RCWaterTempSlider.BackgroundStyle.BorderLeft = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.RCWaterTempSlider.BackgroundStyle.BorderLeftWidth = 2
        Me.RCWaterTempSlider.BackgroundStyle.BorderRight = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.RCWaterTempSlider.BackgroundStyle.BorderRightWidth = 2
        Me.RCWaterTempSlider.BackgroundStyle.BorderTop = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.RCWaterTempSlider.BackgroundStyle.BorderTopWidth = 2
        Me.RCWaterTempSlider.BackgroundStyle.Class = ""
        Me.RCWaterTempSlider.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.RCWaterTempSlider.FocusCuesEnabled = False
        Me.RCWaterTempSlider.LabelVisible = False
        Me.RCWaterTempSlider.Location = New System.Drawing.Point(0, 0)
        Me.RCWaterTempSlider.Name = "RCWaterTempSlider"
        Me.RCWaterTempSlider.Size = New System.Drawing.Size(166, 23)
        Me.RCWaterTempSlider.TabIndex = 5
        Me.RCWaterTempSlider.Value = 0
        '
        'Panel3
        '
        Me.Panel3.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel3.Controls.Add(Me.LockPicture)
        Me.Panel3.Controls.Add(Me.ResetLabel)
        Me.Panel3.Location = New System.Drawing.Point(127, 54)
        Me.Panel3.Margin = New System.Windows.Forms.Padding(0)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(125, 22)
        Me.Panel3.TabIndex = 1
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TableLayoutPanel1.AutoSize = True
        Me.TableLayoutPanel1.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.TableLayoutPanel1.ColumnCount = 2
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 125.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.TreeView1, 0, 4)
        Me.TableLayoutPanel1.Controls.Add(Me.LabelX2, 0, 3)
        Me.TableLayoutPanel1.Controls.Add(Me.PropertiesLabel, 0, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.RCWaterTempSliderPanel, 0, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.WaterTempSliderPanel, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.Panel3, 1, 2)
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(3, 3)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 5
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(252, 182)
        Me.TableLayoutPanel1.TabIndex = 12
        '
        'WaterTempNodeControl
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoSize = True
        Me.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.BackColor = System.Drawing.Color.White
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.Name = "WaterTempNodeControl"
        Me.Size = New System.Drawing.Size(257, 188)
        CType(Me.LockPicture, System.ComponentModel.ISupportInitialize).EndInit()
        Me.WaterTempSliderPanel.ResumeLayout(False)
        Me.RCWaterTempSliderPanel.ResumeLayout(False)
        Me.Panel3.ResumeLayout(False)
        Me.Panel3.PerformLayout()
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents ResetLabel As DevComponents.DotNetBar.LabelX
    Friend WithEvents WaterTempInputBox As Belderio.UI.MeasureInputTextBox
    Friend WithEvents WaterTempSlider As DevComponents.DotNetBar.Controls.Slider
    Friend WithEvents TreeView1 As System.Windows.Forms.TreeView
    Friend WithEvents LabelX2 As DevComponents.DotNetBar.LabelX
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents LockPicture As System.Windows.Forms.PictureBox
    Friend WithEvents PropertiesLabel As DevComponents.DotNetBar.LabelX
    Friend WithEvents WaterTempSliderPanel As System.Windows.Forms.Panel
    Friend WithEvents RCWaterTempSliderPanel As System.Windows.Forms.Panel
    Friend WithEvents RCWaterTempInputTextBox As Belderio.UI.MeasureInputTextBox
    Friend WithEvents RCWaterTempSlider As DevComponents.DotNetBar.Controls.Slider
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip

End Class
