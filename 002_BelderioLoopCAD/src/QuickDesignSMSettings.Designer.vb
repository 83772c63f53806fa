<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class QuickDesignSMSettings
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
        Me.LabelX1 = New DevComponents.DotNetBar.LabelX()
        Me.LabelX2 = New DevComponents.DotNetBar.LabelX()
        Me.LabelX3 = New DevComponents.DotNetBar.LabelX()
        Me.TubeTypeComboBoxEx = New DevComponents.DotNetBar.Controls.ComboBoxEx()
        Me.NumCircuitsIntegerInput = New DevComponents.Editors.IntegerInput()
        Me.LeaderLengthMeasureInputTextBox = New Belderio.UI.MeasureInputTextBox()
        Me.LabelX4 = New DevComponents.DotNetBar.LabelX()
        Me.LabelX5 = New DevComponents.DotNetBar.LabelX()
        Me.LabelX6 = New DevComponents.DotNetBar.LabelX()
        Me.DesignSpacingMeasureInputComboBox = New Belderio.UI.MeasureInputComboBox()
        Me.ManifoldComboBoxEx = New DevComponents.DotNetBar.Controls.ComboBoxEx()
        Me.CircuitSettingsLabelX = New DevComponents.DotNetBar.LabelX()
        Me.CircuitLengthMeasureLabel = New Belderio.UI.MeasureLabel()
        CType(Me.NumCircuitsIntegerInput, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'LabelX1
        '
        Me.LabelX1.AutoSize = True
        '
        '
        '
        Me.LabelX1.BackgroundStyle.Class = ""
        Me.LabelX1.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX1.Location = New System.Drawing.Point(111, 32)
        Me.LabelX1.Name = "LabelX1"
        Me.LabelX1.Size = New System.Drawing.Size(58, 15)
        Me.LabelX1.TabIndex = 1
        Me.LabelX1.Text = "Tube Type:"
        Me.LabelX1.TextAlignment = System.Drawing.StringAlignment.Far
        '
        'LabelX2
        '
        Me.LabelX2.AutoSize = True
        '
        '
        '
        Me.LabelX2.BackgroundStyle.Class = ""
        Me.LabelX2.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX2.Location = New System.Drawing.Point(73, 128)
        Me.LabelX2.Name = "LabelX2"
        Me.LabelX2.Size = New System.Drawing.Size(96, 15)
        Me.LabelX2.TabIndex = 2
        Me.LabelX2.Text = "Number of Circuits:"
        Me.LabelX2.TextAlignment = System.Drawing.StringAlignment.Far
        '
        'LabelX3
        '
        Me.LabelX3.AutoSize = True
        '
        '
        '
        Me.LabelX3.BackgroundStyle.Class = ""
        Me.LabelX3.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX3.Location = New System.Drawing.Point(93, 104)
        Me.LabelX3.Name = "LabelX3"
        Me.LabelX3.Size = New System.Drawing.Size(76, 15)
        Me.LabelX3.TabIndex = 3
        Me.LabelX3.Text = "Leader Length:"
        Me.LabelX3.TextAlignment = System.Drawing.StringAlignment.Far
        '
        'TubeTypeComboBoxEx
        '
        Me.TubeTypeComboBoxEx.DisplayMember = "Text"
        Me.TubeTypeComboBoxEx.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.TubeTypeComboBoxEx.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.TubeTypeComboBoxEx.FormattingEnabled = True
        Me.TubeTypeComboBoxEx.ItemHeight = 14
        Me.TubeTypeComboBoxEx.Location = New System.Drawing.Point(178, 29)
        Me.TubeTypeComboBoxEx.Name = "TubeTypeComboBoxEx"
        Me.TubeTypeComboBoxEx.Size = New System.Drawing.Size(295, 20)
        Me.TubeTypeComboBoxEx.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.TubeTypeComboBoxEx.TabIndex = 4
        '
        'NumCircuitsIntegerInput
        '
        '
        '
        '
        Me.NumCircuitsIntegerInput.BackgroundStyle.Class = "DateTimeInputBackground"
        Me.NumCircuitsIntegerInput.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.NumCircuitsIntegerInput.ButtonFreeText.Shortcut = DevComponents.DotNetBar.eShortcut.F2
        Me.NumCircuitsIntegerInput.Location = New System.Drawing.Point(178, 125)
        Me.NumCircuitsIntegerInput.MinValue = 0
        Me.NumCircuitsIntegerInput.Name = "NumCircuitsIntegerInput"
        Me.NumCircuitsIntegerInput.ShowUpDown = True
        Me.NumCircuitsIntegerInput.Size = New System.Drawing.Size(105, 20)
        Me.NumCircuitsIntegerInput.TabIndex = 5
        Me.NumCircuitsIntegerInput.Value = 1
        '
        'LeaderLengthMeasureInputTextBox
        '
        Me.LeaderLengthMeasureInputTextBox.AdditionalText = Nothing
        Me.LeaderLengthMeasureInputTextBox.AllowEmpty = True
        Me.LeaderLengthMeasureInputTextBox.AutoSize = True
        Me.LeaderLengthMeasureInputTextBox.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.LeaderLengthMeasureInputTextBox.Location = New System.Drawing.Point(178, 101)
        Me.LeaderLengthMeasureInputTextBox.Margin = New System.Windows.Forms.Padding(0)
        Me.LeaderLengthMeasureInputTextBox.Name = "LeaderLengthMeasureInputTextBox"
        Me.LeaderLengthMeasureInputTextBox.ShowButton = False
        Me.LeaderLengthMeasureInputTextBox.ShowUnits = True
        Me.LeaderLengthMeasureInputTextBox.Size = New System.Drawing.Size(105, 20)
        Me.LeaderLengthMeasureInputTextBox.TabIndex = 6
        Me.LeaderLengthMeasureInputTextBox.Template = Nothing
        Me.LeaderLengthMeasureInputTextBox.TextBoxWidth = 105
        Me.LeaderLengthMeasureInputTextBox.WatermarkColor = System.Drawing.SystemColors.GrayText
        Me.LeaderLengthMeasureInputTextBox.WatermarkEnabled = True
        Me.LeaderLengthMeasureInputTextBox.WatermarkFont = Nothing
        Me.LeaderLengthMeasureInputTextBox.WaterMarkText = ""
        '
        'LabelX4
        '
        Me.LabelX4.AutoSize = True
        '
        '
        '
        Me.LabelX4.BackgroundStyle.Class = ""
        Me.LabelX4.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX4.Location = New System.Drawing.Point(124, 80)
        Me.LabelX4.Name = "LabelX4"
        Me.LabelX4.Size = New System.Drawing.Size(45, 15)
        Me.LabelX4.TabIndex = 3
        Me.LabelX4.Text = "Spacing:"
        Me.LabelX4.TextAlignment = System.Drawing.StringAlignment.Far
        '
        'LabelX5
        '
        Me.LabelX5.AutoSize = True
        '
        '
        '
        Me.LabelX5.BackgroundStyle.Class = ""
        Me.LabelX5.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX5.Location = New System.Drawing.Point(96, 152)
        Me.LabelX5.Name = "LabelX5"
        Me.LabelX5.Size = New System.Drawing.Size(73, 15)
        Me.LabelX5.TabIndex = 3
        Me.LabelX5.Text = "Circuit Length:"
        Me.LabelX5.TextAlignment = System.Drawing.StringAlignment.Far
        '
        'LabelX6
        '
        Me.LabelX6.AutoSize = True
        '
        '
        '
        Me.LabelX6.BackgroundStyle.Class = ""
        Me.LabelX6.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX6.Location = New System.Drawing.Point(122, 57)
        Me.LabelX6.Name = "LabelX6"
        Me.LabelX6.Size = New System.Drawing.Size(47, 15)
        Me.LabelX6.TabIndex = 2
        Me.LabelX6.Text = "Manifold:"
        Me.LabelX6.TextAlignment = System.Drawing.StringAlignment.Far
        '
        'DesignSpacingMeasureInputComboBox
        '
        Me.DesignSpacingMeasureInputComboBox.AdditionalText = Nothing
        Me.DesignSpacingMeasureInputComboBox.AllowEmpty = True
        Me.DesignSpacingMeasureInputComboBox.AutoSize = True
        Me.DesignSpacingMeasureInputComboBox.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.DesignSpacingMeasureInputComboBox.AutoValidateOnSelectionChanged = True
        Me.DesignSpacingMeasureInputComboBox.Location = New System.Drawing.Point(178, 76)
        Me.DesignSpacingMeasureInputComboBox.Margin = New System.Windows.Forms.Padding(5, 2, 0, 2)
        Me.DesignSpacingMeasureInputComboBox.Name = "DesignSpacingMeasureInputComboBox"
        Me.DesignSpacingMeasureInputComboBox.Size = New System.Drawing.Size(146, 22)
        Me.DesignSpacingMeasureInputComboBox.Sorted = False
        Me.DesignSpacingMeasureInputComboBox.TabIndex = 8
        Me.DesignSpacingMeasureInputComboBox.TextBoxWidth = 105
        '
        'ManifoldComboBoxEx
        '
        Me.ManifoldComboBoxEx.DisplayMember = "Text"
        Me.ManifoldComboBoxEx.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.ManifoldComboBoxEx.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ManifoldComboBoxEx.FormattingEnabled = True
        Me.ManifoldComboBoxEx.ItemHeight = 14
        Me.ManifoldComboBoxEx.Location = New System.Drawing.Point(178, 53)
        Me.ManifoldComboBoxEx.Name = "ManifoldComboBoxEx"
        Me.ManifoldComboBoxEx.Size = New System.Drawing.Size(295, 20)
        Me.ManifoldComboBoxEx.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.ManifoldComboBoxEx.TabIndex = 9
        '
        'CircuitSettingsLabelX
        '
        Me.CircuitSettingsLabelX.AutoSize = True
        '
        '
        '
        Me.CircuitSettingsLabelX.BackgroundStyle.Class = ""
        Me.CircuitSettingsLabelX.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.CircuitSettingsLabelX.Location = New System.Drawing.Point(3, 3)
        Me.CircuitSettingsLabelX.Name = "CircuitSettingsLabelX"
        Me.CircuitSettingsLabelX.Size = New System.Drawing.Size(145, 15)
        Me.CircuitSettingsLabelX.TabIndex = 10
        Me.CircuitSettingsLabelX.Text = "Qucik Design Circuit Settings"
        '
        'CircuitLengthMeasureLabel
        '
        Me.CircuitLengthMeasureLabel.AutoSize = True
        Me.CircuitLengthMeasureLabel.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.CircuitLengthMeasureLabel.Location = New System.Drawing.Point(178, 148)
        Me.CircuitLengthMeasureLabel.Margin = New System.Windows.Forms.Padding(0)
        Me.CircuitLengthMeasureLabel.Name = "CircuitLengthMeasureLabel"
        Me.CircuitLengthMeasureLabel.Size = New System.Drawing.Size(146, 23)
        Me.CircuitLengthMeasureLabel.TabIndex = 12
        '
        'QuickDesignSMSettings
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.CircuitLengthMeasureLabel)
        Me.Controls.Add(Me.CircuitSettingsLabelX)
        Me.Controls.Add(Me.ManifoldComboBoxEx)
        Me.Controls.Add(Me.DesignSpacingMeasureInputComboBox)
        Me.Controls.Add(Me.LeaderLengthMeasureInputTextBox)
        Me.Controls.Add(Me.NumCircuitsIntegerInput)
        Me.Controls.Add(Me.LabelX4)
        Me.Controls.Add(Me.LabelX5)
        Me.Controls.Add(Me.TubeTypeComboBoxEx)
        Me.Controls.Add(Me.LabelX6)
        Me.Controls.Add(Me.LabelX3)
        Me.Controls.Add(Me.LabelX2)
        Me.Controls.Add(Me.LabelX1)
        Me.Name = "QuickDesignSMSettings"
        Me.Size = New System.Drawing.Size(655, 185)
        CType(Me.NumCircuitsIntegerInput, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents LabelX1 As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX2 As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX3 As DevComponents.DotNetBar.LabelX
    Friend WithEvents TubeTypeComboBoxEx As DevComponents.DotNetBar.Controls.ComboBoxEx
    Friend WithEvents NumCircuitsIntegerInput As DevComponents.Editors.IntegerInput
    Friend WithEvents LeaderLengthMeasureInputTextBox As UI.MeasureInputTextBox
    Friend WithEvents LabelX4 As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX5 As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX6 As DevComponents.DotNetBar.LabelX
    Friend WithEvents DesignSpacingMeasureInputComboBox As UI.MeasureInputComboBox
    Friend WithEvents ManifoldComboBoxEx As DevComponents.DotNetBar.Controls.ComboBoxEx
    Friend WithEvents CircuitSettingsLabelX As DevComponents.DotNetBar.LabelX
    Friend WithEvents CircuitLengthMeasureLabel As UI.MeasureLabel
End Class
