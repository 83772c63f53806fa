<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class AddOnSettingsTab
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
        Me.LogoPicture = New System.Windows.Forms.PictureBox()
        Me.VersionLabel = New DevComponents.DotNetBar.LabelX()
        Me.AddOnTitleLabel = New DevComponents.DotNetBar.LabelX()
        Me.WebSiteLabel = New DevComponents.DotNetBar.LabelX()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.PriceFileVersionLabelX = New DevComponents.DotNetBar.LabelX()
        Me.MoreButton = New System.Windows.Forms.Button()
        Me.MoreContextMenuStrip = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.ImportPriceFileToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.RemoveImportedPriceFileToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        CType(Me.LogoPicture, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.MoreContextMenuStrip.SuspendLayout()
        Me.SuspendLayout()
        '
        'LogoPicture
        '
        Me.LogoPicture.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LogoPicture.Location = New System.Drawing.Point(210, 3)
        Me.LogoPicture.Name = "LogoPicture"
        Me.LogoPicture.Size = New System.Drawing.Size(243, 122)
        Me.LogoPicture.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.LogoPicture.TabIndex = 0
        Me.LogoPicture.TabStop = False
        '
        'VersionLabel
        '
        Me.VersionLabel.AutoSize = True
        '
        '
        '
        Me.VersionLabel.BackgroundStyle.Class = ""
        Me.VersionLabel.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.TableLayoutPanel1.SetColumnSpan(Me.VersionLabel, 2)
        Me.VersionLabel.Location = New System.Drawing.Point(3, 33)
        Me.VersionLabel.Name = "VersionLabel"
        Me.VersionLabel.Size = New System.Drawing.Size(43, 15)
        Me.VersionLabel.TabIndex = 2
        Me.VersionLabel.Text = "LabelX1"
        '
        'AddOnTitleLabel
        '
        Me.AddOnTitleLabel.AutoSize = True
        '
        '
        '
        Me.AddOnTitleLabel.BackgroundStyle.Class = ""
        Me.AddOnTitleLabel.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.TableLayoutPanel1.SetColumnSpan(Me.AddOnTitleLabel, 2)
        Me.AddOnTitleLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.AddOnTitleLabel.Location = New System.Drawing.Point(3, 3)
        Me.AddOnTitleLabel.Name = "AddOnTitleLabel"
        Me.AddOnTitleLabel.Size = New System.Drawing.Size(52, 17)
        Me.AddOnTitleLabel.TabIndex = 3
        Me.AddOnTitleLabel.Text = "LabelX2"
        '
        'WebSiteLabel
        '
        Me.WebSiteLabel.AutoSize = True
        '
        '
        '
        Me.WebSiteLabel.BackgroundStyle.Class = ""
        Me.WebSiteLabel.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.TableLayoutPanel1.SetColumnSpan(Me.WebSiteLabel, 2)
        Me.WebSiteLabel.Location = New System.Drawing.Point(3, 75)
        Me.WebSiteLabel.Name = "WebSiteLabel"
        Me.WebSiteLabel.Size = New System.Drawing.Size(43, 15)
        Me.WebSiteLabel.TabIndex = 4
        Me.WebSiteLabel.Text = "LabelX1"
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.ColumnCount = 2
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 112.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 100.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.AddOnTitleLabel, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.WebSiteLabel, 0, 3)
        Me.TableLayoutPanel1.Controls.Add(Me.VersionLabel, 0, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.PriceFileVersionLabelX, 0, 2)
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(3, 3)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 4
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 30.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(201, 98)
        Me.TableLayoutPanel1.TabIndex = 5
        '
        'PriceFileVersionLabelX
        '
        Me.PriceFileVersionLabelX.AutoSize = True
        '
        '
        '
        Me.PriceFileVersionLabelX.BackgroundStyle.Class = ""
        Me.PriceFileVersionLabelX.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.TableLayoutPanel1.SetColumnSpan(Me.PriceFileVersionLabelX, 2)
        Me.PriceFileVersionLabelX.Location = New System.Drawing.Point(3, 54)
        Me.PriceFileVersionLabelX.Name = "PriceFileVersionLabelX"
        Me.PriceFileVersionLabelX.Size = New System.Drawing.Size(80, 15)
        Me.PriceFileVersionLabelX.TabIndex = 5
        Me.PriceFileVersionLabelX.Text = "PriceFileLabelX"
        '
        'MoreButton
        '
        Me.MoreButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.MoreButton.Location = New System.Drawing.Point(3, 226)
        Me.MoreButton.Name = "MoreButton"
        Me.MoreButton.Size = New System.Drawing.Size(75, 23)
        Me.MoreButton.TabIndex = 6
        Me.MoreButton.Text = "More..."
        Me.MoreButton.UseVisualStyleBackColor = True
        '
        'MoreContextMenuStrip
        '
        Me.MoreContextMenuStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ImportPriceFileToolStripMenuItem, Me.RemoveImportedPriceFileToolStripMenuItem})
        Me.MoreContextMenuStrip.Name = "ContextMenuStrip2"
        Me.MoreContextMenuStrip.Size = New System.Drawing.Size(220, 48)
        '
        'ImportPriceFileToolStripMenuItem
        '
        Me.ImportPriceFileToolStripMenuItem.Name = "ImportPriceFileToolStripMenuItem"
        Me.ImportPriceFileToolStripMenuItem.Size = New System.Drawing.Size(219, 22)
        Me.ImportPriceFileToolStripMenuItem.Text = "Import Price File"
        '
        'RemoveImportedPriceFileToolStripMenuItem
        '
        Me.RemoveImportedPriceFileToolStripMenuItem.Name = "RemoveImportedPriceFileToolStripMenuItem"
        Me.RemoveImportedPriceFileToolStripMenuItem.Size = New System.Drawing.Size(219, 22)
        Me.RemoveImportedPriceFileToolStripMenuItem.Text = "Remove Imported Price File"
        '
        'AddOnSettingsTab
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.MoreButton)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.Controls.Add(Me.LogoPicture)
        Me.Name = "AddOnSettingsTab"
        Me.Size = New System.Drawing.Size(459, 252)
        CType(Me.LogoPicture, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.PerformLayout()
        Me.MoreContextMenuStrip.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents LogoPicture As Windows.Forms.PictureBox
    Friend WithEvents BelderioHelpProvider1 As Belderio.UI.BelderioHelpProvider
    Friend WithEvents VersionLabel As DevComponents.DotNetBar.LabelX
    Friend WithEvents AddOnTitleLabel As DevComponents.DotNetBar.LabelX
    Friend WithEvents WebSiteLabel As DevComponents.DotNetBar.LabelX
    Friend WithEvents TableLayoutPanel1 As Windows.Forms.TableLayoutPanel
    Friend WithEvents PriceFileVersionLabelX As DevComponents.DotNetBar.LabelX
    Friend WithEvents MoreButton As Windows.Forms.Button
    Friend WithEvents MoreContextMenuStrip As Windows.Forms.ContextMenuStrip
    Friend WithEvents ImportPriceFileToolStripMenuItem As Windows.Forms.ToolStripMenuItem
    Friend WithEvents RemoveImportedPriceFileToolStripMenuItem As Windows.Forms.ToolStripMenuItem
End Class
