<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class OtherOptionsControl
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
        Me.SupplementalWarningLimit = New DevComponents.Editors.IntegerInput()
        Me.LabelX1 = New DevComponents.DotNetBar.LabelX()
        Me.LabelX2 = New DevComponents.DotNetBar.LabelX()
        Me.LabelX3 = New DevComponents.DotNetBar.LabelX()
        Me.CircuitGenerationWarningsCheckboxX = New DevComponents.DotNetBar.Controls.CheckBoxX()
        Me.PercentLabelX = New DevComponents.DotNetBar.LabelX()
        Me.SafetyPercentDoubleInput = New DevComponents.Editors.DoubleInput()
        Me.SafetyPercentLabelX = New DevComponents.DotNetBar.LabelX()
        Me.CoilDescriptionLabelX = New DevComponents.DotNetBar.LabelX()
        CType(Me.SupplementalWarningLimit, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SafetyPercentDoubleInput, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'SupplementalWarningLimit
        '
        '
        '
        '
        Me.SupplementalWarningLimit.BackgroundStyle.Class = "DateTimeInputBackground"
        Me.SupplementalWarningLimit.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        '
        '
        Me.SupplementalWarningLimit.ButtonFreeText.Shortcut = DevComponents.DotNetBar.eShortcut.F2
        Me.SupplementalWarningLimit.Increment = 5
        Me.SupplementalWarningLimit.Location = New System.Drawing.Point(167, 25)
        Me.SupplementalWarningLimit.MaxValue = 500
        Me.SupplementalWarningLimit.MinValue = 0
        Me.SupplementalWarningLimit.Name = "SupplementalWarningLimit"
        Me.SupplementalWarningLimit.ShowUpDown = True
        Me.SupplementalWarningLimit.Size = New System.Drawing.Size(80, 20)
        Me.SupplementalWarningLimit.TabIndex = 0
        '
        'LabelX1
        '
        Me.LabelX1.BackgroundStyle.Class = ""
        Me.LabelX1.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX1.Location = New System.Drawing.Point(14, 22)
        Me.LabelX1.Name = "LabelX1"
        Me.LabelX1.Size = New System.Drawing.Size(147, 23)
        Me.LabelX1.TabIndex = 1
        Me.LabelX1.Text = "Supplemental Warning Limit:"
        '
        'LabelX2
        '
        Me.LabelX2.BackgroundStyle.Class = ""
        Me.LabelX2.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX2.Location = New System.Drawing.Point(253, 22)
        Me.LabelX2.Name = "LabelX2"
        Me.LabelX2.Size = New System.Drawing.Size(141, 23)
        Me.LabelX2.TabIndex = 2
        Me.LabelX2.Text = "(% of total radiant load)"
        '
        'LabelX3
        '
        Me.LabelX3.BackgroundStyle.Class = ""
        Me.LabelX3.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX3.Location = New System.Drawing.Point(14, 51)
        Me.LabelX3.Name = "LabelX3"
        Me.LabelX3.Size = New System.Drawing.Size(328, 23)
        Me.LabelX3.TabIndex = 3
        Me.LabelX3.Text = "Determines when supplemental warning is displayed on reports."
        '
        'CircuitGenerationWarningsCheckboxX
        '
        Me.CircuitGenerationWarningsCheckboxX.AutoSize = True
        '
        '
        '
        Me.CircuitGenerationWarningsCheckboxX.BackgroundStyle.Class = ""
        Me.CircuitGenerationWarningsCheckboxX.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.CircuitGenerationWarningsCheckboxX.Location = New System.Drawing.Point(14, 84)
        Me.CircuitGenerationWarningsCheckboxX.Name = "CircuitGenerationWarningsCheckboxX"
        Me.CircuitGenerationWarningsCheckboxX.Size = New System.Drawing.Size(216, 15)
        Me.CircuitGenerationWarningsCheckboxX.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.CircuitGenerationWarningsCheckboxX.TabIndex = 4
        Me.CircuitGenerationWarningsCheckboxX.Text = "Show circuit generation warning dialogs"
        '
        'PercentLabelX
        '
        Me.PercentLabelX.AutoSize = True
        Me.PercentLabelX.BackgroundStyle.Class = ""
        Me.PercentLabelX.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.PercentLabelX.Location = New System.Drawing.Point(198, 116)
        Me.PercentLabelX.Name = "PercentLabelX"
        Me.PercentLabelX.Size = New System.Drawing.Size(12, 15)
        Me.PercentLabelX.TabIndex = 12
        Me.PercentLabelX.Text = "%"
        '
        'SafetyPercentDoubleInput
        '
        '
        '
        '
        Me.SafetyPercentDoubleInput.BackgroundStyle.Class = "DateTimeInputBackground"
        Me.SafetyPercentDoubleInput.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        '
        '
        Me.SafetyPercentDoubleInput.ButtonFreeText.Shortcut = DevComponents.DotNetBar.eShortcut.F2
        Me.SafetyPercentDoubleInput.DisplayFormat = "0.##"
        Me.SafetyPercentDoubleInput.Increment = 1.0R
        Me.SafetyPercentDoubleInput.Location = New System.Drawing.Point(114, 113)
        Me.SafetyPercentDoubleInput.MaxValue = 75.0R
        Me.SafetyPercentDoubleInput.MinValue = 0.0R
        Me.SafetyPercentDoubleInput.Name = "SafetyPercentDoubleInput"
        Me.SafetyPercentDoubleInput.ShowUpDown = True
        Me.SafetyPercentDoubleInput.Size = New System.Drawing.Size(80, 20)
        Me.SafetyPercentDoubleInput.TabIndex = 11
        '
        'SafetyPercentLabelX
        '
        Me.SafetyPercentLabelX.AutoSize = True
        Me.SafetyPercentLabelX.BackgroundStyle.Class = ""
        Me.SafetyPercentLabelX.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.SafetyPercentLabelX.Location = New System.Drawing.Point(14, 116)
        Me.SafetyPercentLabelX.Name = "SafetyPercentLabelX"
        Me.SafetyPercentLabelX.Size = New System.Drawing.Size(93, 15)
        Me.SafetyPercentLabelX.TabIndex = 10
        Me.SafetyPercentLabelX.Text = "Coil Safety Factor:"
        '
        'CoilDescriptionLabelX
        '
        Me.CoilDescriptionLabelX.AutoSize = True
        Me.CoilDescriptionLabelX.BackgroundStyle.Class = ""
        Me.CoilDescriptionLabelX.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.CoilDescriptionLabelX.Location = New System.Drawing.Point(229, 116)
        Me.CoilDescriptionLabelX.Name = "CoilDescriptionLabelX"
        Me.CoilDescriptionLabelX.Size = New System.Drawing.Size(125, 15)
        Me.CoilDescriptionLabelX.TabIndex = 13
        Me.CoilDescriptionLabelX.Text = "(Default for new projects)"
        '
        'OtherOptionsControl
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.CoilDescriptionLabelX)
        Me.Controls.Add(Me.PercentLabelX)
        Me.Controls.Add(Me.SafetyPercentDoubleInput)
        Me.Controls.Add(Me.SafetyPercentLabelX)
        Me.Controls.Add(Me.CircuitGenerationWarningsCheckboxX)
        Me.Controls.Add(Me.LabelX3)
        Me.Controls.Add(Me.LabelX2)
        Me.Controls.Add(Me.LabelX1)
        Me.Controls.Add(Me.SupplementalWarningLimit)
        Me.Name = "OtherOptionsControl"
        Me.Size = New System.Drawing.Size(417, 250)
        CType(Me.SupplementalWarningLimit, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SafetyPercentDoubleInput, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents SupplementalWarningLimit As DevComponents.Editors.IntegerInput
    Friend WithEvents LabelX1 As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX2 As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX3 As DevComponents.DotNetBar.LabelX
    Friend WithEvents CircuitGenerationWarningsCheckboxX As DevComponents.DotNetBar.Controls.CheckBoxX
    Friend WithEvents PercentLabelX As DevComponents.DotNetBar.LabelX
    Friend WithEvents SafetyPercentDoubleInput As DevComponents.Editors.DoubleInput
    Friend WithEvents SafetyPercentLabelX As DevComponents.DotNetBar.LabelX
    Friend WithEvents CoilDescriptionLabelX As DevComponents.DotNetBar.LabelX

End Class
