Namespace ManualD.Fittings.Defaults
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FlexDuctDefaultsControl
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
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.SagStyleComboBoxEx = New DevComponents.DotNetBar.Controls.ComboBoxEx()
        Me.IsCompressedLabelX = New DevComponents.DotNetBar.LabelX()
        Me.SagStyleLabelX = New DevComponents.DotNetBar.LabelX()
        Me.FlexDuctHeaderLabelX = New DevComponents.DotNetBar.LabelX()
        Me.IsCompressedCheckBoxX1 = New DevComponents.DotNetBar.Controls.CheckBoxX()
        Me.FlexDuctCompressionLabelX = New DevComponents.DotNetBar.LabelX()
        Me.FlexDuctCompressionIntegerInput = New DevComponents.Editors.IntegerInput()
        Me.TableLayoutPanel1.SuspendLayout()
        CType(Me.FlexDuctCompressionIntegerInput, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.ColumnCount = 2
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 150.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.FlexDuctHeaderLabelX, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.FlexDuctCompressionLabelX, 0, 3)
        Me.TableLayoutPanel1.Controls.Add(Me.FlexDuctCompressionIntegerInput, 1, 3)
        Me.TableLayoutPanel1.Controls.Add(Me.SagStyleLabelX, 0, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.IsCompressedLabelX, 0, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.SagStyleComboBoxEx, 1, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.IsCompressedCheckBoxX1, 1, 2)
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(3, 3)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 5
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(488, 104)
        Me.TableLayoutPanel1.TabIndex = 1
        '
        'SagStyleComboBoxEx
        '
        Me.SagStyleComboBoxEx.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.SagStyleComboBoxEx.DisplayMember = "Text"
        Me.SagStyleComboBoxEx.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.SagStyleComboBoxEx.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.SagStyleComboBoxEx.FormattingEnabled = True
        Me.SagStyleComboBoxEx.ItemHeight = 16
        Me.SagStyleComboBoxEx.Location = New System.Drawing.Point(153, 26)
        Me.SagStyleComboBoxEx.Name = "SagStyleComboBoxEx"
        Me.SagStyleComboBoxEx.Size = New System.Drawing.Size(188, 22)
        Me.SagStyleComboBoxEx.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.SagStyleComboBoxEx.TabIndex = 66
        '
        'IsCompressedLabelX
        '
        Me.IsCompressedLabelX.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.IsCompressedLabelX.AutoSize = True
        '
        '
        '
        Me.IsCompressedLabelX.BackgroundStyle.Class = ""
        Me.IsCompressedLabelX.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.IsCompressedLabelX.Location = New System.Drawing.Point(72, 56)
        Me.IsCompressedLabelX.Margin = New System.Windows.Forms.Padding(3, 3, 10, 3)
        Me.IsCompressedLabelX.Name = "IsCompressedLabelX"
        Me.IsCompressedLabelX.Size = New System.Drawing.Size(68, 15)
        Me.IsCompressedLabelX.TabIndex = 64
        Me.IsCompressedLabelX.Text = "Compressed:"
        Me.IsCompressedLabelX.TextAlignment = System.Drawing.StringAlignment.Far
        '
        'SagStyleLabelX
        '
        Me.SagStyleLabelX.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.SagStyleLabelX.AutoSize = True
        '
        '
        '
        Me.SagStyleLabelX.BackgroundStyle.Class = ""
        Me.SagStyleLabelX.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.SagStyleLabelX.Location = New System.Drawing.Point(87, 29)
        Me.SagStyleLabelX.Margin = New System.Windows.Forms.Padding(3, 3, 10, 3)
        Me.SagStyleLabelX.Name = "SagStyleLabelX"
        Me.SagStyleLabelX.Size = New System.Drawing.Size(53, 15)
        Me.SagStyleLabelX.TabIndex = 63
        Me.SagStyleLabelX.Text = "Sag Style:"
        Me.SagStyleLabelX.TextAlignment = System.Drawing.StringAlignment.Far
        '
        'FlexDuctHeaderLabelX
        '
        Me.FlexDuctHeaderLabelX.BackColor = System.Drawing.Color.Transparent
        '
        '
        '
        Me.FlexDuctHeaderLabelX.BackgroundStyle.BackColor = System.Drawing.Color.Transparent
        Me.FlexDuctHeaderLabelX.BackgroundStyle.BorderBottomColor = System.Drawing.Color.FromArgb(CType(CType(101, Byte), Integer), CType(CType(147, Byte), Integer), CType(CType(207, Byte), Integer))
        Me.FlexDuctHeaderLabelX.BackgroundStyle.BorderBottomWidth = 2
        Me.FlexDuctHeaderLabelX.BackgroundStyle.Class = ""
        Me.FlexDuctHeaderLabelX.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.FlexDuctHeaderLabelX.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FlexDuctHeaderLabelX.ForeColor = System.Drawing.Color.FromArgb(CType(CType(21, Byte), Integer), CType(CType(66, Byte), Integer), CType(CType(139, Byte), Integer))
        Me.FlexDuctHeaderLabelX.Location = New System.Drawing.Point(3, 3)
        Me.FlexDuctHeaderLabelX.Name = "FlexDuctHeaderLabelX"
        Me.FlexDuctHeaderLabelX.Size = New System.Drawing.Size(144, 17)
        Me.FlexDuctHeaderLabelX.TabIndex = 65
        Me.FlexDuctHeaderLabelX.Text = "Flex Duct Settings"
        '
        'IsCompressedCheckBoxX1
        '
        Me.IsCompressedCheckBoxX1.Anchor = System.Windows.Forms.AnchorStyles.Left
        '
        '
        '
        Me.IsCompressedCheckBoxX1.BackgroundStyle.Class = ""
        Me.IsCompressedCheckBoxX1.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.IsCompressedCheckBoxX1.Location = New System.Drawing.Point(153, 54)
        Me.IsCompressedCheckBoxX1.Name = "IsCompressedCheckBoxX1"
        Me.IsCompressedCheckBoxX1.Size = New System.Drawing.Size(20, 20)
        Me.IsCompressedCheckBoxX1.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.IsCompressedCheckBoxX1.TabIndex = 72
        '
        'FlexDuctCompressionLabelX
        '
        Me.FlexDuctCompressionLabelX.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.FlexDuctCompressionLabelX.AutoSize = True
        '
        '
        '
        Me.FlexDuctCompressionLabelX.BackgroundStyle.Class = ""
        Me.FlexDuctCompressionLabelX.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.FlexDuctCompressionLabelX.Location = New System.Drawing.Point(57, 82)
        Me.FlexDuctCompressionLabelX.Margin = New System.Windows.Forms.Padding(3, 3, 10, 3)
        Me.FlexDuctCompressionLabelX.Name = "FlexDuctCompressionLabelX"
        Me.FlexDuctCompressionLabelX.Size = New System.Drawing.Size(83, 15)
        Me.FlexDuctCompressionLabelX.TabIndex = 73
        Me.FlexDuctCompressionLabelX.Text = "Compression %:"
        Me.FlexDuctCompressionLabelX.TextAlignment = System.Drawing.StringAlignment.Far
        '
        'FlexDuctCompressionIntegerInput
        '
        Me.FlexDuctCompressionIntegerInput.Anchor = System.Windows.Forms.AnchorStyles.Left
        '
        '
        '
        Me.FlexDuctCompressionIntegerInput.BackgroundStyle.Class = "DateTimeInputBackground"
        Me.FlexDuctCompressionIntegerInput.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.FlexDuctCompressionIntegerInput.ButtonFreeText.Shortcut = DevComponents.DotNetBar.eShortcut.F2
        Me.FlexDuctCompressionIntegerInput.Location = New System.Drawing.Point(153, 80)
        Me.FlexDuctCompressionIntegerInput.MaxValue = 100
        Me.FlexDuctCompressionIntegerInput.MinValue = 0
        Me.FlexDuctCompressionIntegerInput.Name = "FlexDuctCompressionIntegerInput"
        Me.FlexDuctCompressionIntegerInput.ShowUpDown = True
        Me.FlexDuctCompressionIntegerInput.Size = New System.Drawing.Size(54, 20)
        Me.FlexDuctCompressionIntegerInput.TabIndex = 74
        '
        'FlexDuctDefaultsControl
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoSize = True
        Me.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.Name = "FlexDuctDefaultsControl"
        Me.Size = New System.Drawing.Size(494, 110)
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.PerformLayout()
        CType(Me.FlexDuctCompressionIntegerInput, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents SagStyleComboBoxEx As DevComponents.DotNetBar.Controls.ComboBoxEx
    Friend WithEvents IsCompressedLabelX As DevComponents.DotNetBar.LabelX
    Friend WithEvents SagStyleLabelX As DevComponents.DotNetBar.LabelX
    Friend WithEvents FlexDuctHeaderLabelX As DevComponents.DotNetBar.LabelX
    Friend WithEvents IsCompressedCheckBoxX1 As DevComponents.DotNetBar.Controls.CheckBoxX
    Friend WithEvents FlexDuctCompressionLabelX As DevComponents.DotNetBar.LabelX
    Friend WithEvents FlexDuctCompressionIntegerInput As DevComponents.Editors.IntegerInput
End Class
End Namespace
