<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class RoomObjectProperties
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(RoomObjectProperties))
        Me.RoomObjectTab = New System.Windows.Forms.TabPage()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.TotalAreaLabel = New Belderio.UI.MeasureLabel()
        Me.LabelX4 = New DevComponents.DotNetBar.LabelX()
        Me.CircuitOffsetInputBox = New Belderio.UI.MeasureInputTextBox()
        Me.AllowCircuitBelowCheckBox = New DevComponents.DotNetBar.Controls.CheckBoxX()
        Me.LabelX1 = New DevComponents.DotNetBar.LabelX()
        Me.LabelX2 = New DevComponents.DotNetBar.LabelX()
        Me.FillColorLabel = New DevComponents.DotNetBar.LabelX()
        Me.BorderColorLabel = New DevComponents.DotNetBar.LabelX()
        Me.FillColorPicker = New DevComponents.DotNetBar.ColorPickerButton()
        Me.BorderColorPicker = New DevComponents.DotNetBar.ColorPickerButton()
        Me.LabelX3 = New DevComponents.DotNetBar.LabelX()
        Me.RoomObjectNameTextBox = New DevComponents.DotNetBar.Controls.TextBoxX()
        Me.RoomObjectTabControl = New System.Windows.Forms.TabControl()
        Me.LabelX5 = New DevComponents.DotNetBar.LabelX()
        Me.HeightMeasureInputBox = New Belderio.UI.MeasureInputTextBox()
        Me.RoomObjectTab.SuspendLayout()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.RoomObjectTabControl.SuspendLayout()
        Me.SuspendLayout()
        '
        'RoomObjectTab
        '
        Me.RoomObjectTab.Controls.Add(Me.TableLayoutPanel1)
        Me.RoomObjectTab.Location = New System.Drawing.Point(4, 22)
        Me.RoomObjectTab.Name = "RoomObjectTab"
        Me.RoomObjectTab.Padding = New System.Windows.Forms.Padding(3)
        Me.RoomObjectTab.Size = New System.Drawing.Size(392, 218)
        Me.RoomObjectTab.TabIndex = 0
        Me.RoomObjectTab.Text = "Room Object"
        Me.RoomObjectTab.UseVisualStyleBackColor = True
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.AutoSize = True
        Me.TableLayoutPanel1.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.TableLayoutPanel1.ColumnCount = 2
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel1.Controls.Add(Me.TotalAreaLabel, 1, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.LabelX4, 0, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.CircuitOffsetInputBox, 1, 3)
        Me.TableLayoutPanel1.Controls.Add(Me.AllowCircuitBelowCheckBox, 1, 4)
        Me.TableLayoutPanel1.Controls.Add(Me.LabelX1, 0, 3)
        Me.TableLayoutPanel1.Controls.Add(Me.LabelX2, 0, 4)
        Me.TableLayoutPanel1.Controls.Add(Me.FillColorLabel, 0, 5)
        Me.TableLayoutPanel1.Controls.Add(Me.BorderColorLabel, 0, 6)
        Me.TableLayoutPanel1.Controls.Add(Me.FillColorPicker, 1, 5)
        Me.TableLayoutPanel1.Controls.Add(Me.BorderColorPicker, 1, 6)
        Me.TableLayoutPanel1.Controls.Add(Me.LabelX3, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.RoomObjectNameTextBox, 1, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.LabelX5, 0, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.HeightMeasureInputBox, 1, 2)
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(3, 3)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 7
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 30.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 30.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 30.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 30.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 30.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 30.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 30.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(283, 210)
        Me.TableLayoutPanel1.TabIndex = 0
        '
        'TotalAreaLabel
        '
        Me.TotalAreaLabel.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.TotalAreaLabel.AutoSize = True
        Me.TotalAreaLabel.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.TotalAreaLabel.Location = New System.Drawing.Point(119, 35)
        Me.TotalAreaLabel.Margin = New System.Windows.Forms.Padding(6, 3, 3, 3)
        Me.TotalAreaLabel.Name = "TotalAreaLabel"
        Me.TotalAreaLabel.Size = New System.Drawing.Size(161, 19)
        Me.TotalAreaLabel.TabIndex = 1
        '
        'LabelX4
        '
        Me.LabelX4.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.LabelX4.Location = New System.Drawing.Point(10, 36)
        Me.LabelX4.Name = "LabelX4"
        Me.LabelX4.Size = New System.Drawing.Size(100, 18)
        Me.LabelX4.TabIndex = 10
        Me.LabelX4.Text = "Total Area:"
        Me.LabelX4.TextAlignment = System.Drawing.StringAlignment.Far
        '
        'CircuitOffsetInputBox
        '
        Me.CircuitOffsetInputBox.AdditionalText = Nothing
        Me.CircuitOffsetInputBox.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.CircuitOffsetInputBox.AutoSize = True
        Me.CircuitOffsetInputBox.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.CircuitOffsetInputBox.Location = New System.Drawing.Point(117, 94)
        Me.CircuitOffsetInputBox.Margin = New System.Windows.Forms.Padding(4, 3, 3, 3)
        Me.CircuitOffsetInputBox.Name = "CircuitOffsetInputBox"
        Me.CircuitOffsetInputBox.ShowButton = False
        Me.CircuitOffsetInputBox.Size = New System.Drawing.Size(126, 22)
        Me.CircuitOffsetInputBox.TabIndex = 0
        Me.CircuitOffsetInputBox.Template = Nothing
        Me.CircuitOffsetInputBox.TextBoxWidth = 85
        Me.CircuitOffsetInputBox.WatermarkColor = System.Drawing.SystemColors.GrayText
        Me.CircuitOffsetInputBox.WatermarkEnabled = True
        Me.CircuitOffsetInputBox.WatermarkFont = Nothing
        Me.CircuitOffsetInputBox.WaterMarkText = ""
        '
        'AllowCircuitBelowCheckBox
        '
        Me.AllowCircuitBelowCheckBox.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.AllowCircuitBelowCheckBox.Location = New System.Drawing.Point(115, 127)
        Me.AllowCircuitBelowCheckBox.Margin = New System.Windows.Forms.Padding(2, 0, 0, 0)
        Me.AllowCircuitBelowCheckBox.Name = "AllowCircuitBelowCheckBox"
        Me.AllowCircuitBelowCheckBox.Size = New System.Drawing.Size(75, 15)
        Me.AllowCircuitBelowCheckBox.TabIndex = 1
        '
        'LabelX1
        '
        Me.LabelX1.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.LabelX1.Location = New System.Drawing.Point(10, 94)
        Me.LabelX1.Name = "LabelX1"
        Me.LabelX1.Size = New System.Drawing.Size(100, 21)
        Me.LabelX1.TabIndex = 2
        Me.LabelX1.Text = "Circuit Offset:"
        Me.LabelX1.TextAlignment = System.Drawing.StringAlignment.Far
        '
        'LabelX2
        '
        Me.LabelX2.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.LabelX2.Location = New System.Drawing.Point(3, 125)
        Me.LabelX2.Name = "LabelX2"
        Me.LabelX2.Size = New System.Drawing.Size(107, 19)
        Me.LabelX2.TabIndex = 3
        Me.LabelX2.Text = "Allow Circuit Below:"
        Me.LabelX2.TextAlignment = System.Drawing.StringAlignment.Far
        '
        'FillColorLabel
        '
        Me.FillColorLabel.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.FillColorLabel.Location = New System.Drawing.Point(10, 158)
        Me.FillColorLabel.Name = "FillColorLabel"
        Me.FillColorLabel.Size = New System.Drawing.Size(100, 13)
        Me.FillColorLabel.TabIndex = 4
        Me.FillColorLabel.Text = "Fill Color:"
        Me.FillColorLabel.TextAlignment = System.Drawing.StringAlignment.Far
        '
        'BorderColorLabel
        '
        Me.BorderColorLabel.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.BorderColorLabel.Location = New System.Drawing.Point(10, 188)
        Me.BorderColorLabel.Name = "BorderColorLabel"
        Me.BorderColorLabel.Size = New System.Drawing.Size(100, 14)
        Me.BorderColorLabel.TabIndex = 5
        Me.BorderColorLabel.Text = "Border Color:"
        Me.BorderColorLabel.TextAlignment = System.Drawing.StringAlignment.Far
        '
        'FillColorPicker
        '
        Me.FillColorPicker.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.FillColorPicker.ColorTable = DevComponents.DotNetBar.eButtonColor.OrangeWithBackground
        Me.FillColorPicker.Image = CType(resources.GetObject("FillColorPicker.Image"), System.Drawing.Image)
        Me.FillColorPicker.Location = New System.Drawing.Point(116, 153)
        Me.FillColorPicker.Name = "FillColorPicker"
        Me.FillColorPicker.SelectedColorImageRectangle = New System.Drawing.Rectangle(2, 2, 12, 12)
        Me.FillColorPicker.Size = New System.Drawing.Size(41, 23)
        Me.FillColorPicker.TabIndex = 6
        '
        'BorderColorPicker
        '
        Me.BorderColorPicker.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.BorderColorPicker.ColorTable = DevComponents.DotNetBar.eButtonColor.OrangeWithBackground
        Me.BorderColorPicker.Image = CType(resources.GetObject("BorderColorPicker.Image"), System.Drawing.Image)
        Me.BorderColorPicker.Location = New System.Drawing.Point(116, 183)
        Me.BorderColorPicker.Name = "BorderColorPicker"
        Me.BorderColorPicker.SelectedColorImageRectangle = New System.Drawing.Rectangle(2, 2, 12, 12)
        Me.BorderColorPicker.Size = New System.Drawing.Size(41, 23)
        Me.BorderColorPicker.TabIndex = 7
        '
        'LabelX3
        '
        Me.LabelX3.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.LabelX3.Location = New System.Drawing.Point(10, 4)
        Me.LabelX3.Name = "LabelX3"
        Me.LabelX3.Size = New System.Drawing.Size(100, 21)
        Me.LabelX3.TabIndex = 8
        Me.LabelX3.Text = "Name:"
        Me.LabelX3.TextAlignment = System.Drawing.StringAlignment.Far
        '
        'RoomObjectNameTextBox
        '
        Me.RoomObjectNameTextBox.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.RoomObjectNameTextBox.Border.Class = "TextBoxBorder"
        Me.RoomObjectNameTextBox.Location = New System.Drawing.Point(116, 5)
        Me.RoomObjectNameTextBox.Name = "RoomObjectNameTextBox"
        Me.RoomObjectNameTextBox.Size = New System.Drawing.Size(85, 20)
        Me.RoomObjectNameTextBox.TabIndex = 9
        '
        'RoomObjectTabControl
        '
        Me.RoomObjectTabControl.Controls.Add(Me.RoomObjectTab)
        Me.RoomObjectTabControl.Dock = System.Windows.Forms.DockStyle.Fill
        Me.RoomObjectTabControl.Location = New System.Drawing.Point(0, 0)
        Me.RoomObjectTabControl.Name = "RoomObjectTabControl"
        Me.RoomObjectTabControl.SelectedIndex = 0
        Me.RoomObjectTabControl.Size = New System.Drawing.Size(400, 244)
        Me.RoomObjectTabControl.TabIndex = 2
        '
        'LabelX5
        '
        Me.LabelX5.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.LabelX5.Location = New System.Drawing.Point(10, 66)
        Me.LabelX5.Name = "LabelX5"
        Me.LabelX5.Size = New System.Drawing.Size(100, 18)
        Me.LabelX5.TabIndex = 10
        Me.LabelX5.Text = "Height:"
        Me.LabelX5.TextAlignment = System.Drawing.StringAlignment.Far
        '
        'HeightMeasureInputBox
        '
        Me.HeightMeasureInputBox.AdditionalText = Nothing
        Me.HeightMeasureInputBox.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.HeightMeasureInputBox.AutoSize = True
        Me.HeightMeasureInputBox.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.HeightMeasureInputBox.Location = New System.Drawing.Point(117, 65)
        Me.HeightMeasureInputBox.Margin = New System.Windows.Forms.Padding(4, 3, 3, 3)
        Me.HeightMeasureInputBox.Name = "HeightMeasureInputBox"
        Me.HeightMeasureInputBox.ShowButton = False
        Me.HeightMeasureInputBox.Size = New System.Drawing.Size(126, 20)
        Me.HeightMeasureInputBox.TabIndex = 0
        Me.HeightMeasureInputBox.Template = Nothing
        Me.HeightMeasureInputBox.TextBoxWidth = 85
        Me.HeightMeasureInputBox.WatermarkColor = System.Drawing.SystemColors.GrayText
        Me.HeightMeasureInputBox.WatermarkEnabled = True
        Me.HeightMeasureInputBox.WatermarkFont = Nothing
        Me.HeightMeasureInputBox.WaterMarkText = ""
        '
        'RoomObjectProperties
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.RoomObjectTabControl)
        Me.Name = "RoomObjectProperties"
        Me.Size = New System.Drawing.Size(400, 244)
        Me.RoomObjectTab.ResumeLayout(False)
        Me.RoomObjectTab.PerformLayout()
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.PerformLayout()
        Me.RoomObjectTabControl.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents RoomObjectTab As TabPage
    Friend WithEvents RoomObjectTabControl As TabControl
    Friend WithEvents TableLayoutPanel1 As TableLayoutPanel
    Friend WithEvents CircuitOffsetInputBox As Belderio.UI.MeasureInputTextBox
    Friend WithEvents AllowCircuitBelowCheckBox As DevComponents.DotNetBar.Controls.CheckBoxX
    Friend WithEvents LabelX1 As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX2 As DevComponents.DotNetBar.LabelX
    Friend WithEvents FillColorLabel As DevComponents.DotNetBar.LabelX
    Friend WithEvents BorderColorLabel As DevComponents.DotNetBar.LabelX
    Friend WithEvents FillColorPicker As DevComponents.DotNetBar.ColorPickerButton
    Friend WithEvents BorderColorPicker As DevComponents.DotNetBar.ColorPickerButton
    Friend WithEvents LabelX3 As DevComponents.DotNetBar.LabelX
    Friend WithEvents RoomObjectNameTextBox As DevComponents.DotNetBar.Controls.TextBoxX
    Friend WithEvents LabelX4 As DevComponents.DotNetBar.LabelX
    Friend WithEvents TotalAreaLabel As Belderio.UI.MeasureLabel
    Friend WithEvents LabelX5 As DevComponents.DotNetBar.LabelX
    Friend WithEvents HeightMeasureInputBox As Belderio.UI.MeasureInputTextBox
End Class
