<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class SRPipeNodePropertyControl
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
        Me.FullTextAutoHeightLabelX = New Belderio.UI.AutoSizeHeightLabelX()
        Me.DetailsLinkLabel = New System.Windows.Forms.LinkLabel()
        Me.FittingPictureBox = New System.Windows.Forms.PictureBox()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.PartNumberLabelX = New DevComponents.DotNetBar.LabelX()
        Me.FittingCaptionLabelX = New DevComponents.DotNetBar.LabelX()
        Me.AdditionalCompsCaptionLabelX = New DevComponents.DotNetBar.LabelX()
        Me.AdditionalComponentsDataGridView = New System.Windows.Forms.DataGridView()
        Me.MessageLabelX = New DevComponents.DotNetBar.LabelX()
        Me.ContextMenuBar = New DevComponents.DotNetBar.ContextMenuBar()
        Me.ContextPopUp = New DevComponents.DotNetBar.ButtonItem()
        CType(Me.FittingPictureBox, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TableLayoutPanel1.SuspendLayout()
        CType(Me.AdditionalComponentsDataGridView, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ContextMenuBar, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'FullTextAutoHeightLabelX
        '
        Me.FullTextAutoHeightLabelX.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.FullTextAutoHeightLabelX.EnableMarkup = True
        Me.FullTextAutoHeightLabelX.Location = New System.Drawing.Point(137, 53)
        Me.FullTextAutoHeightLabelX.Name = "FullTextAutoHeightLabelX"
        Me.FullTextAutoHeightLabelX.Size = New System.Drawing.Size(371, 20)
        Me.FullTextAutoHeightLabelX.TabIndex = 16
        Me.FullTextAutoHeightLabelX.TextAlignment = System.Drawing.StringAlignment.Near
        '
        'DetailsLinkLabel
        '
        Me.DetailsLinkLabel.AutoSize = True
        Me.DetailsLinkLabel.Location = New System.Drawing.Point(15, 132)
        Me.DetailsLinkLabel.Margin = New System.Windows.Forms.Padding(15, 0, 3, 0)
        Me.DetailsLinkLabel.Name = "DetailsLinkLabel"
        Me.DetailsLinkLabel.Size = New System.Drawing.Size(48, 13)
        Me.DetailsLinkLabel.TabIndex = 14
        Me.DetailsLinkLabel.TabStop = True
        Me.DetailsLinkLabel.Text = "Details..."
        '
        'FittingPictureBox
        '
        Me.FittingPictureBox.BackColor = System.Drawing.Color.White
        Me.FittingPictureBox.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.FittingPictureBox.Cursor = System.Windows.Forms.Cursors.Hand
        Me.FittingPictureBox.Location = New System.Drawing.Point(15, 24)
        Me.FittingPictureBox.Margin = New System.Windows.Forms.Padding(15, 3, 3, 3)
        Me.FittingPictureBox.Name = "FittingPictureBox"
        Me.TableLayoutPanel1.SetRowSpan(Me.FittingPictureBox, 2)
        Me.FittingPictureBox.Size = New System.Drawing.Size(108, 105)
        Me.FittingPictureBox.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.FittingPictureBox.TabIndex = 9
        Me.FittingPictureBox.TabStop = False
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.AutoSize = True
        Me.TableLayoutPanel1.ColumnCount = 2
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 26.27291!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 73.72709!))
        Me.TableLayoutPanel1.Controls.Add(Me.FullTextAutoHeightLabelX, 1, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.DetailsLinkLabel, 0, 3)
        Me.TableLayoutPanel1.Controls.Add(Me.PartNumberLabelX, 1, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.FittingPictureBox, 0, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.FittingCaptionLabelX, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.AdditionalCompsCaptionLabelX, 0, 5)
        Me.TableLayoutPanel1.Controls.Add(Me.AdditionalComponentsDataGridView, 0, 6)
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(3, 3)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 8
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 16.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(511, 364)
        Me.TableLayoutPanel1.TabIndex = 24
        '
        'PartNumberLabelX
        '
        '
        '
        '
        Me.PartNumberLabelX.BackgroundStyle.Class = ""
        Me.PartNumberLabelX.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.PartNumberLabelX.Location = New System.Drawing.Point(137, 24)
        Me.PartNumberLabelX.Name = "PartNumberLabelX"
        Me.PartNumberLabelX.Size = New System.Drawing.Size(233, 23)
        Me.PartNumberLabelX.TabIndex = 0
        Me.PartNumberLabelX.Text = "LabelX1"
        '
        'FittingCaptionLabelX
        '
        Me.FittingCaptionLabelX.AutoSize = True
        '
        '
        '
        Me.FittingCaptionLabelX.BackgroundStyle.Class = ""
        Me.FittingCaptionLabelX.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.TableLayoutPanel1.SetColumnSpan(Me.FittingCaptionLabelX, 2)
        Me.FittingCaptionLabelX.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FittingCaptionLabelX.Location = New System.Drawing.Point(3, 3)
        Me.FittingCaptionLabelX.Name = "FittingCaptionLabelX"
        Me.FittingCaptionLabelX.Size = New System.Drawing.Size(34, 15)
        Me.FittingCaptionLabelX.TabIndex = 17
        Me.FittingCaptionLabelX.Text = "Fitting"
        '
        'AdditionalCompsCaptionLabelX
        '
        Me.AdditionalCompsCaptionLabelX.AutoSize = True
        '
        '
        '
        Me.AdditionalCompsCaptionLabelX.BackgroundStyle.Class = ""
        Me.AdditionalCompsCaptionLabelX.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.AdditionalCompsCaptionLabelX.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.AdditionalCompsCaptionLabelX.Location = New System.Drawing.Point(3, 168)
        Me.AdditionalCompsCaptionLabelX.Name = "AdditionalCompsCaptionLabelX"
        Me.AdditionalCompsCaptionLabelX.Size = New System.Drawing.Size(121, 15)
        Me.AdditionalCompsCaptionLabelX.TabIndex = 17
        Me.AdditionalCompsCaptionLabelX.Text = "Additional Components"
        '
        'AdditionalComponentsDataGridView
        '
        Me.AdditionalComponentsDataGridView.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.TableLayoutPanel1.SetColumnSpan(Me.AdditionalComponentsDataGridView, 2)
        Me.AdditionalComponentsDataGridView.Location = New System.Drawing.Point(3, 189)
        Me.AdditionalComponentsDataGridView.Name = "AdditionalComponentsDataGridView"
        Me.AdditionalComponentsDataGridView.Size = New System.Drawing.Size(485, 150)
        Me.AdditionalComponentsDataGridView.TabIndex = 19
        '
        'MessageLabelX
        '
        Me.MessageLabelX.AutoSize = True
        '
        '
        '
        Me.MessageLabelX.BackgroundStyle.Class = ""
        Me.MessageLabelX.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.MessageLabelX.Location = New System.Drawing.Point(6, 373)
        Me.MessageLabelX.Name = "MessageLabelX"
        Me.MessageLabelX.Size = New System.Drawing.Size(43, 15)
        Me.MessageLabelX.TabIndex = 17
        Me.MessageLabelX.Text = "LabelX1"
        '
        'ContextMenuBar
        '
        Me.ContextMenuBar.AntiAlias = True
        Me.ContextMenuBar.Items.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.ContextPopUp})
        Me.ContextMenuBar.Location = New System.Drawing.Point(328, 375)
        Me.ContextMenuBar.Name = "ContextMenuBar"
        Me.ContextMenuBar.Size = New System.Drawing.Size(99, 25)
        Me.ContextMenuBar.Stretch = True
        Me.ContextMenuBar.Style = CType(8, DevComponents.DotNetBar.eDotNetBarStyle)
        Me.ContextMenuBar.TabIndex = 25
        Me.ContextMenuBar.TabStop = False
        Me.ContextMenuBar.Text = "ContextMenuBar1"
        '
        'ContextPopUp
        '
        Me.ContextPopUp.AutoExpandOnClick = True
        Me.ContextPopUp.Name = "ContextPopUp"
        Me.ContextPopUp.Text = "ContextPopUp"
        '
        'SRPipeNodePropertyControl
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.ContextMenuBar)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.Controls.Add(Me.MessageLabelX)
        Me.Name = "SRPipeNodePropertyControl"
        Me.Size = New System.Drawing.Size(507, 400)
        CType(Me.FittingPictureBox, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.PerformLayout()
        CType(Me.AdditionalComponentsDataGridView, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ContextMenuBar, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents FullTextAutoHeightLabelX As UI.AutoSizeHeightLabelX
    Friend WithEvents DetailsLinkLabel As System.Windows.Forms.LinkLabel
    Friend WithEvents FittingPictureBox As System.Windows.Forms.PictureBox
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents PartNumberLabelX As DevComponents.DotNetBar.LabelX
    Friend WithEvents MessageLabelX As DevComponents.DotNetBar.LabelX
    Friend WithEvents FittingCaptionLabelX As DevComponents.DotNetBar.LabelX
    Friend WithEvents AdditionalCompsCaptionLabelX As DevComponents.DotNetBar.LabelX
    Friend WithEvents AdditionalComponentsDataGridView As System.Windows.Forms.DataGridView
    Friend WithEvents ContextMenuBar As DevComponents.DotNetBar.ContextMenuBar
    Friend WithEvents ContextPopUp As DevComponents.DotNetBar.ButtonItem

End Class
