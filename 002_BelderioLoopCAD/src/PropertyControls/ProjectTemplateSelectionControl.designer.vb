Imports DevComponents.DotNetBar
Namespace PropertyControls
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ProjectTemplateSelectionControl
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
        Me.WizardPageTemplateSelection = New DevComponents.DotNetBar.WizardPage()
        Me.TableLayoutPanelTemplateSelection = New Belderio.LoopCAD.CustomControls.DoubleBufferedTableLayoutPanel()
        Me.LabelTemplateSelectionHeader = New DevComponents.DotNetBar.LabelX()
        Me.ItemPanelTemplateSelection = New DevComponents.DotNetBar.ItemPanel()
        Me.WizardPageTemplateSelection.SuspendLayout()
        Me.TableLayoutPanelTemplateSelection.SuspendLayout()
        Me.SuspendLayout()
        '
        'WizardPageTemplateSelection
        '
        Me.WizardPageTemplateSelection.AntiAlias = False
        Me.WizardPageTemplateSelection.AutoSize = True
        Me.WizardPageTemplateSelection.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.WizardPageTemplateSelection.Controls.Add(Me.TableLayoutPanelTemplateSelection)
        Me.WizardPageTemplateSelection.Dock = System.Windows.Forms.DockStyle.Fill
        Me.WizardPageTemplateSelection.Location = New System.Drawing.Point(0, 0)
        Me.WizardPageTemplateSelection.Name = "WizardPageTemplateSelection"
        Me.WizardPageTemplateSelection.PageDescription = "Select the custom template to use for your project setup. The ""Default Template"" option will use the programs initial default setting."
        Me.WizardPageTemplateSelection.PageTitle = "Project Template Selection"
        Me.WizardPageTemplateSelection.Size = New System.Drawing.Size(603, 308)
        Me.WizardPageTemplateSelection.Style.Class = ""
        Me.WizardPageTemplateSelection.Style.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.WizardPageTemplateSelection.StyleMouseDown.Class = ""
        Me.WizardPageTemplateSelection.StyleMouseDown.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.WizardPageTemplateSelection.StyleMouseOver.Class = ""
        Me.WizardPageTemplateSelection.StyleMouseOver.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.WizardPageTemplateSelection.TabIndex = 19
        '
        'TableLayoutPanelTemplateSelection
        '
        Me.TableLayoutPanelTemplateSelection.AutoSize = True
        Me.TableLayoutPanelTemplateSelection.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.TableLayoutPanelTemplateSelection.ColumnCount = 1
        Me.TableLayoutPanelTemplateSelection.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanelTemplateSelection.Controls.Add(Me.LabelTemplateSelectionHeader, 0, 0)
        Me.TableLayoutPanelTemplateSelection.Controls.Add(Me.ItemPanelTemplateSelection, 0, 1)
        Me.TableLayoutPanelTemplateSelection.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanelTemplateSelection.Location = New System.Drawing.Point(0, 0)
        Me.TableLayoutPanelTemplateSelection.Margin = New System.Windows.Forms.Padding(0)
        Me.TableLayoutPanelTemplateSelection.Name = "TableLayoutPanelTemplateSelection"
        Me.TableLayoutPanelTemplateSelection.RowCount = 2
        Me.TableLayoutPanelTemplateSelection.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanelTemplateSelection.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanelTemplateSelection.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableLayoutPanelTemplateSelection.Size = New System.Drawing.Size(603, 308)
        Me.TableLayoutPanelTemplateSelection.TabIndex = 11
        '
        'LabelTemplateSelectionHeader
        '
        Me.LabelTemplateSelectionHeader.AutoSize = True
        Me.LabelTemplateSelectionHeader.BackgroundStyle.Class = ""
        Me.LabelTemplateSelectionHeader.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelTemplateSelectionHeader.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelTemplateSelectionHeader.Location = New System.Drawing.Point(3, 3)
        Me.LabelTemplateSelectionHeader.Margin = New System.Windows.Forms.Padding(3, 3, 3, 5)
        Me.LabelTemplateSelectionHeader.Name = "LabelTemplateSelectionHeader"
        Me.LabelTemplateSelectionHeader.Size = New System.Drawing.Size(137, 21)
        Me.LabelTemplateSelectionHeader.TabIndex = 6
        Me.LabelTemplateSelectionHeader.Text = "Project Templates"
        '
        'ItemPanelTemplateSelection
        '
        Me.ItemPanelTemplateSelection.AutoScroll = True
        Me.ItemPanelTemplateSelection.BackgroundStyle.BackColor = System.Drawing.Color.White
        Me.ItemPanelTemplateSelection.BackgroundStyle.BorderBottom = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.ItemPanelTemplateSelection.BackgroundStyle.BorderBottomWidth = 1
        Me.ItemPanelTemplateSelection.BackgroundStyle.BorderColor = System.Drawing.Color.FromArgb(CType(CType(127, Byte), Integer), CType(CType(157, Byte), Integer), CType(CType(185, Byte), Integer))
        Me.ItemPanelTemplateSelection.BackgroundStyle.BorderLeft = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.ItemPanelTemplateSelection.BackgroundStyle.BorderLeftWidth = 1
        Me.ItemPanelTemplateSelection.BackgroundStyle.BorderRight = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.ItemPanelTemplateSelection.BackgroundStyle.BorderRightWidth = 1
        Me.ItemPanelTemplateSelection.BackgroundStyle.BorderTop = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.ItemPanelTemplateSelection.BackgroundStyle.BorderTopWidth = 1
        Me.ItemPanelTemplateSelection.BackgroundStyle.Class = ""
        Me.ItemPanelTemplateSelection.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.ItemPanelTemplateSelection.BackgroundStyle.PaddingBottom = 1
        Me.ItemPanelTemplateSelection.BackgroundStyle.PaddingLeft = 1
        Me.ItemPanelTemplateSelection.BackgroundStyle.PaddingRight = 1
        Me.ItemPanelTemplateSelection.BackgroundStyle.PaddingTop = 1
        Me.ItemPanelTemplateSelection.ContainerControlProcessDialogKey = True
        Me.ItemPanelTemplateSelection.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ItemPanelTemplateSelection.FadeEffect = False
        Me.ItemPanelTemplateSelection.FitButtonsToContainerWidth = True
        Me.ItemPanelTemplateSelection.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ItemPanelTemplateSelection.LayoutOrientation = DevComponents.DotNetBar.eOrientation.Vertical
        Me.ItemPanelTemplateSelection.LicenseKey = "YOUR-DOTNETBAR-LICENSE-KEY"
        Me.ItemPanelTemplateSelection.Location = New System.Drawing.Point(3, 32)
        Me.ItemPanelTemplateSelection.Margin = New System.Windows.Forms.Padding(3, 3, 50, 30)
        Me.ItemPanelTemplateSelection.Name = "ItemPanelTemplateSelection"
        Me.ItemPanelTemplateSelection.Size = New System.Drawing.Size(550, 246)
        Me.ItemPanelTemplateSelection.TabIndex = 7
        '
        'ProjectTemplateSelectionControl
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoSize = True
        Me.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.Controls.Add(Me.WizardPageTemplateSelection)
        Me.Name = "ProjectTemplateSelectionControl"
        Me.Size = New System.Drawing.Size(603, 308)
        Me.WizardPageTemplateSelection.ResumeLayout(False)
        Me.WizardPageTemplateSelection.PerformLayout()
        Me.TableLayoutPanelTemplateSelection.ResumeLayout(False)
        Me.TableLayoutPanelTemplateSelection.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents WizardPageTemplateSelection As DevComponents.DotNetBar.WizardPage
    Friend WithEvents TableLayoutPanelTemplateSelection As Belderio.LoopCAD.CustomControls.DoubleBufferedTableLayoutPanel
    Friend WithEvents LabelTemplateSelectionHeader As LabelX
    Friend WithEvents ItemPanelTemplateSelection As DevComponents.DotNetBar.ItemPanel
End Class
End Namespace
