<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class MJDuctloadSettings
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
        Me.AddDuctSystemButton = New System.Windows.Forms.Button()
        Me.DuctLoadLayoutPanel = New System.Windows.Forms.TableLayoutPanel()
        Me.NoDuctSystemPanel = New System.Windows.Forms.TableLayoutPanel()
        Me.LabelX2 = New DevComponents.DotNetBar.LabelX()
        Me.LabelX1 = New DevComponents.DotNetBar.LabelX()
        Me.ListedDuctSystemsPanel = New System.Windows.Forms.TableLayoutPanel()
        Me.AddDuctSystemButton2 = New System.Windows.Forms.Button()
        Me.ListedDuctPanel = New System.Windows.Forms.Panel()
        Me.AllDuctSystemsTableLayoutPanel = New System.Windows.Forms.TableLayoutPanel()
        Me.DuctLoadLayoutPanel.SuspendLayout()
        Me.NoDuctSystemPanel.SuspendLayout()
        Me.ListedDuctSystemsPanel.SuspendLayout()
        Me.ListedDuctPanel.SuspendLayout()
        Me.SuspendLayout()
        '
        'AddDuctSystemButton
        '
        Me.AddDuctSystemButton.Location = New System.Drawing.Point(3, 58)
        Me.AddDuctSystemButton.Name = "AddDuctSystemButton"
        Me.AddDuctSystemButton.Size = New System.Drawing.Size(142, 23)
        Me.AddDuctSystemButton.TabIndex = 122
        Me.AddDuctSystemButton.Text = "Add New Duct System"
        Me.AddDuctSystemButton.UseVisualStyleBackColor = True
        '
        'DuctLoadLayoutPanel
        '
        Me.DuctLoadLayoutPanel.AutoSize = True
        Me.DuctLoadLayoutPanel.ColumnCount = 1
        Me.DuctLoadLayoutPanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.DuctLoadLayoutPanel.Controls.Add(Me.NoDuctSystemPanel, 0, 0)
        Me.DuctLoadLayoutPanel.Controls.Add(Me.ListedDuctSystemsPanel, 0, 1)
        Me.DuctLoadLayoutPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DuctLoadLayoutPanel.Location = New System.Drawing.Point(0, 0)
        Me.DuctLoadLayoutPanel.Name = "DuctLoadLayoutPanel"
        Me.DuctLoadLayoutPanel.RowCount = 2
        Me.DuctLoadLayoutPanel.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.DuctLoadLayoutPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.DuctLoadLayoutPanel.Size = New System.Drawing.Size(918, 316)
        Me.DuctLoadLayoutPanel.TabIndex = 5
        '
        'NoDuctSystemPanel
        '
        Me.NoDuctSystemPanel.AutoSize = True
        Me.NoDuctSystemPanel.ColumnCount = 1
        Me.NoDuctSystemPanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.NoDuctSystemPanel.Controls.Add(Me.LabelX2, 0, 1)
        Me.NoDuctSystemPanel.Controls.Add(Me.LabelX1, 0, 0)
        Me.NoDuctSystemPanel.Controls.Add(Me.AddDuctSystemButton, 0, 2)
        Me.NoDuctSystemPanel.Location = New System.Drawing.Point(0, 0)
        Me.NoDuctSystemPanel.Margin = New System.Windows.Forms.Padding(0)
        Me.NoDuctSystemPanel.Name = "NoDuctSystemPanel"
        Me.NoDuctSystemPanel.RowCount = 3
        Me.NoDuctSystemPanel.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.NoDuctSystemPanel.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.NoDuctSystemPanel.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.NoDuctSystemPanel.Size = New System.Drawing.Size(363, 84)
        Me.NoDuctSystemPanel.TabIndex = 0
        '
        'LabelX2
        '
        '
        '
        '
        Me.LabelX2.BackgroundStyle.Class = ""
        Me.LabelX2.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX2.Location = New System.Drawing.Point(3, 24)
        Me.LabelX2.Name = "LabelX2"
        Me.LabelX2.Size = New System.Drawing.Size(357, 28)
        Me.LabelX2.TabIndex = 124
        Me.LabelX2.Text = "Use the wizard to add a duct system when a portion of the duct system is running " &
    "through an unconditioned space."
        Me.LabelX2.TextLineAlignment = System.Drawing.StringAlignment.Near
        Me.LabelX2.WordWrap = True
        '
        'LabelX1
        '
        Me.LabelX1.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.LabelX1.AutoSize = True
        '
        '
        '
        Me.LabelX1.BackgroundStyle.Class = ""
        Me.LabelX1.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX1.Location = New System.Drawing.Point(3, 3)
        Me.LabelX1.Name = "LabelX1"
        Me.LabelX1.Size = New System.Drawing.Size(134, 15)
        Me.LabelX1.TabIndex = 123
        Me.LabelX1.Text = "No duct systems in project."
        Me.LabelX1.TextAlignment = System.Drawing.StringAlignment.Far
        '
        'ListedDuctSystemsPanel
        '
        Me.ListedDuctSystemsPanel.AutoSize = True
        Me.ListedDuctSystemsPanel.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.ListedDuctSystemsPanel.ColumnCount = 1
        Me.ListedDuctSystemsPanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.ListedDuctSystemsPanel.Controls.Add(Me.AddDuctSystemButton2, 0, 0)
        Me.ListedDuctSystemsPanel.Controls.Add(Me.ListedDuctPanel, 0, 1)
        Me.ListedDuctSystemsPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ListedDuctSystemsPanel.Location = New System.Drawing.Point(3, 87)
        Me.ListedDuctSystemsPanel.Name = "ListedDuctSystemsPanel"
        Me.ListedDuctSystemsPanel.RowCount = 2
        Me.ListedDuctSystemsPanel.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.ListedDuctSystemsPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.ListedDuctSystemsPanel.Size = New System.Drawing.Size(912, 226)
        Me.ListedDuctSystemsPanel.TabIndex = 1
        '
        'AddDuctSystemButton2
        '
        Me.AddDuctSystemButton2.Location = New System.Drawing.Point(750, 3)
        Me.AddDuctSystemButton2.Margin = New System.Windows.Forms.Padding(750, 3, 3, 3)
        Me.AddDuctSystemButton2.Name = "AddDuctSystemButton2"
        Me.AddDuctSystemButton2.Size = New System.Drawing.Size(142, 23)
        Me.AddDuctSystemButton2.TabIndex = 123
        Me.AddDuctSystemButton2.Text = "Add New Duct System"
        Me.AddDuctSystemButton2.UseVisualStyleBackColor = True
        '
        'ListedDuctPanel
        '
        Me.ListedDuctPanel.AutoSize = True
        Me.ListedDuctPanel.Controls.Add(Me.AllDuctSystemsTableLayoutPanel)
        Me.ListedDuctPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ListedDuctPanel.Location = New System.Drawing.Point(0, 29)
        Me.ListedDuctPanel.Margin = New System.Windows.Forms.Padding(0)
        Me.ListedDuctPanel.Name = "ListedDuctPanel"
        Me.ListedDuctPanel.Size = New System.Drawing.Size(912, 197)
        Me.ListedDuctPanel.TabIndex = 124
        '
        'AllDuctSystemsTableLayoutPanel
        '
        Me.AllDuctSystemsTableLayoutPanel.AutoSize = True
        Me.AllDuctSystemsTableLayoutPanel.ColumnCount = 1
        Me.AllDuctSystemsTableLayoutPanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.AllDuctSystemsTableLayoutPanel.Location = New System.Drawing.Point(-1, 0)
        Me.AllDuctSystemsTableLayoutPanel.Name = "AllDuctSystemsTableLayoutPanel"
        Me.AllDuctSystemsTableLayoutPanel.RowCount = 1
        Me.AllDuctSystemsTableLayoutPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.AllDuctSystemsTableLayoutPanel.Size = New System.Drawing.Size(892, 100)
        Me.AllDuctSystemsTableLayoutPanel.TabIndex = 0
        '
        'MJDuctloadSettings
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.DuctLoadLayoutPanel)
        Me.Name = "MJDuctloadSettings"
        Me.Size = New System.Drawing.Size(918, 316)
        Me.DuctLoadLayoutPanel.ResumeLayout(False)
        Me.DuctLoadLayoutPanel.PerformLayout()
        Me.NoDuctSystemPanel.ResumeLayout(False)
        Me.NoDuctSystemPanel.PerformLayout()
        Me.ListedDuctSystemsPanel.ResumeLayout(False)
        Me.ListedDuctSystemsPanel.PerformLayout()
        Me.ListedDuctPanel.ResumeLayout(False)
        Me.ListedDuctPanel.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents AddDuctSystemButton As Button
    Friend WithEvents DuctLoadLayoutPanel As TableLayoutPanel
    Friend WithEvents NoDuctSystemPanel As TableLayoutPanel
    Friend WithEvents LabelX2 As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX1 As DevComponents.DotNetBar.LabelX
    Friend WithEvents ListedDuctSystemsPanel As TableLayoutPanel
    Friend WithEvents AddDuctSystemButton2 As Button
    Friend WithEvents ListedDuctPanel As Panel
    Friend WithEvents AllDuctSystemsTableLayoutPanel As TableLayoutPanel
End Class
