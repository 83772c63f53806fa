Namespace ProjectTemplates
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class ProjectTemplateSaveConfirmationForm
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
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
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.ButtonNegative = New System.Windows.Forms.Button()
        Me.ButtonAffirmative = New System.Windows.Forms.Button()
        Me.LabelLine = New System.Windows.Forms.Label()
        Me.TableLayoutPanelContainer = New System.Windows.Forms.TableLayoutPanel()
        Me.TableLayoutPanelButtons = New System.Windows.Forms.TableLayoutPanel()
        Me.TableLayoutPanelNewFolder = New System.Windows.Forms.TableLayoutPanel()
        Me.CheckBoxSetNewAsDefault = New DevComponents.DotNetBar.Controls.CheckBoxX()
        Me.LabelNewFolder = New DevComponents.DotNetBar.LabelX()
        Me.LabelSaveSuccess = New DevComponents.DotNetBar.LabelX()
        Me.TableLayoutPanelContainer.SuspendLayout()
        Me.TableLayoutPanelButtons.SuspendLayout()
        Me.TableLayoutPanelNewFolder.SuspendLayout()
        Me.SuspendLayout()
        '
        'ButtonNegative
        '
        Me.ButtonNegative.CausesValidation = False
        Me.ButtonNegative.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.ButtonNegative.Location = New System.Drawing.Point(84, 3)
        Me.ButtonNegative.Name = "ButtonNegative"
        Me.ButtonNegative.Size = New System.Drawing.Size(75, 23)
        Me.ButtonNegative.TabIndex = 6
        Me.ButtonNegative.Text = "No"
        Me.ButtonNegative.UseVisualStyleBackColor = True
        '
        'ButtonAffirmative
        '
        Me.ButtonAffirmative.Location = New System.Drawing.Point(3, 3)
        Me.ButtonAffirmative.Name = "ButtonAffirmative"
        Me.ButtonAffirmative.Size = New System.Drawing.Size(75, 23)
        Me.ButtonAffirmative.TabIndex = 5
        Me.ButtonAffirmative.Text = "OK"
        Me.ButtonAffirmative.UseVisualStyleBackColor = True
        '
        'LabelLine
        '
        Me.LabelLine.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.LabelLine.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LabelLine.Location = New System.Drawing.Point(8, 118)
        Me.LabelLine.Margin = New System.Windows.Forms.Padding(3)
        Me.LabelLine.MaximumSize = New System.Drawing.Size(500, 2)
        Me.LabelLine.Name = "LabelLine"
        Me.LabelLine.Size = New System.Drawing.Size(300, 2)
        Me.LabelLine.TabIndex = 4
        '
        'TableLayoutPanelContainer
        '
        Me.TableLayoutPanelContainer.AutoSize = True
        Me.TableLayoutPanelContainer.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.TableLayoutPanelContainer.ColumnCount = 1
        Me.TableLayoutPanelContainer.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanelContainer.Controls.Add(Me.TableLayoutPanelButtons, 0, 3)
        Me.TableLayoutPanelContainer.Controls.Add(Me.TableLayoutPanelNewFolder, 0, 1)
        Me.TableLayoutPanelContainer.Controls.Add(Me.LabelSaveSuccess, 0, 0)
        Me.TableLayoutPanelContainer.Controls.Add(Me.LabelLine, 0, 2)
        Me.TableLayoutPanelContainer.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanelContainer.Location = New System.Drawing.Point(0, 0)
        Me.TableLayoutPanelContainer.Name = "TableLayoutPanelContainer"
        Me.TableLayoutPanelContainer.Padding = New System.Windows.Forms.Padding(5)
        Me.TableLayoutPanelContainer.RowCount = 4
        Me.TableLayoutPanelContainer.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanelContainer.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanelContainer.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanelContainer.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanelContainer.Size = New System.Drawing.Size(316, 151)
        Me.TableLayoutPanelContainer.TabIndex = 7
        '
        'TableLayoutPanelButtons
        '
        Me.TableLayoutPanelButtons.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.TableLayoutPanelButtons.AutoSize = True
        Me.TableLayoutPanelButtons.ColumnCount = 2
        Me.TableLayoutPanelButtons.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanelButtons.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanelButtons.Controls.Add(Me.ButtonNegative, 1, 0)
        Me.TableLayoutPanelButtons.Controls.Add(Me.ButtonAffirmative, 0, 0)
        Me.TableLayoutPanelButtons.Location = New System.Drawing.Point(77, 123)
        Me.TableLayoutPanelButtons.Margin = New System.Windows.Forms.Padding(0)
        Me.TableLayoutPanelButtons.Name = "TableLayoutPanelButtons"
        Me.TableLayoutPanelButtons.RowCount = 1
        Me.TableLayoutPanelButtons.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanelButtons.Size = New System.Drawing.Size(162, 29)
        Me.TableLayoutPanelButtons.TabIndex = 8
        '
        'TableLayoutPanelNewFolder
        '
        Me.TableLayoutPanelNewFolder.AutoSize = True
        Me.TableLayoutPanelNewFolder.ColumnCount = 1
        Me.TableLayoutPanelNewFolder.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanelNewFolder.Controls.Add(Me.CheckBoxSetNewAsDefault, 0, 1)
        Me.TableLayoutPanelNewFolder.Controls.Add(Me.LabelNewFolder, 0, 0)
        Me.TableLayoutPanelNewFolder.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanelNewFolder.Location = New System.Drawing.Point(5, 29)
        Me.TableLayoutPanelNewFolder.Margin = New System.Windows.Forms.Padding(0, 3, 0, 3)
        Me.TableLayoutPanelNewFolder.MaximumSize = New System.Drawing.Size(306, 0)
        Me.TableLayoutPanelNewFolder.Name = "TableLayoutPanelNewFolder"
        Me.TableLayoutPanelNewFolder.RowCount = 2
        Me.TableLayoutPanelNewFolder.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanelNewFolder.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanelNewFolder.Size = New System.Drawing.Size(306, 83)
        Me.TableLayoutPanelNewFolder.TabIndex = 8
        '
        'CheckBoxSetNewAsDefault
        '
        Me.CheckBoxSetNewAsDefault.AutoSize = True
        '
        '
        '
        Me.CheckBoxSetNewAsDefault.BackgroundStyle.Class = ""
        Me.CheckBoxSetNewAsDefault.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.CheckBoxSetNewAsDefault.Location = New System.Drawing.Point(10, 65)
        Me.CheckBoxSetNewAsDefault.Margin = New System.Windows.Forms.Padding(10, 5, 3, 3)
        Me.CheckBoxSetNewAsDefault.Name = "CheckBoxSetNewAsDefault"
        Me.CheckBoxSetNewAsDefault.Size = New System.Drawing.Size(282, 15)
        Me.CheckBoxSetNewAsDefault.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        Me.CheckBoxSetNewAsDefault.TabIndex = 8
        Me.CheckBoxSetNewAsDefault.Text = "Also set this new folder as my default template folder."
        '
        'LabelNewFolder
        '
        Me.LabelNewFolder.AutoSize = True
        '
        '
        '
        Me.LabelNewFolder.BackgroundStyle.Class = ""
        Me.LabelNewFolder.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelNewFolder.Location = New System.Drawing.Point(3, 3)
        Me.LabelNewFolder.MaximumSize = New System.Drawing.Size(300, 600)
        Me.LabelNewFolder.MinimumSize = New System.Drawing.Size(50, 50)
        Me.LabelNewFolder.Name = "LabelNewFolder"
        Me.LabelNewFolder.Size = New System.Drawing.Size(300, 54)
        Me.LabelNewFolder.TabIndex = 9
        Me.LabelNewFolder.Text = "The folder specified ({0}) is not in your list of template folders. Would you like" &
    " to save this folder to your template folders so that templates within it will b" &
    "e loaded into the new project wizard?"
        Me.LabelNewFolder.TextLineAlignment = System.Drawing.StringAlignment.Near
        Me.LabelNewFolder.WordWrap = True
        '
        'LabelSaveSuccess
        '
        Me.LabelSaveSuccess.AutoSize = True
        '
        '
        '
        Me.LabelSaveSuccess.BackgroundStyle.Class = ""
        Me.LabelSaveSuccess.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelSaveSuccess.Location = New System.Drawing.Point(8, 8)
        Me.LabelSaveSuccess.Name = "LabelSaveSuccess"
        Me.LabelSaveSuccess.Size = New System.Drawing.Size(217, 15)
        Me.LabelSaveSuccess.TabIndex = 8
        Me.LabelSaveSuccess.Text = "Your template has been saved successfully."
        '
        'ProjectTemplateSaveConfirmationForm
        '
        Me.AcceptButton = Me.ButtonAffirmative
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoSize = True
        Me.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.CancelButton = Me.ButtonNegative
        Me.ClientSize = New System.Drawing.Size(316, 151)
        Me.Controls.Add(Me.TableLayoutPanelContainer)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "ProjectTemplateSaveConfirmationForm"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Template Saved"
        Me.TableLayoutPanelContainer.ResumeLayout(False)
        Me.TableLayoutPanelContainer.PerformLayout()
        Me.TableLayoutPanelButtons.ResumeLayout(False)
        Me.TableLayoutPanelNewFolder.ResumeLayout(False)
        Me.TableLayoutPanelNewFolder.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents ButtonNegative As Button
    Friend WithEvents ButtonAffirmative As Button
    Friend WithEvents LabelLine As Label
    Friend WithEvents TableLayoutPanelContainer As TableLayoutPanel
    Friend WithEvents LabelSaveSuccess As DevComponents.DotNetBar.LabelX
    Friend WithEvents TableLayoutPanelNewFolder As TableLayoutPanel
    Friend WithEvents TableLayoutPanelButtons As TableLayoutPanel
    Friend WithEvents LabelNewFolder As DevComponents.DotNetBar.LabelX
    Friend WithEvents CheckBoxSetNewAsDefault As DevComponents.DotNetBar.Controls.CheckBoxX
End Class
End Namespace
