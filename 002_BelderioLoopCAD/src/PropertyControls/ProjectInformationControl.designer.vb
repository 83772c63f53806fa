Namespace PropertyControls
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ProjectInformationControl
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
        Me.ProjectInformationPage = New DevComponents.DotNetBar.WizardPage()
        Me.TableLayoutPanelProjectInformationStep = New Belderio.LoopCAD.CustomControls.DoubleBufferedTableLayoutPanel()
        Me.lblProjectNum = New DevComponents.DotNetBar.LabelX()
        Me.NotesTextBox = New DevComponents.DotNetBar.Controls.TextBoxX()
        Me.lblNotes = New DevComponents.DotNetBar.LabelX()
        Me.ProjectLocationTextbox = New DevComponents.DotNetBar.Controls.TextBoxX()
        Me.ProjectNumberTextBox = New DevComponents.DotNetBar.Controls.TextBoxX()
        Me.LabelX12 = New DevComponents.DotNetBar.LabelX()
        Me.lblProjectName = New DevComponents.DotNetBar.LabelX()
        Me.ProjectNameTextBox = New DevComponents.DotNetBar.Controls.TextBoxX()
        Me.lblProjectDate = New DevComponents.DotNetBar.LabelX()
        Me.ProjectDataPicker = New System.Windows.Forms.DateTimePicker()
        Me.LabelProjectType = New DevComponents.DotNetBar.LabelX()
        Me.LabelValueProjectType = New DevComponents.DotNetBar.LabelX()
        Me.ProjectInformationPage.SuspendLayout()
        Me.TableLayoutPanelProjectInformationStep.SuspendLayout()
        Me.SuspendLayout()
        '
        'ProjectInformationPage
        '
        Me.ProjectInformationPage.AntiAlias = False
        Me.ProjectInformationPage.AutoSize = True
        Me.ProjectInformationPage.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.ProjectInformationPage.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.Office2000
        Me.ProjectInformationPage.Controls.Add(Me.TableLayoutPanelProjectInformationStep)
        Me.ProjectInformationPage.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.ProjectInformationPage.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ProjectInformationPage.Location = New System.Drawing.Point(0, 0)
        Me.ProjectInformationPage.Name = "ProjectInformationPage"
        Me.ProjectInformationPage.PageDescription = "Welcome to the Project Wizard, which will assist in the quick setup of your new p" &
    "roject. Enter the desired information, then click 'Next' to continue."
        Me.ProjectInformationPage.PageTitle = "Project Information"
        Me.ProjectInformationPage.Size = New System.Drawing.Size(546, 239)
        Me.ProjectInformationPage.Style.Class = ""
        Me.ProjectInformationPage.Style.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.ProjectInformationPage.StyleMouseDown.Class = ""
        Me.ProjectInformationPage.StyleMouseDown.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.ProjectInformationPage.StyleMouseOver.Class = ""
        Me.ProjectInformationPage.StyleMouseOver.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.ProjectInformationPage.TabIndex = 0
        '
        'TableLayoutPanelProjectInformationStep
        '
        Me.TableLayoutPanelProjectInformationStep.AutoSize = True
        Me.TableLayoutPanelProjectInformationStep.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.TableLayoutPanelProjectInformationStep.ColumnCount = 2
        Me.TableLayoutPanelProjectInformationStep.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanelProjectInformationStep.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanelProjectInformationStep.Controls.Add(Me.LabelValueProjectType, 1, 0)
        Me.TableLayoutPanelProjectInformationStep.Controls.Add(Me.LabelProjectType, 0, 0)
        Me.TableLayoutPanelProjectInformationStep.Controls.Add(Me.lblProjectNum, 0, 1)
        Me.TableLayoutPanelProjectInformationStep.Controls.Add(Me.NotesTextBox, 1, 5)
        Me.TableLayoutPanelProjectInformationStep.Controls.Add(Me.lblNotes, 0, 5)
        Me.TableLayoutPanelProjectInformationStep.Controls.Add(Me.ProjectLocationTextbox, 1, 4)
        Me.TableLayoutPanelProjectInformationStep.Controls.Add(Me.ProjectNumberTextBox, 1, 1)
        Me.TableLayoutPanelProjectInformationStep.Controls.Add(Me.LabelX12, 0, 4)
        Me.TableLayoutPanelProjectInformationStep.Controls.Add(Me.lblProjectName, 0, 2)
        Me.TableLayoutPanelProjectInformationStep.Controls.Add(Me.ProjectNameTextBox, 1, 2)
        Me.TableLayoutPanelProjectInformationStep.Controls.Add(Me.lblProjectDate, 0, 3)
        Me.TableLayoutPanelProjectInformationStep.Controls.Add(Me.ProjectDataPicker, 1, 3)
        Me.TableLayoutPanelProjectInformationStep.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanelProjectInformationStep.Location = New System.Drawing.Point(0, 0)
        Me.TableLayoutPanelProjectInformationStep.Name = "TableLayoutPanelProjectInformationStep"
        Me.TableLayoutPanelProjectInformationStep.RowCount = 6
        Me.TableLayoutPanelProjectInformationStep.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableLayoutPanelProjectInformationStep.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanelProjectInformationStep.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanelProjectInformationStep.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanelProjectInformationStep.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanelProjectInformationStep.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanelProjectInformationStep.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableLayoutPanelProjectInformationStep.Size = New System.Drawing.Size(546, 239)
        Me.TableLayoutPanelProjectInformationStep.TabIndex = 41
        '
        'lblProjectNum
        '
        Me.lblProjectNum.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblProjectNum.AutoSize = True
        '
        '
        '
        Me.lblProjectNum.BackgroundStyle.Class = ""
        Me.lblProjectNum.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.lblProjectNum.Location = New System.Drawing.Point(3, 23)
        Me.lblProjectNum.Name = "lblProjectNum"
        Me.lblProjectNum.Size = New System.Drawing.Size(82, 15)
        Me.lblProjectNum.TabIndex = 34
        Me.lblProjectNum.Text = "Project Number:"
        Me.lblProjectNum.TextAlignment = System.Drawing.StringAlignment.Far
        '
        'NotesTextBox
        '
        Me.NotesTextBox.Border.Class = "TextBoxBorder"
        Me.NotesTextBox.Border.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.NotesTextBox.Location = New System.Drawing.Point(91, 127)
        Me.NotesTextBox.Multiline = True
        Me.NotesTextBox.Name = "NotesTextBox"
        Me.NotesTextBox.Size = New System.Drawing.Size(452, 109)
        Me.NotesTextBox.TabIndex = 4
        Me.NotesTextBox.WatermarkText = "Enter notes or comments here"
        '
        'lblNotes
        '
        Me.lblNotes.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblNotes.AutoSize = True
        '
        '
        '
        Me.lblNotes.BackgroundStyle.Class = ""
        Me.lblNotes.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.lblNotes.Location = New System.Drawing.Point(51, 127)
        Me.lblNotes.Name = "lblNotes"
        Me.lblNotes.Size = New System.Drawing.Size(34, 15)
        Me.lblNotes.TabIndex = 38
        Me.lblNotes.Text = "Notes:"
        Me.lblNotes.TextAlignment = System.Drawing.StringAlignment.Far
        '
        'ProjectLocationTextbox
        '
        Me.ProjectLocationTextbox.Border.Class = "TextBoxBorder"
        Me.ProjectLocationTextbox.Border.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.ProjectLocationTextbox.Location = New System.Drawing.Point(91, 101)
        Me.ProjectLocationTextbox.Name = "ProjectLocationTextbox"
        Me.ProjectLocationTextbox.Size = New System.Drawing.Size(452, 20)
        Me.ProjectLocationTextbox.TabIndex = 3
        Me.ProjectLocationTextbox.WatermarkText = "Project address or location"
        '
        'ProjectNumberTextBox
        '
        Me.ProjectNumberTextBox.Border.Class = "TextBoxBorder"
        Me.ProjectNumberTextBox.Border.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.ProjectNumberTextBox.Location = New System.Drawing.Point(91, 23)
        Me.ProjectNumberTextBox.Name = "ProjectNumberTextBox"
        Me.ProjectNumberTextBox.Size = New System.Drawing.Size(452, 20)
        Me.ProjectNumberTextBox.TabIndex = 0
        Me.ProjectNumberTextBox.WatermarkText = "Enter Project Number"
        '
        'LabelX12
        '
        Me.LabelX12.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LabelX12.AutoSize = True
        '
        '
        '
        Me.LabelX12.BackgroundStyle.Class = ""
        Me.LabelX12.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX12.Location = New System.Drawing.Point(38, 101)
        Me.LabelX12.Name = "LabelX12"
        Me.LabelX12.Size = New System.Drawing.Size(47, 15)
        Me.LabelX12.TabIndex = 40
        Me.LabelX12.Text = "Location:"
        Me.LabelX12.TextAlignment = System.Drawing.StringAlignment.Far
        '
        'lblProjectName
        '
        Me.lblProjectName.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblProjectName.AutoSize = True
        '
        '
        '
        Me.lblProjectName.BackgroundStyle.Class = ""
        Me.lblProjectName.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.lblProjectName.Location = New System.Drawing.Point(13, 49)
        Me.lblProjectName.Name = "lblProjectName"
        Me.lblProjectName.Size = New System.Drawing.Size(72, 15)
        Me.lblProjectName.TabIndex = 35
        Me.lblProjectName.Text = "Project Name:"
        Me.lblProjectName.TextAlignment = System.Drawing.StringAlignment.Far
        '
        'ProjectNameTextBox
        '
        Me.ProjectNameTextBox.Border.Class = "TextBoxBorder"
        Me.ProjectNameTextBox.Border.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.ProjectNameTextBox.Location = New System.Drawing.Point(91, 49)
        Me.ProjectNameTextBox.Name = "ProjectNameTextBox"
        Me.ProjectNameTextBox.Size = New System.Drawing.Size(452, 20)
        Me.ProjectNameTextBox.TabIndex = 1
        Me.ProjectNameTextBox.WatermarkText = "Enter Project Name"
        '
        'lblProjectDate
        '
        Me.lblProjectDate.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblProjectDate.AutoSize = True
        '
        '
        '
        Me.lblProjectDate.BackgroundStyle.Class = ""
        Me.lblProjectDate.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.lblProjectDate.Location = New System.Drawing.Point(19, 75)
        Me.lblProjectDate.Name = "lblProjectDate"
        Me.lblProjectDate.Size = New System.Drawing.Size(66, 15)
        Me.lblProjectDate.TabIndex = 36
        Me.lblProjectDate.Text = "Project Date:"
        Me.lblProjectDate.TextAlignment = System.Drawing.StringAlignment.Far
        '
        'ProjectDataPicker
        '
        Me.ProjectDataPicker.Location = New System.Drawing.Point(91, 75)
        Me.ProjectDataPicker.Name = "ProjectDataPicker"
        Me.ProjectDataPicker.Size = New System.Drawing.Size(452, 20)
        Me.ProjectDataPicker.TabIndex = 2
        '
        'LabelProjectType
        '
        Me.LabelProjectType.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LabelProjectType.AutoSize = True
        '
        '
        '
        Me.LabelProjectType.BackgroundStyle.Class = ""
        Me.LabelProjectType.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelProjectType.Location = New System.Drawing.Point(18, 3)
        Me.LabelProjectType.Name = "LabelProjectType"
        Me.LabelProjectType.Size = New System.Drawing.Size(67, 15)
        Me.LabelProjectType.TabIndex = 41
        Me.LabelProjectType.Text = "Project Type:"
        Me.LabelProjectType.TextAlignment = System.Drawing.StringAlignment.Far
        '
        'LabelValueProjectType
        '
        Me.LabelValueProjectType.AutoSize = True
        '
        '
        '
        Me.LabelValueProjectType.BackgroundStyle.Class = ""
        Me.LabelValueProjectType.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelValueProjectType.Location = New System.Drawing.Point(91, 3)
        Me.LabelValueProjectType.Name = "LabelValueProjectType"
        Me.LabelValueProjectType.Size = New System.Drawing.Size(61, 15)
        Me.LabelValueProjectType.TabIndex = 42
        Me.LabelValueProjectType.Text = "ProjectType"
        '
        'ProjectInformationControl
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoSize = True
        Me.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.Controls.Add(Me.ProjectInformationPage)
        Me.Name = "ProjectInformationControl"
        Me.Size = New System.Drawing.Size(546, 239)
        Me.ProjectInformationPage.ResumeLayout(False)
        Me.ProjectInformationPage.PerformLayout()
        Me.TableLayoutPanelProjectInformationStep.ResumeLayout(False)
        Me.TableLayoutPanelProjectInformationStep.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents ProjectInformationPage As DevComponents.DotNetBar.WizardPage
    Friend WithEvents TableLayoutPanelProjectInformationStep As CustomControls.DoubleBufferedTableLayoutPanel
    Friend WithEvents lblProjectNum As DevComponents.DotNetBar.LabelX
    Friend WithEvents NotesTextBox As DevComponents.DotNetBar.Controls.TextBoxX
    Friend WithEvents lblNotes As DevComponents.DotNetBar.LabelX
    Friend WithEvents ProjectLocationTextbox As DevComponents.DotNetBar.Controls.TextBoxX
    Friend WithEvents ProjectNumberTextBox As DevComponents.DotNetBar.Controls.TextBoxX
    Friend WithEvents LabelX12 As DevComponents.DotNetBar.LabelX
    Friend WithEvents lblProjectName As DevComponents.DotNetBar.LabelX
    Friend WithEvents ProjectNameTextBox As DevComponents.DotNetBar.Controls.TextBoxX
    Friend WithEvents lblProjectDate As DevComponents.DotNetBar.LabelX
    Friend WithEvents ProjectDataPicker As System.Windows.Forms.DateTimePicker
    Friend WithEvents LabelValueProjectType As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelProjectType As DevComponents.DotNetBar.LabelX

End Class
End Namespace
