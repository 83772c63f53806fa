Namespace PropertyControls
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CommercialHeatingSystemControl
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
        Me.WizardPageHeatingSystem = New DevComponents.DotNetBar.WizardPage()
        Me.TableLayoutPanelHeatingSystems = New System.Windows.Forms.TableLayoutPanel()
        Me.lblHeating = New DevComponents.DotNetBar.LabelX()
        Me.RadiantSystemTypesControl1 = New Belderio.LoopCAD.PropertyControls.RadiantSystemTypesControl()
        Me.ManualUnitLoadsControl1 = New Belderio.LoopCAD.PropertyControls.ManualUnitLoadsControl()
        Me.WizardPageHeatingSystem.SuspendLayout()
        Me.TableLayoutPanelHeatingSystems.SuspendLayout()
        Me.SuspendLayout()
        '
        'WizardPageHeatingSystem
        '
        '
        '
        '
        Me.WizardPageHeatingSystem.AntiAlias = False
        Me.WizardPageHeatingSystem.AutoSize = True
        Me.WizardPageHeatingSystem.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.WizardPageHeatingSystem.Controls.Add(Me.TableLayoutPanelHeatingSystems)
        Me.WizardPageHeatingSystem.Location = New System.Drawing.Point(0, 0)
        Me.WizardPageHeatingSystem.Margin = New System.Windows.Forms.Padding(0)
        Me.WizardPageHeatingSystem.Name = "WizardPageHeatingSystem"
        Me.WizardPageHeatingSystem.PageDescription = "Setup the heating system and the infiltration settings."
        Me.WizardPageHeatingSystem.PageTitle = "Heating && Cooling"
        Me.WizardPageHeatingSystem.Size = New System.Drawing.Size(302, 236)
        '
        '
        '
        Me.WizardPageHeatingSystem.Style.Class = ""
        Me.WizardPageHeatingSystem.Style.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.WizardPageHeatingSystem.StyleMouseDown.Class = ""
        Me.WizardPageHeatingSystem.StyleMouseDown.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.WizardPageHeatingSystem.StyleMouseOver.Class = ""
        Me.WizardPageHeatingSystem.StyleMouseOver.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.WizardPageHeatingSystem.TabIndex = 11
        '
        'TableLayoutPanelHeatingSystems
        '
        Me.TableLayoutPanelHeatingSystems.AutoSize = True
        Me.TableLayoutPanelHeatingSystems.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.TableLayoutPanelHeatingSystems.ColumnCount = 1
        Me.TableLayoutPanelHeatingSystems.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanelHeatingSystems.Controls.Add(Me.lblHeating, 0, 0)
        Me.TableLayoutPanelHeatingSystems.Controls.Add(Me.RadiantSystemTypesControl1, 0, 1)
        Me.TableLayoutPanelHeatingSystems.Controls.Add(Me.ManualUnitLoadsControl1, 0, 2)
        Me.TableLayoutPanelHeatingSystems.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanelHeatingSystems.Location = New System.Drawing.Point(0, 0)
        Me.TableLayoutPanelHeatingSystems.Margin = New System.Windows.Forms.Padding(0)
        Me.TableLayoutPanelHeatingSystems.Name = "TableLayoutPanelHeatingSystems"
        Me.TableLayoutPanelHeatingSystems.RowCount = 3
        Me.TableLayoutPanelHeatingSystems.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanelHeatingSystems.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanelHeatingSystems.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanelHeatingSystems.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableLayoutPanelHeatingSystems.Size = New System.Drawing.Size(302, 236)
        Me.TableLayoutPanelHeatingSystems.TabIndex = 84
        '
        'lblHeating
        '
        Me.lblHeating.AutoSize = True
        '
        '
        '
        Me.lblHeating.BackgroundStyle.BorderBottom = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.lblHeating.BackgroundStyle.BorderBottomColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.lblHeating.BackgroundStyle.Class = ""
        Me.lblHeating.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.lblHeating.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblHeating.Location = New System.Drawing.Point(3, 3)
        Me.lblHeating.Margin = New System.Windows.Forms.Padding(3, 3, 3, 10)
        Me.lblHeating.Name = "lblHeating"
        Me.lblHeating.Size = New System.Drawing.Size(147, 21)
        Me.lblHeating.TabIndex = 69
        Me.lblHeating.Text = "Heating && Cooling"
        '
        'RadiantSystemTypesControl1
        '
        Me.RadiantSystemTypesControl1.AutoSize = True
        Me.RadiantSystemTypesControl1.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.RadiantSystemTypesControl1.DisplayTitle = True
        Me.RadiantSystemTypesControl1.Location = New System.Drawing.Point(3, 37)
        Me.RadiantSystemTypesControl1.Name = "RadiantSystemTypesControl1"
        Me.RadiantSystemTypesControl1.Size = New System.Drawing.Size(296, 82)
        Me.RadiantSystemTypesControl1.TabIndex = 70
        '
        'ManualUnitLoadsControl1
        '
        Me.ManualUnitLoadsControl1.AutoSize = True
        Me.ManualUnitLoadsControl1.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.ManualUnitLoadsControl1.Location = New System.Drawing.Point(3, 125)
        Me.ManualUnitLoadsControl1.Name = "ManualUnitLoadsControl1"
        Me.ManualUnitLoadsControl1.Size = New System.Drawing.Size(285, 108)
        Me.ManualUnitLoadsControl1.TabIndex = 71
        '
        'CommercialHeatingSystemControl
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoSize = True
        Me.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.Controls.Add(Me.WizardPageHeatingSystem)
        Me.Name = "CommercialHeatingSystemControl"
        Me.Size = New System.Drawing.Size(302, 236)
        Me.WizardPageHeatingSystem.ResumeLayout(False)
        Me.WizardPageHeatingSystem.PerformLayout()
        Me.TableLayoutPanelHeatingSystems.ResumeLayout(False)
        Me.TableLayoutPanelHeatingSystems.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents WizardPageHeatingSystem As DevComponents.DotNetBar.WizardPage
    Friend WithEvents TableLayoutPanelHeatingSystems As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents lblHeating As DevComponents.DotNetBar.LabelX
    Friend WithEvents RadiantSystemTypesControl1 As RadiantSystemTypesControl
    Friend WithEvents ManualUnitLoadsControl1 As ManualUnitLoadsControl
End Class
End Namespace
