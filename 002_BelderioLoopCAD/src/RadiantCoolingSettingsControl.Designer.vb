<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class RadiantCoolingSettingsControl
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
        Me.TableLayoutPanelRadiantCooling = New System.Windows.Forms.TableLayoutPanel()
        Me.TableLayoutPanelNoRadiantCooling = New System.Windows.Forms.TableLayoutPanel()
        Me.LabelX1 = New DevComponents.DotNetBar.LabelX()
        Me.AddRadiantCooling = New System.Windows.Forms.Button()
        Me.RadiantCoolingProperties = New Belderio.LoopCAD.PropertyControls.RadiantCoolingPropertiesControl()
        Me.TableLayoutPanelRadiantCooling.SuspendLayout()
        Me.TableLayoutPanelNoRadiantCooling.SuspendLayout()
        Me.SuspendLayout()
        '
        'TableLayoutPanelRadiantCooling
        '
        Me.TableLayoutPanelRadiantCooling.AutoSize = True
        Me.TableLayoutPanelRadiantCooling.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.TableLayoutPanelRadiantCooling.ColumnCount = 1
        Me.TableLayoutPanelRadiantCooling.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanelRadiantCooling.Controls.Add(Me.TableLayoutPanelNoRadiantCooling, 0, 0)
        Me.TableLayoutPanelRadiantCooling.Controls.Add(Me.RadiantCoolingProperties, 0, 1)
        Me.TableLayoutPanelRadiantCooling.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanelRadiantCooling.Location = New System.Drawing.Point(0, 0)
        Me.TableLayoutPanelRadiantCooling.Name = "TableLayoutPanelRadiantCooling"
        Me.TableLayoutPanelRadiantCooling.RowCount = 2
        Me.TableLayoutPanelRadiantCooling.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanelRadiantCooling.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanelRadiantCooling.Size = New System.Drawing.Size(717, 778)
        Me.TableLayoutPanelRadiantCooling.TabIndex = 2
        '
        'TableLayoutPanelNoRadiantCooling
        '
        Me.TableLayoutPanelNoRadiantCooling.AutoSize = True
        Me.TableLayoutPanelNoRadiantCooling.ColumnCount = 1
        Me.TableLayoutPanelNoRadiantCooling.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanelNoRadiantCooling.Controls.Add(Me.LabelX1, 0, 0)
        Me.TableLayoutPanelNoRadiantCooling.Controls.Add(Me.AddRadiantCooling, 0, 1)
        Me.TableLayoutPanelNoRadiantCooling.Location = New System.Drawing.Point(0, 0)
        Me.TableLayoutPanelNoRadiantCooling.Margin = New System.Windows.Forms.Padding(0)
        Me.TableLayoutPanelNoRadiantCooling.Name = "TableLayoutPanelNoRadiantCooling"
        Me.TableLayoutPanelNoRadiantCooling.RowCount = 2
        Me.TableLayoutPanelNoRadiantCooling.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanelNoRadiantCooling.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanelNoRadiantCooling.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableLayoutPanelNoRadiantCooling.Size = New System.Drawing.Size(198, 50)
        Me.TableLayoutPanelNoRadiantCooling.TabIndex = 3
        '
        'LabelX1
        '
        Me.LabelX1.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.LabelX1.AutoSize = True
        Me.LabelX1.BackgroundStyle.Class = ""
        Me.LabelX1.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX1.Location = New System.Drawing.Point(3, 3)
        Me.LabelX1.Name = "LabelX1"
        Me.LabelX1.Size = New System.Drawing.Size(192, 15)
        Me.LabelX1.TabIndex = 123
        Me.LabelX1.Text = "No radiant cooling specified for project."
        Me.LabelX1.TextAlignment = System.Drawing.StringAlignment.Far
        '
        'AddRadiantCooling
        '
        Me.AddRadiantCooling.Location = New System.Drawing.Point(3, 24)
        Me.AddRadiantCooling.Name = "AddRadiantCooling"
        Me.AddRadiantCooling.Size = New System.Drawing.Size(192, 23)
        Me.AddRadiantCooling.TabIndex = 122
        Me.AddRadiantCooling.Text = "Enable Radiant Cooling"
        Me.AddRadiantCooling.UseVisualStyleBackColor = True
        '
        'RadiantCoolingProperties
        '
        Me.RadiantCoolingProperties.AutoSize = True
        Me.RadiantCoolingProperties.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.RadiantCoolingProperties.Location = New System.Drawing.Point(3, 53)
        Me.RadiantCoolingProperties.Name = "RadiantCoolingProperties"
        Me.RadiantCoolingProperties.Size = New System.Drawing.Size(322, 204)
        Me.RadiantCoolingProperties.TabIndex = 1
        '
        'RadiantCoolingSettingsControl
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.TableLayoutPanelRadiantCooling)
        Me.Name = "RadiantCoolingSettingsControl"
        Me.Size = New System.Drawing.Size(717, 778)
        Me.TableLayoutPanelRadiantCooling.ResumeLayout(False)
        Me.TableLayoutPanelRadiantCooling.PerformLayout()
        Me.TableLayoutPanelNoRadiantCooling.ResumeLayout(False)
        Me.TableLayoutPanelNoRadiantCooling.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents RadiantCoolingProperties As Belderio.LoopCAD.PropertyControls.RadiantCoolingPropertiesControl
    Friend WithEvents TableLayoutPanelRadiantCooling As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents TableLayoutPanelNoRadiantCooling As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents LabelX1 As DevComponents.DotNetBar.LabelX
    Friend WithEvents AddRadiantCooling As System.Windows.Forms.Button

End Class
