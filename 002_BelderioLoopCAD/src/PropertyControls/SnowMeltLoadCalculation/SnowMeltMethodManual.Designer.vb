Imports Belderio.UI
Namespace PropertyControls.SnowMeltLoadCalculation
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class SnowMeltMethodManual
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
        Me.LabelManualUnitLoad = New DevComponents.DotNetBar.LabelX()
        Me.MeasureInputManualUnitLoad = New MeasureInputTextBox()
        Me.LabelUnits = New DevComponents.DotNetBar.LabelX()
        Me.TableLayoutPanel1 = New TableLayoutPanel()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'LabelManualUnitLoad
        '
        Me.LabelManualUnitLoad.AutoSize = True
        Me.LabelManualUnitLoad.BackgroundStyle.Class = ""
        Me.LabelManualUnitLoad.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelManualUnitLoad.Location = New System.Drawing.Point(3, 5)
        Me.LabelManualUnitLoad.Margin = New System.Windows.Forms.Padding(3, 5, 3, 3)
        Me.LabelManualUnitLoad.Name = "LabelManualUnitLoad"
        Me.LabelManualUnitLoad.Size = New System.Drawing.Size(53, 15)
        Me.LabelManualUnitLoad.TabIndex = 72
        Me.LabelManualUnitLoad.Text = "Unit Load:"
        Me.LabelManualUnitLoad.TextAlignment = System.Drawing.StringAlignment.Far
        '
        'MeasureInputManualUnitLoad
        '
        Me.MeasureInputManualUnitLoad.AdditionalText = Nothing
        Me.MeasureInputManualUnitLoad.AllowEmpty = False
        Me.MeasureInputManualUnitLoad.Location = New System.Drawing.Point(62, 3)
        Me.MeasureInputManualUnitLoad.Name = "MeasureInputManualUnitLoad"
        Me.MeasureInputManualUnitLoad.Padding = New System.Windows.Forms.Padding(0, 2, 0, 0)
        Me.MeasureInputManualUnitLoad.ShowButton = False
        Me.MeasureInputManualUnitLoad.ShowUnits = False
        Me.MeasureInputManualUnitLoad.Size = New System.Drawing.Size(100, 20)
        Me.MeasureInputManualUnitLoad.TabIndex = 81
        Me.MeasureInputManualUnitLoad.Template = Nothing
        Me.MeasureInputManualUnitLoad.TextBoxWidth = 100
        Me.MeasureInputManualUnitLoad.WatermarkColor = System.Drawing.SystemColors.GrayText
        Me.MeasureInputManualUnitLoad.WatermarkEnabled = True
        Me.MeasureInputManualUnitLoad.WatermarkFont = Nothing
        Me.MeasureInputManualUnitLoad.WaterMarkText = ""
        '
        'LabelUnits
        '
        Me.LabelUnits.AutoSize = True
        Me.LabelUnits.BackgroundStyle.Class = ""
        Me.LabelUnits.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelUnits.Location = New System.Drawing.Point(168, 5)
        Me.LabelUnits.Margin = New System.Windows.Forms.Padding(3, 5, 3, 3)
        Me.LabelUnits.Name = "LabelUnits"
        Me.LabelUnits.Size = New System.Drawing.Size(55, 15)
        Me.LabelUnits.TabIndex = 82
        Me.LabelUnits.Text = "LabelUnits"
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.AutoSize = True
        Me.TableLayoutPanel1.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.TableLayoutPanel1.ColumnCount = 3
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel1.Controls.Add(Me.LabelManualUnitLoad, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.MeasureInputManualUnitLoad, 1, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.LabelUnits, 2, 0)
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(0, 0)
        Me.TableLayoutPanel1.Margin = New System.Windows.Forms.Padding(0)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 1
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(226, 26)
        Me.TableLayoutPanel1.TabIndex = 83
        '
        'SnowMeltMethodManual
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoSize = True
        Me.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.Name = "SnowMeltMethodManual"
        Me.Size = New System.Drawing.Size(226, 26)
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents LabelManualUnitLoad As DevComponents.DotNetBar.LabelX
    Friend WithEvents MeasureInputManualUnitLoad As Belderio.UI.MeasureInputTextBox
    Friend WithEvents LabelUnits As DevComponents.DotNetBar.LabelX
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
End Class
End Namespace
