Namespace PropertyControls
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class RadiantSystemTypesControl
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
        Me.TableLayoutPanelHeatingSystems = New Belderio.LoopCAD.CustomControls.DoubleBufferedTableLayoutPanel()
        Me.lblRadiantSystemSettings = New DevComponents.DotNetBar.LabelX()
        Me.TableLayoutPanelRadiantSystemTypes = New System.Windows.Forms.TableLayoutPanel()
        Me.LabelPrimaryRadiantMode = New DevComponents.DotNetBar.LabelX()
        Me.LabelDesignForCooling = New DevComponents.DotNetBar.LabelX()
        Me.ComboBoxPrimaryRadiantSystem = New DevComponents.DotNetBar.Controls.ComboBoxEx()
        Me.ComboBoxSecondaryRadiantSystem = New DevComponents.DotNetBar.Controls.ComboBoxEx()
        Me.PictureBoxPrimaryDesign = New System.Windows.Forms.PictureBox()
        Me.WizardPageHeatingSystem.SuspendLayout()
        Me.TableLayoutPanelHeatingSystems.SuspendLayout()
        Me.TableLayoutPanelRadiantSystemTypes.SuspendLayout()
        CType(Me.PictureBoxPrimaryDesign, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'WizardPageHeatingSystem
        '
        Me.WizardPageHeatingSystem.AntiAlias = False
        Me.WizardPageHeatingSystem.AutoSize = True
        Me.WizardPageHeatingSystem.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.WizardPageHeatingSystem.BackColor = System.Drawing.Color.Transparent
        Me.WizardPageHeatingSystem.Controls.Add(Me.TableLayoutPanelHeatingSystems)
        Me.WizardPageHeatingSystem.Location = New System.Drawing.Point(0, 0)
        Me.WizardPageHeatingSystem.Margin = New System.Windows.Forms.Padding(0)
        Me.WizardPageHeatingSystem.Name = "WizardPageHeatingSystem"
        Me.WizardPageHeatingSystem.PageDescription = "Setup the heating system and the infiltration settings."
        Me.WizardPageHeatingSystem.PageTitle = "Heating && Cooling"
        Me.WizardPageHeatingSystem.Size = New System.Drawing.Size(302, 82)
        '
        '
        '
        Me.WizardPageHeatingSystem.Style.Class = ""
        Me.WizardPageHeatingSystem.Style.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        '
        '
        Me.WizardPageHeatingSystem.StyleMouseDown.Class = ""
        Me.WizardPageHeatingSystem.StyleMouseDown.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        '
        '
        Me.WizardPageHeatingSystem.StyleMouseOver.Class = ""
        Me.WizardPageHeatingSystem.StyleMouseOver.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.WizardPageHeatingSystem.TabIndex = 11
        '
        'TableLayoutPanelHeatingSystems
        '
        Me.TableLayoutPanelHeatingSystems.AutoSize = True
        Me.TableLayoutPanelHeatingSystems.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.TableLayoutPanelHeatingSystems.BackColor = System.Drawing.Color.Transparent
        Me.TableLayoutPanelHeatingSystems.ColumnCount = 1
        Me.TableLayoutPanelHeatingSystems.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanelHeatingSystems.Controls.Add(Me.lblRadiantSystemSettings, 0, 0)
        Me.TableLayoutPanelHeatingSystems.Controls.Add(Me.TableLayoutPanelRadiantSystemTypes, 0, 1)
        Me.TableLayoutPanelHeatingSystems.Location = New System.Drawing.Point(0, 0)
        Me.TableLayoutPanelHeatingSystems.Margin = New System.Windows.Forms.Padding(0)
        Me.TableLayoutPanelHeatingSystems.Name = "TableLayoutPanelHeatingSystems"
        Me.TableLayoutPanelHeatingSystems.RowCount = 2
        Me.TableLayoutPanelHeatingSystems.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanelHeatingSystems.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanelHeatingSystems.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableLayoutPanelHeatingSystems.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableLayoutPanelHeatingSystems.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableLayoutPanelHeatingSystems.Size = New System.Drawing.Size(302, 82)
        Me.TableLayoutPanelHeatingSystems.TabIndex = 84
        '
        'lblRadiantSystemSettings
        '
        Me.lblRadiantSystemSettings.AutoSize = True
        '
        '
        '
        Me.lblRadiantSystemSettings.BackgroundStyle.BorderBottom = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.lblRadiantSystemSettings.BackgroundStyle.BorderBottomColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.lblRadiantSystemSettings.BackgroundStyle.Class = ""
        Me.lblRadiantSystemSettings.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.lblRadiantSystemSettings.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblRadiantSystemSettings.Location = New System.Drawing.Point(3, 3)
        Me.lblRadiantSystemSettings.Margin = New System.Windows.Forms.Padding(3, 3, 3, 10)
        Me.lblRadiantSystemSettings.Name = "lblRadiantSystemSettings"
        Me.lblRadiantSystemSettings.Size = New System.Drawing.Size(138, 17)
        Me.lblRadiantSystemSettings.TabIndex = 69
        Me.lblRadiantSystemSettings.Text = "Radiant System Types"
        '
        'TableLayoutPanelRadiantSystemTypes
        '
        Me.TableLayoutPanelRadiantSystemTypes.AutoSize = True
        Me.TableLayoutPanelRadiantSystemTypes.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.TableLayoutPanelRadiantSystemTypes.ColumnCount = 3
        Me.TableLayoutPanelRadiantSystemTypes.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanelRadiantSystemTypes.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanelRadiantSystemTypes.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanelRadiantSystemTypes.Controls.Add(Me.LabelPrimaryRadiantMode, 0, 0)
        Me.TableLayoutPanelRadiantSystemTypes.Controls.Add(Me.LabelDesignForCooling, 0, 1)
        Me.TableLayoutPanelRadiantSystemTypes.Controls.Add(Me.ComboBoxPrimaryRadiantSystem, 1, 0)
        Me.TableLayoutPanelRadiantSystemTypes.Controls.Add(Me.ComboBoxSecondaryRadiantSystem, 1, 1)
        Me.TableLayoutPanelRadiantSystemTypes.Controls.Add(Me.PictureBoxPrimaryDesign, 2, 0)
        Me.TableLayoutPanelRadiantSystemTypes.Location = New System.Drawing.Point(0, 30)
        Me.TableLayoutPanelRadiantSystemTypes.Margin = New System.Windows.Forms.Padding(0)
        Me.TableLayoutPanelRadiantSystemTypes.Name = "TableLayoutPanelRadiantSystemTypes"
        Me.TableLayoutPanelRadiantSystemTypes.RowCount = 2
        Me.TableLayoutPanelRadiantSystemTypes.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanelRadiantSystemTypes.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanelRadiantSystemTypes.Size = New System.Drawing.Size(302, 52)
        Me.TableLayoutPanelRadiantSystemTypes.TabIndex = 83
        '
        'LabelPrimaryRadiantMode
        '
        Me.LabelPrimaryRadiantMode.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.LabelPrimaryRadiantMode.AutoSize = True
        '
        '
        '
        Me.LabelPrimaryRadiantMode.BackgroundStyle.Class = ""
        Me.LabelPrimaryRadiantMode.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelPrimaryRadiantMode.Location = New System.Drawing.Point(18, 5)
        Me.LabelPrimaryRadiantMode.Name = "LabelPrimaryRadiantMode"
        Me.LabelPrimaryRadiantMode.Size = New System.Drawing.Size(124, 15)
        Me.LabelPrimaryRadiantMode.TabIndex = 68
        Me.LabelPrimaryRadiantMode.Text = "Primary Radiant System:"
        Me.LabelPrimaryRadiantMode.TextAlignment = System.Drawing.StringAlignment.Far
        '
        'LabelDesignForCooling
        '
        Me.LabelDesignForCooling.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.LabelDesignForCooling.AutoSize = True
        '
        '
        '
        Me.LabelDesignForCooling.BackgroundStyle.Class = ""
        Me.LabelDesignForCooling.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelDesignForCooling.Location = New System.Drawing.Point(3, 31)
        Me.LabelDesignForCooling.Name = "LabelDesignForCooling"
        Me.LabelDesignForCooling.Size = New System.Drawing.Size(139, 15)
        Me.LabelDesignForCooling.TabIndex = 69
        Me.LabelDesignForCooling.Text = "Secondary Radiant System:"
        Me.LabelDesignForCooling.TextAlignment = System.Drawing.StringAlignment.Far
        '
        'ComboBoxPrimaryRadiantSystem
        '
        Me.ComboBoxPrimaryRadiantSystem.DisplayMember = "Text"
        Me.ComboBoxPrimaryRadiantSystem.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.ComboBoxPrimaryRadiantSystem.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBoxPrimaryRadiantSystem.FormattingEnabled = True
        Me.ComboBoxPrimaryRadiantSystem.ItemHeight = 14
        Me.ComboBoxPrimaryRadiantSystem.Location = New System.Drawing.Point(148, 3)
        Me.ComboBoxPrimaryRadiantSystem.Name = "ComboBoxPrimaryRadiantSystem"
        Me.ComboBoxPrimaryRadiantSystem.Size = New System.Drawing.Size(125, 20)
        Me.ComboBoxPrimaryRadiantSystem.TabIndex = 192
        Me.ComboBoxPrimaryRadiantSystem.ValueMember = "Text"
        '
        'ComboBoxSecondaryRadiantSystem
        '
        Me.ComboBoxSecondaryRadiantSystem.DisplayMember = "Text"
        Me.ComboBoxSecondaryRadiantSystem.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.ComboBoxSecondaryRadiantSystem.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBoxSecondaryRadiantSystem.FormattingEnabled = True
        Me.ComboBoxSecondaryRadiantSystem.ItemHeight = 14
        Me.ComboBoxSecondaryRadiantSystem.Location = New System.Drawing.Point(148, 29)
        Me.ComboBoxSecondaryRadiantSystem.Name = "ComboBoxSecondaryRadiantSystem"
        Me.ComboBoxSecondaryRadiantSystem.Size = New System.Drawing.Size(125, 20)
        Me.ComboBoxSecondaryRadiantSystem.TabIndex = 193
        '
        'PictureBoxPrimaryDesign
        '
        Me.PictureBoxPrimaryDesign.Cursor = System.Windows.Forms.Cursors.Hand
        Me.PictureBoxPrimaryDesign.Image = My.Resources.Resources.informationSmall
        Me.PictureBoxPrimaryDesign.InitialImage = Nothing
        Me.PictureBoxPrimaryDesign.Location = New System.Drawing.Point(276, 0)
        Me.PictureBoxPrimaryDesign.Margin = New System.Windows.Forms.Padding(0)
        Me.PictureBoxPrimaryDesign.Name = "PictureBoxPrimaryDesign"
        Me.PictureBoxPrimaryDesign.Padding = New System.Windows.Forms.Padding(5)
        Me.PictureBoxPrimaryDesign.Size = New System.Drawing.Size(26, 26)
        Me.PictureBoxPrimaryDesign.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.PictureBoxPrimaryDesign.TabIndex = 194
        Me.PictureBoxPrimaryDesign.TabStop = False
        '
        'RadiantSystemTypesControl
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoSize = True
        Me.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.Controls.Add(Me.WizardPageHeatingSystem)
        Me.Name = "RadiantSystemTypesControl"
        Me.Size = New System.Drawing.Size(302, 82)
        Me.WizardPageHeatingSystem.ResumeLayout(False)
        Me.WizardPageHeatingSystem.PerformLayout()
        Me.TableLayoutPanelHeatingSystems.ResumeLayout(False)
        Me.TableLayoutPanelHeatingSystems.PerformLayout()
        Me.TableLayoutPanelRadiantSystemTypes.ResumeLayout(False)
        Me.TableLayoutPanelRadiantSystemTypes.PerformLayout()
        CType(Me.PictureBoxPrimaryDesign, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents WizardPageHeatingSystem As DevComponents.DotNetBar.WizardPage
    Friend WithEvents TableLayoutPanelHeatingSystems As Belderio.LoopCAD.CustomControls.DoubleBufferedTableLayoutPanel
    Friend WithEvents lblRadiantSystemSettings As DevComponents.DotNetBar.LabelX
    Friend WithEvents TableLayoutPanelRadiantSystemTypes As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents LabelPrimaryRadiantMode As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelDesignForCooling As DevComponents.DotNetBar.LabelX
    Friend WithEvents ComboBoxPrimaryRadiantSystem As DevComponents.DotNetBar.Controls.ComboBoxEx
    Friend WithEvents ComboBoxSecondaryRadiantSystem As DevComponents.DotNetBar.Controls.ComboBoxEx
    Friend WithEvents PictureBoxPrimaryDesign As System.Windows.Forms.PictureBox
End Class
End Namespace
