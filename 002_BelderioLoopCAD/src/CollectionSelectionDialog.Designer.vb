<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CollectionSelectionDialog(Of T)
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
        Me.SelectableItemsListBox = New System.Windows.Forms.ListBox()
        Me.ButtonSelect = New System.Windows.Forms.Button()
        Me.ButtonCancel = New System.Windows.Forms.Button()
        Me.LabelDescription = New System.Windows.Forms.Label()
        Me.LabelTitle = New System.Windows.Forms.Label()
        Me.TableLayoutPanelSelectedInformation = New System.Windows.Forms.TableLayoutPanel()
        Me.TableLayoutPanelExtraInfo2 = New System.Windows.Forms.TableLayoutPanel()
        Me.LabelExtraInfo2Display = New System.Windows.Forms.Label()
        Me.LabelExtraInfo2 = New System.Windows.Forms.Label()
        Me.TableLayoutPanelExtraInfo1 = New System.Windows.Forms.TableLayoutPanel()
        Me.LabelExtraInfo1 = New System.Windows.Forms.Label()
        Me.LabelExtraInfo1Display = New System.Windows.Forms.Label()
        Me.Panel1 = New DevComponents.DotNetBar.PanelEx()
        Me.TableLayoutPanelSelectedInformation.SuspendLayout()
        Me.TableLayoutPanelExtraInfo2.SuspendLayout()
        Me.TableLayoutPanelExtraInfo1.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'SelectableItemsListBox
        '
        Me.SelectableItemsListBox.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.SelectableItemsListBox.FormattingEnabled = True
        Me.SelectableItemsListBox.Location = New System.Drawing.Point(6, 6)
        Me.SelectableItemsListBox.Name = "SelectableItemsListBox"
        Me.SelectableItemsListBox.Size = New System.Drawing.Size(296, 316)
        Me.SelectableItemsListBox.TabIndex = 0
        '
        'ButtonSelect
        '
        Me.ButtonSelect.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ButtonSelect.Location = New System.Drawing.Point(156, 6)
        Me.ButtonSelect.Name = "ButtonSelect"
        Me.ButtonSelect.Size = New System.Drawing.Size(67, 23)
        Me.ButtonSelect.TabIndex = 1
        Me.ButtonSelect.Text = "Select"
        Me.ButtonSelect.UseVisualStyleBackColor = True
        '
        'ButtonCancel
        '
        Me.ButtonCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ButtonCancel.Location = New System.Drawing.Point(229, 6)
        Me.ButtonCancel.Name = "ButtonCancel"
        Me.ButtonCancel.Size = New System.Drawing.Size(67, 23)
        Me.ButtonCancel.TabIndex = 2
        Me.ButtonCancel.Text = "Cancel"
        Me.ButtonCancel.UseVisualStyleBackColor = True
        '
        'LabelDescription
        '
        Me.LabelDescription.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TableLayoutPanelSelectedInformation.SetColumnSpan(Me.LabelDescription, 2)
        Me.LabelDescription.Location = New System.Drawing.Point(3, 29)
        Me.LabelDescription.Name = "LabelDescription"
        Me.LabelDescription.Size = New System.Drawing.Size(290, 70)
        Me.LabelDescription.TabIndex = 3
        Me.LabelDescription.Text = "SelectedItemDescription"
        '
        'LabelTitle
        '
        Me.LabelTitle.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LabelTitle.AutoSize = True
        Me.TableLayoutPanelSelectedInformation.SetColumnSpan(Me.LabelTitle, 2)
        Me.LabelTitle.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelTitle.Location = New System.Drawing.Point(3, 0)
        Me.LabelTitle.Name = "LabelTitle"
        Me.LabelTitle.Size = New System.Drawing.Size(290, 16)
        Me.LabelTitle.TabIndex = 4
        Me.LabelTitle.Text = "SelectedItemTitle"
        '
        'TableLayoutPanelSelectedInformation
        '
        Me.TableLayoutPanelSelectedInformation.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TableLayoutPanelSelectedInformation.ColumnCount = 2
        Me.TableLayoutPanelSelectedInformation.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanelSelectedInformation.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanelSelectedInformation.Controls.Add(Me.TableLayoutPanelExtraInfo2, 1, 1)
        Me.TableLayoutPanelSelectedInformation.Controls.Add(Me.TableLayoutPanelExtraInfo1, 0, 1)
        Me.TableLayoutPanelSelectedInformation.Controls.Add(Me.LabelTitle, 0, 0)
        Me.TableLayoutPanelSelectedInformation.Controls.Add(Me.LabelDescription, 0, 2)
        Me.TableLayoutPanelSelectedInformation.Location = New System.Drawing.Point(6, 328)
        Me.TableLayoutPanelSelectedInformation.Name = "TableLayoutPanelSelectedInformation"
        Me.TableLayoutPanelSelectedInformation.RowCount = 3
        Me.TableLayoutPanelSelectedInformation.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanelSelectedInformation.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanelSelectedInformation.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanelSelectedInformation.Size = New System.Drawing.Size(296, 99)
        Me.TableLayoutPanelSelectedInformation.TabIndex = 5
        '
        'TableLayoutPanelExtraInfo2
        '
        Me.TableLayoutPanelExtraInfo2.AutoSize = True
        Me.TableLayoutPanelExtraInfo2.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.TableLayoutPanelExtraInfo2.ColumnCount = 2
        Me.TableLayoutPanelExtraInfo2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanelExtraInfo2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanelExtraInfo2.Controls.Add(Me.LabelExtraInfo2Display, 0, 0)
        Me.TableLayoutPanelExtraInfo2.Controls.Add(Me.LabelExtraInfo2, 1, 0)
        Me.TableLayoutPanelExtraInfo2.Location = New System.Drawing.Point(148, 16)
        Me.TableLayoutPanelExtraInfo2.Margin = New System.Windows.Forms.Padding(0)
        Me.TableLayoutPanelExtraInfo2.Name = "TableLayoutPanelExtraInfo2"
        Me.TableLayoutPanelExtraInfo2.RowCount = 1
        Me.TableLayoutPanelExtraInfo2.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanelExtraInfo2.Size = New System.Drawing.Size(148, 13)
        Me.TableLayoutPanelExtraInfo2.TabIndex = 7
        '
        'LabelExtraInfo2Display
        '
        Me.LabelExtraInfo2Display.AutoSize = True
        Me.LabelExtraInfo2Display.Location = New System.Drawing.Point(3, 0)
        Me.LabelExtraInfo2Display.Name = "LabelExtraInfo2Display"
        Me.LabelExtraInfo2Display.Size = New System.Drawing.Size(67, 13)
        Me.LabelExtraInfo2Display.TabIndex = 8
        Me.LabelExtraInfo2Display.Text = "LabelDisplay"
        '
        'LabelExtraInfo2
        '
        Me.LabelExtraInfo2.AutoSize = True
        Me.LabelExtraInfo2.Location = New System.Drawing.Point(76, 0)
        Me.LabelExtraInfo2.Name = "LabelExtraInfo2"
        Me.LabelExtraInfo2.Size = New System.Drawing.Size(81, 13)
        Me.LabelExtraInfo2.TabIndex = 6
        Me.LabelExtraInfo2.Text = "LabelExtraInfo2"
        '
        'TableLayoutPanelExtraInfo1
        '
        Me.TableLayoutPanelExtraInfo1.AutoSize = True
        Me.TableLayoutPanelExtraInfo1.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.TableLayoutPanelExtraInfo1.ColumnCount = 2
        Me.TableLayoutPanelExtraInfo1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanelExtraInfo1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanelExtraInfo1.Controls.Add(Me.LabelExtraInfo1, 1, 0)
        Me.TableLayoutPanelExtraInfo1.Controls.Add(Me.LabelExtraInfo1Display, 0, 0)
        Me.TableLayoutPanelExtraInfo1.Location = New System.Drawing.Point(0, 16)
        Me.TableLayoutPanelExtraInfo1.Margin = New System.Windows.Forms.Padding(0)
        Me.TableLayoutPanelExtraInfo1.Name = "TableLayoutPanelExtraInfo1"
        Me.TableLayoutPanelExtraInfo1.RowCount = 1
        Me.TableLayoutPanelExtraInfo1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanelExtraInfo1.Size = New System.Drawing.Size(148, 13)
        Me.TableLayoutPanelExtraInfo1.TabIndex = 6
        '
        'LabelExtraInfo1
        '
        Me.LabelExtraInfo1.AutoSize = True
        Me.LabelExtraInfo1.Location = New System.Drawing.Point(76, 0)
        Me.LabelExtraInfo1.Name = "LabelExtraInfo1"
        Me.LabelExtraInfo1.Size = New System.Drawing.Size(81, 13)
        Me.LabelExtraInfo1.TabIndex = 7
        Me.LabelExtraInfo1.Text = "LabelExtraInfo1"
        '
        'LabelExtraInfo1Display
        '
        Me.LabelExtraInfo1Display.AutoSize = True
        Me.LabelExtraInfo1Display.Location = New System.Drawing.Point(3, 0)
        Me.LabelExtraInfo1Display.Name = "LabelExtraInfo1Display"
        Me.LabelExtraInfo1Display.Size = New System.Drawing.Size(67, 13)
        Me.LabelExtraInfo1Display.TabIndex = 8
        Me.LabelExtraInfo1Display.Text = "LabelDisplay"
        '
        'Panel1
        '
        Me.Panel1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel1.AutoSize = True
        Me.Panel1.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        Me.Panel1.Controls.Add(Me.ButtonSelect)
        Me.Panel1.Controls.Add(Me.ButtonCancel)
        Me.Panel1.Location = New System.Drawing.Point(6, 428)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(296, 32)
        Me.Panel1.Style.Border = DevComponents.DotNetBar.eBorderType.SingleLine
        Me.Panel1.Style.BorderColor.Color = System.Drawing.Color.Gray
        Me.Panel1.Style.BorderSide = DevComponents.DotNetBar.eBorderSide.Top
        Me.Panel1.TabIndex = 6
        '
        'CollectionSelectionDialog
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.ClientSize = New System.Drawing.Size(309, 461)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.TableLayoutPanelSelectedInformation)
        Me.Controls.Add(Me.SelectableItemsListBox)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.MinimumSize = New System.Drawing.Size(235, 400)
        Me.Name = "CollectionSelectionDialog"
        Me.ShowIcon = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "CollectionSelection"
        Me.TableLayoutPanelSelectedInformation.ResumeLayout(False)
        Me.TableLayoutPanelSelectedInformation.PerformLayout()
        Me.TableLayoutPanelExtraInfo2.ResumeLayout(False)
        Me.TableLayoutPanelExtraInfo2.PerformLayout()
        Me.TableLayoutPanelExtraInfo1.ResumeLayout(False)
        Me.TableLayoutPanelExtraInfo1.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents SelectableItemsListBox As System.Windows.Forms.ListBox
    Friend WithEvents ButtonSelect As System.Windows.Forms.Button
    Friend WithEvents ButtonCancel As System.Windows.Forms.Button
    Friend WithEvents LabelDescription As System.Windows.Forms.Label
    Friend WithEvents LabelTitle As System.Windows.Forms.Label
    Friend WithEvents TableLayoutPanelSelectedInformation As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents LabelExtraInfo2 As System.Windows.Forms.Label
    Friend WithEvents LabelExtraInfo1 As System.Windows.Forms.Label
    Friend WithEvents TableLayoutPanelExtraInfo2 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents LabelExtraInfo2Display As System.Windows.Forms.Label
    Friend WithEvents TableLayoutPanelExtraInfo1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents LabelExtraInfo1Display As System.Windows.Forms.Label
    Friend WithEvents Panel1 As DevComponents.DotNetBar.PanelEx
End Class
