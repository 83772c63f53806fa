Namespace PropertyControls
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class InfiltrationVentilationControl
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
        Me.WizardPageInfiltrationVentilation = New DevComponents.DotNetBar.WizardPage()
        Me.TableLayoutPanelInfiltrationVentilation = New Belderio.LoopCAD.CustomControls.DoubleBufferedTableLayoutPanel()
        Me.InfiltrationPanel = New System.Windows.Forms.Panel()
        Me.WizardPageInfiltrationVentilation.SuspendLayout()
        Me.TableLayoutPanelInfiltrationVentilation.SuspendLayout()
        Me.SuspendLayout()
        '
        'WizardPageInfiltrationVentilation
        '
        Me.WizardPageInfiltrationVentilation.AntiAlias = False
        Me.WizardPageInfiltrationVentilation.AutoSize = True
        Me.WizardPageInfiltrationVentilation.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.WizardPageInfiltrationVentilation.Controls.Add(Me.TableLayoutPanelInfiltrationVentilation)
        Me.WizardPageInfiltrationVentilation.Dock = System.Windows.Forms.DockStyle.Fill
        Me.WizardPageInfiltrationVentilation.Location = New System.Drawing.Point(0, 0)
        Me.WizardPageInfiltrationVentilation.Name = "WizardPageInfiltrationVentilation"
        Me.WizardPageInfiltrationVentilation.PageDescription = "Setup the heating system and the infiltration settings."
        Me.WizardPageInfiltrationVentilation.PageTitle = "Infiltration && Ventilation"
        Me.WizardPageInfiltrationVentilation.Size = New System.Drawing.Size(300, 100)
        Me.WizardPageInfiltrationVentilation.Style.Class = ""
        Me.WizardPageInfiltrationVentilation.Style.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.WizardPageInfiltrationVentilation.StyleMouseDown.Class = ""
        Me.WizardPageInfiltrationVentilation.StyleMouseDown.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.WizardPageInfiltrationVentilation.StyleMouseOver.Class = ""
        Me.WizardPageInfiltrationVentilation.StyleMouseOver.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.WizardPageInfiltrationVentilation.TabIndex = 12
        '
        'TableLayoutPanelInfiltrationVentilation
        '
        Me.TableLayoutPanelInfiltrationVentilation.AutoSize = True
        Me.TableLayoutPanelInfiltrationVentilation.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.TableLayoutPanelInfiltrationVentilation.ColumnCount = 1
        Me.TableLayoutPanelInfiltrationVentilation.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanelInfiltrationVentilation.Controls.Add(Me.InfiltrationPanel, 0, 0)
        Me.TableLayoutPanelInfiltrationVentilation.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanelInfiltrationVentilation.Location = New System.Drawing.Point(0, 0)
        Me.TableLayoutPanelInfiltrationVentilation.Name = "TableLayoutPanelInfiltrationVentilation"
        Me.TableLayoutPanelInfiltrationVentilation.RowCount = 1
        Me.TableLayoutPanelInfiltrationVentilation.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanelInfiltrationVentilation.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 100.0!))
        Me.TableLayoutPanelInfiltrationVentilation.Size = New System.Drawing.Size(300, 100)
        Me.TableLayoutPanelInfiltrationVentilation.TabIndex = 80
        '
        'InfiltrationPanel
        '
        Me.InfiltrationPanel.AutoSize = True
        Me.InfiltrationPanel.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.InfiltrationPanel.Location = New System.Drawing.Point(0, 0)
        Me.InfiltrationPanel.Margin = New System.Windows.Forms.Padding(0)
        Me.InfiltrationPanel.MinimumSize = New System.Drawing.Size(300, 100)
        Me.InfiltrationPanel.Name = "InfiltrationPanel"
        Me.InfiltrationPanel.Size = New System.Drawing.Size(300, 100)
        Me.InfiltrationPanel.TabIndex = 76
        '
        'InfiltrationVentilationControl
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoSize = True
        Me.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.Controls.Add(Me.WizardPageInfiltrationVentilation)
        Me.Name = "InfiltrationVentilationControl"
        Me.Size = New System.Drawing.Size(300, 100)
        Me.WizardPageInfiltrationVentilation.ResumeLayout(False)
        Me.WizardPageInfiltrationVentilation.PerformLayout()
        Me.TableLayoutPanelInfiltrationVentilation.ResumeLayout(False)
        Me.TableLayoutPanelInfiltrationVentilation.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents WizardPageInfiltrationVentilation As DevComponents.DotNetBar.WizardPage
    Friend WithEvents TableLayoutPanelInfiltrationVentilation As LoopCAD.CustomControls.DoubleBufferedTableLayoutPanel
    Friend WithEvents InfiltrationPanel As System.Windows.Forms.Panel


End Class
End Namespace
