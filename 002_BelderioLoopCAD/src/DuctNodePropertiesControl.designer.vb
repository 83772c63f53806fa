<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class DuctNodePropertiesControl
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
        Me.components = New System.ComponentModel.Container()
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.DuctSystemLabelX = New DevComponents.DotNetBar.LabelX()
        Me.DuctSystemValueLabelX = New DevComponents.DotNetBar.LabelX()
        Me.IncomingPathsLabelX = New DevComponents.DotNetBar.LabelX()
        Me.IncomingPathsValueLabelX = New DevComponents.DotNetBar.LabelX()
        Me.OutgoingPathsLabelX = New DevComponents.DotNetBar.LabelX()
        Me.OutgoingPathsValueLabelX = New DevComponents.DotNetBar.LabelX()
        Me.SelectedDuctFittingControl1 = New Belderio.Duct.UI.ManualD.Fittings.Defaults.SelectedDuctFittingControl(Nothing)
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.BelderioHelpProvider1 = New Belderio.UI.BelderioHelpProvider()
        Me.TabControl1.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TabControl1.ItemSize = New System.Drawing.Size(42, 18)
        Me.TabControl1.Location = New System.Drawing.Point(0, 0)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(554, 484)
        Me.TabControl1.TabIndex = 0
        '
        'TabPage1
        '
        Me.TabPage1.Controls.Add(Me.TableLayoutPanel1)
        Me.TabPage1.Location = New System.Drawing.Point(4, 22)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage1.Size = New System.Drawing.Size(546, 458)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "Duct Fitting"
        Me.TabPage1.UseVisualStyleBackColor = True
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.ColumnCount = 2
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 232.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.DuctSystemLabelX, 0, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.DuctSystemValueLabelX, 1, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.IncomingPathsLabelX, 0, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.IncomingPathsValueLabelX, 1, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.OutgoingPathsLabelX, 0, 3)
        Me.TableLayoutPanel1.Controls.Add(Me.OutgoingPathsValueLabelX, 1, 3)
        Me.TableLayoutPanel1.Controls.Add(Me.SelectedDuctFittingControl1, 0, 0)
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(6, 10)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 5
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(534, 442)
        Me.TableLayoutPanel1.TabIndex = 0
        '
        'DuctSystemLabelX
        '
        Me.DuctSystemLabelX.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.DuctSystemLabelX.AutoSize = True
        '
        '
        '
        Me.DuctSystemLabelX.BackgroundStyle.Class = ""
        Me.DuctSystemLabelX.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.DuctSystemLabelX.Location = New System.Drawing.Point(166, 139)
        Me.DuctSystemLabelX.Margin = New System.Windows.Forms.Padding(3, 5, 10, 5)
        Me.DuctSystemLabelX.Name = "DuctSystemLabelX"
        Me.DuctSystemLabelX.Size = New System.Drawing.Size(56, 15)
        Me.DuctSystemLabelX.TabIndex = 10
        Me.DuctSystemLabelX.Text = "Duct Type:"
        Me.DuctSystemLabelX.TextAlignment = System.Drawing.StringAlignment.Far
        '
        'DuctSystemValueLabelX
        '
        Me.DuctSystemValueLabelX.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.DuctSystemValueLabelX.AutoSize = True
        '
        '
        '
        Me.DuctSystemValueLabelX.BackgroundStyle.Class = ""
        Me.DuctSystemValueLabelX.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.DuctSystemValueLabelX.Location = New System.Drawing.Point(235, 139)
        Me.DuctSystemValueLabelX.Margin = New System.Windows.Forms.Padding(3, 3, 10, 3)
        Me.DuctSystemValueLabelX.Name = "DuctSystemValueLabelX"
        Me.DuctSystemValueLabelX.Size = New System.Drawing.Size(63, 15)
        Me.DuctSystemValueLabelX.TabIndex = 19
        Me.DuctSystemValueLabelX.Text = "Bidirectional"
        Me.DuctSystemValueLabelX.TextAlignment = System.Drawing.StringAlignment.Far
        '
        'IncomingPathsLabelX
        '
        Me.IncomingPathsLabelX.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.IncomingPathsLabelX.AutoSize = True
        '
        '
        '
        Me.IncomingPathsLabelX.BackgroundStyle.Class = ""
        Me.IncomingPathsLabelX.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.IncomingPathsLabelX.Location = New System.Drawing.Point(132, 164)
        Me.IncomingPathsLabelX.Margin = New System.Windows.Forms.Padding(3, 5, 10, 5)
        Me.IncomingPathsLabelX.Name = "IncomingPathsLabelX"
        Me.IncomingPathsLabelX.Size = New System.Drawing.Size(90, 15)
        Me.IncomingPathsLabelX.TabIndex = 22
        Me.IncomingPathsLabelX.Text = "# Incoming Ducts:"
        Me.IncomingPathsLabelX.TextAlignment = System.Drawing.StringAlignment.Far
        '
        'IncomingPathsValueLabelX
        '
        Me.IncomingPathsValueLabelX.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.IncomingPathsValueLabelX.AutoSize = True
        '
        '
        '
        Me.IncomingPathsValueLabelX.BackgroundStyle.Class = ""
        Me.IncomingPathsValueLabelX.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.IncomingPathsValueLabelX.Location = New System.Drawing.Point(235, 164)
        Me.IncomingPathsValueLabelX.Margin = New System.Windows.Forms.Padding(3, 3, 10, 3)
        Me.IncomingPathsValueLabelX.Name = "IncomingPathsValueLabelX"
        Me.IncomingPathsValueLabelX.Size = New System.Drawing.Size(9, 15)
        Me.IncomingPathsValueLabelX.TabIndex = 23
        Me.IncomingPathsValueLabelX.Text = "?"
        Me.IncomingPathsValueLabelX.TextAlignment = System.Drawing.StringAlignment.Far
        '
        'OutgoingPathsLabelX
        '
        Me.OutgoingPathsLabelX.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.OutgoingPathsLabelX.AutoSize = True
        '
        '
        '
        Me.OutgoingPathsLabelX.BackgroundStyle.Class = ""
        Me.OutgoingPathsLabelX.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.OutgoingPathsLabelX.Location = New System.Drawing.Point(132, 189)
        Me.OutgoingPathsLabelX.Margin = New System.Windows.Forms.Padding(3, 5, 10, 5)
        Me.OutgoingPathsLabelX.Name = "OutgoingPathsLabelX"
        Me.OutgoingPathsLabelX.Size = New System.Drawing.Size(90, 15)
        Me.OutgoingPathsLabelX.TabIndex = 24
        Me.OutgoingPathsLabelX.Text = "# Outgoing Ducts:"
        Me.OutgoingPathsLabelX.TextAlignment = System.Drawing.StringAlignment.Far
        '
        'OutgoingPathsValueLabelX
        '
        Me.OutgoingPathsValueLabelX.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.OutgoingPathsValueLabelX.AutoSize = True
        '
        '
        '
        Me.OutgoingPathsValueLabelX.BackgroundStyle.Class = ""
        Me.OutgoingPathsValueLabelX.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.OutgoingPathsValueLabelX.Location = New System.Drawing.Point(235, 189)
        Me.OutgoingPathsValueLabelX.Margin = New System.Windows.Forms.Padding(3, 3, 10, 3)
        Me.OutgoingPathsValueLabelX.Name = "OutgoingPathsValueLabelX"
        Me.OutgoingPathsValueLabelX.Size = New System.Drawing.Size(9, 15)
        Me.OutgoingPathsValueLabelX.TabIndex = 25
        Me.OutgoingPathsValueLabelX.Text = "?"
        Me.OutgoingPathsValueLabelX.TextAlignment = System.Drawing.StringAlignment.Far
        '
        'SelectedDuctFittingControl1
        '
        Me.TableLayoutPanel1.SetColumnSpan(Me.SelectedDuctFittingControl1, 2)
        Me.SelectedDuctFittingControl1.FlowTypeFilter = Belderio.Duct.DuctFlowType.Supply
        Me.SelectedDuctFittingControl1.Location = New System.Drawing.Point(25, 0)
        Me.SelectedDuctFittingControl1.Margin = New System.Windows.Forms.Padding(25, 0, 3, 3)
        Me.SelectedDuctFittingControl1.Name = "SelectedDuctFittingControl1"
        Me.SelectedDuctFittingControl1.ShapeFilter = Belderio.Duct.DuctShape.Circular
        Me.SelectedDuctFittingControl1.Size = New System.Drawing.Size(506, 131)
        Me.SelectedDuctFittingControl1.TabIndex = 26
        Me.SelectedDuctFittingControl1.Title = "Duct Fitting Default"
        '
        'DuctNodePropertiesControl
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.TabControl1)
        Me.Name = "DuctNodePropertiesControl"
        Me.Size = New System.Drawing.Size(554, 484)
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents TabControl1 As TabControl
    Friend WithEvents TabPage1 As TabPage
    Friend WithEvents TableLayoutPanel1 As TableLayoutPanel
    Friend WithEvents DuctSystemLabelX As DevComponents.DotNetBar.LabelX
    Friend WithEvents DuctSystemValueLabelX As DevComponents.DotNetBar.LabelX
    Friend WithEvents IncomingPathsLabelX As DevComponents.DotNetBar.LabelX
    Friend WithEvents IncomingPathsValueLabelX As DevComponents.DotNetBar.LabelX
    Friend WithEvents OutgoingPathsLabelX As DevComponents.DotNetBar.LabelX
    Friend WithEvents OutgoingPathsValueLabelX As DevComponents.DotNetBar.LabelX
    Friend WithEvents ToolTip1 As ToolTip
    Friend WithEvents BelderioHelpProvider1 As Belderio.UI.BelderioHelpProvider
    Friend WithEvents SelectedDuctFittingControl1 As Belderio.Duct.UI.ManualD.Fittings.Defaults.SelectedDuctFittingControl
End Class
