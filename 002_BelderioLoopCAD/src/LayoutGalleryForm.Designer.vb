<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class LayoutGalleryForm
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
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
        Me.CircuitLayoutsPanel = New DevComponents.DotNetBar.ItemPanel()
        Me.OkButton = New System.Windows.Forms.Button()
        Me.CancelDialogButton = New System.Windows.Forms.Button()
        Me.BackgroundWorker = New System.ComponentModel.BackgroundWorker()
        Me.ProgressBarX1 = New DevComponents.DotNetBar.Controls.ProgressBarX()
        Me.SearchingLabel = New DevComponents.DotNetBar.LabelX()
        Me.LabelX1 = New DevComponents.DotNetBar.LabelX()
        Me.LabelX2 = New DevComponents.DotNetBar.LabelX()
        Me.CircuitLayoutPatternCombo = New DevComponents.DotNetBar.Controls.ComboBoxEx()
        Me.LabelX3 = New DevComponents.DotNetBar.LabelX()
        Me.SuspendLayout()
        '
        'CircuitLayoutsPanel
        '
        Me.CircuitLayoutsPanel.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CircuitLayoutsPanel.AutoScroll = True
        '
        '
        '
        Me.CircuitLayoutsPanel.BackgroundStyle.BackColor = System.Drawing.Color.White
        Me.CircuitLayoutsPanel.BackgroundStyle.BorderBottom = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.CircuitLayoutsPanel.BackgroundStyle.BorderBottomWidth = 1
        Me.CircuitLayoutsPanel.BackgroundStyle.BorderColor = System.Drawing.Color.FromArgb(CType(CType(127, Byte), Integer), CType(CType(157, Byte), Integer), CType(CType(185, Byte), Integer))
        Me.CircuitLayoutsPanel.BackgroundStyle.BorderLeft = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.CircuitLayoutsPanel.BackgroundStyle.BorderLeftWidth = 1
        Me.CircuitLayoutsPanel.BackgroundStyle.BorderRight = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.CircuitLayoutsPanel.BackgroundStyle.BorderRightWidth = 1
        Me.CircuitLayoutsPanel.BackgroundStyle.BorderTop = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.CircuitLayoutsPanel.BackgroundStyle.BorderTopWidth = 1
        Me.CircuitLayoutsPanel.BackgroundStyle.Class = ""
        Me.CircuitLayoutsPanel.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.CircuitLayoutsPanel.BackgroundStyle.PaddingBottom = 1
        Me.CircuitLayoutsPanel.BackgroundStyle.PaddingLeft = 1
        Me.CircuitLayoutsPanel.BackgroundStyle.PaddingRight = 1
        Me.CircuitLayoutsPanel.BackgroundStyle.PaddingTop = 1
        Me.CircuitLayoutsPanel.ContainerControlProcessDialogKey = True
        Me.CircuitLayoutsPanel.ItemSpacing = 8
        Me.CircuitLayoutsPanel.LicenseKey = "F962CEC7-CD8F-4911-A9E9-CAB39962FC1F"
        Me.CircuitLayoutsPanel.Location = New System.Drawing.Point(12, 32)
        Me.CircuitLayoutsPanel.MultiLine = True
        Me.CircuitLayoutsPanel.Name = "CircuitLayoutsPanel"
        Me.CircuitLayoutsPanel.ResizeItemsToFit = False
        Me.CircuitLayoutsPanel.Size = New System.Drawing.Size(703, 358)
        Me.CircuitLayoutsPanel.TabIndex = 0
        Me.CircuitLayoutsPanel.Text = "ItemPanel1"
        '
        'OkButton
        '
        Me.OkButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.OkButton.Location = New System.Drawing.Point(559, 396)
        Me.OkButton.Name = "OkButton"
        Me.OkButton.Size = New System.Drawing.Size(75, 23)
        Me.OkButton.TabIndex = 1
        Me.OkButton.Text = "OK"
        Me.OkButton.UseVisualStyleBackColor = True
        '
        'CancelDialogButton
        '
        Me.CancelDialogButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CancelDialogButton.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.CancelDialogButton.Location = New System.Drawing.Point(640, 396)
        Me.CancelDialogButton.Name = "CancelDialogButton"
        Me.CancelDialogButton.Size = New System.Drawing.Size(75, 23)
        Me.CancelDialogButton.TabIndex = 2
        Me.CancelDialogButton.Text = "Cancel"
        Me.CancelDialogButton.UseVisualStyleBackColor = True
        '
        'BackgroundWorker
        '
        Me.BackgroundWorker.WorkerReportsProgress = True
        Me.BackgroundWorker.WorkerSupportsCancellation = True
        '
        'ProgressBarX1
        '
        Me.ProgressBarX1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        '
        '
        '
        Me.ProgressBarX1.BackgroundStyle.Class = ""
        Me.ProgressBarX1.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.ProgressBarX1.Location = New System.Drawing.Point(80, 401)
        Me.ProgressBarX1.Name = "ProgressBarX1"
        Me.ProgressBarX1.ProgressType = DevComponents.DotNetBar.eProgressItemType.Marquee
        Me.ProgressBarX1.Size = New System.Drawing.Size(75, 13)
        Me.ProgressBarX1.TabIndex = 3
        Me.ProgressBarX1.Text = "ProgressBar"
        '
        'SearchingLabel
        '
        Me.SearchingLabel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.SearchingLabel.AutoSize = True
        '
        '
        '
        Me.SearchingLabel.BackgroundStyle.Class = ""
        Me.SearchingLabel.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.SearchingLabel.Location = New System.Drawing.Point(12, 399)
        Me.SearchingLabel.Name = "SearchingLabel"
        Me.SearchingLabel.Size = New System.Drawing.Size(61, 15)
        Me.SearchingLabel.TabIndex = 4
        Me.SearchingLabel.Text = "Searching..."
        '
        'LabelX1
        '
        Me.LabelX1.AutoSize = True
        '
        '
        '
        Me.LabelX1.BackgroundStyle.Class = ""
        Me.LabelX1.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX1.Location = New System.Drawing.Point(12, 6)
        Me.LabelX1.Name = "LabelX1"
        Me.LabelX1.Size = New System.Drawing.Size(182, 15)
        Me.LabelX1.TabIndex = 5
        Me.LabelX1.Text = "Select layout from the options below:"
        '
        'LabelX2
        '
        Me.LabelX2.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        '
        '
        '
        Me.LabelX2.BackgroundStyle.Class = ""
        Me.LabelX2.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX2.Location = New System.Drawing.Point(191, 396)
        Me.LabelX2.Name = "LabelX2"
        Me.LabelX2.Size = New System.Drawing.Size(362, 23)
        Me.LabelX2.TabIndex = 6
        Me.LabelX2.Text = "See the ""Auto Circuits Settings"" dialog for more detailed layout options"
        '
        'CircuitLayoutPatternCombo
        '
        Me.CircuitLayoutPatternCombo.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CircuitLayoutPatternCombo.DisplayMember = "Text"
        Me.CircuitLayoutPatternCombo.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.CircuitLayoutPatternCombo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CircuitLayoutPatternCombo.FormattingEnabled = True
        Me.CircuitLayoutPatternCombo.ItemHeight = 14
        Me.CircuitLayoutPatternCombo.Location = New System.Drawing.Point(469, 6)
        Me.CircuitLayoutPatternCombo.Name = "CircuitLayoutPatternCombo"
        Me.CircuitLayoutPatternCombo.Size = New System.Drawing.Size(246, 20)
        Me.CircuitLayoutPatternCombo.TabIndex = 7
        '
        'LabelX3
        '
        Me.LabelX3.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        '
        '
        '
        Me.LabelX3.BackgroundStyle.Class = ""
        Me.LabelX3.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX3.Location = New System.Drawing.Point(420, 3)
        Me.LabelX3.Name = "LabelX3"
        Me.LabelX3.Size = New System.Drawing.Size(43, 23)
        Me.LabelX3.TabIndex = 8
        Me.LabelX3.Text = "Pattern:"
        '
        'LayoutGalleryForm
        '
        Me.AcceptButton = Me.OkButton
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(727, 421)
        Me.Controls.Add(Me.LabelX3)
        Me.Controls.Add(Me.CircuitLayoutPatternCombo)
        Me.Controls.Add(Me.LabelX2)
        Me.Controls.Add(Me.LabelX1)
        Me.Controls.Add(Me.SearchingLabel)
        Me.Controls.Add(Me.ProgressBarX1)
        Me.Controls.Add(Me.CancelDialogButton)
        Me.Controls.Add(Me.OkButton)
        Me.Controls.Add(Me.CircuitLayoutsPanel)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "LayoutGalleryForm"
        Me.ShowIcon = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Layout Gallery"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents CircuitLayoutsPanel As DevComponents.DotNetBar.ItemPanel
    Friend WithEvents OkButton As System.Windows.Forms.Button
    Friend WithEvents CancelDialogButton As System.Windows.Forms.Button
    Friend WithEvents BackgroundWorker As System.ComponentModel.BackgroundWorker
    Friend WithEvents ProgressBarX1 As DevComponents.DotNetBar.Controls.ProgressBarX
    Friend WithEvents SearchingLabel As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX1 As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX2 As DevComponents.DotNetBar.LabelX
    Friend WithEvents CircuitLayoutPatternCombo As DevComponents.DotNetBar.Controls.ComboBoxEx
    Friend WithEvents LabelX3 As DevComponents.DotNetBar.LabelX
End Class
