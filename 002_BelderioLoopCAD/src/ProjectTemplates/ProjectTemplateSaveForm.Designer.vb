Namespace ProjectTemplates
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ProjectTemplateSaveForm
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
        Me.components = New System.ComponentModel.Container()
        Me.TableLayoutPanelProjectTemplateFields = New System.Windows.Forms.TableLayoutPanel()
        Me.TextBoxDescription = New DevComponents.DotNetBar.Controls.TextBoxX()
        Me.TextBoxName = New DevComponents.DotNetBar.Controls.TextBoxX()
        Me.LabelX2 = New DevComponents.DotNetBar.LabelX()
        Me.LabelX1 = New DevComponents.DotNetBar.LabelX()
        Me.LabelLine = New System.Windows.Forms.Label()
        Me.ButtonSave = New System.Windows.Forms.Button()
        Me.ButtonCancel = New System.Windows.Forms.Button()
        Me.TableLayoutPanelProjectSummary = New System.Windows.Forms.TableLayoutPanel()
        Me.LabelX3 = New DevComponents.DotNetBar.LabelX()
        Me.LabelHeatLossMethod = New DevComponents.DotNetBar.LabelX()
        Me.LabelFloorplans = New DevComponents.DotNetBar.LabelX()
        Me.LabelDesignLocation = New DevComponents.DotNetBar.LabelX()
        Me.LabelProjectType = New DevComponents.DotNetBar.LabelX()
        Me.LabelX4 = New DevComponents.DotNetBar.LabelX()
        Me.LabelDesignLocationField = New DevComponents.DotNetBar.LabelX()
        Me.LabelFloorplansField = New DevComponents.DotNetBar.LabelX()
        Me.LabelX7 = New DevComponents.DotNetBar.LabelX()
        Me.ErrorProviderSaveTemplateForm = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.TableLayoutPanelProjectTemplateFields.SuspendLayout()
        Me.TableLayoutPanelProjectSummary.SuspendLayout()
        CType(Me.ErrorProviderSaveTemplateForm, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        'TableLayoutPanelProjectTemplateFields
        Me.TableLayoutPanelProjectTemplateFields.AutoSize = True
        Me.TableLayoutPanelProjectTemplateFields.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.TableLayoutPanelProjectTemplateFields.ColumnCount = 2
        Me.TableLayoutPanelProjectTemplateFields.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanelProjectTemplateFields.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanelProjectTemplateFields.Controls.Add(Me.TextBoxDescription, 1, 1)
        Me.TableLayoutPanelProjectTemplateFields.Controls.Add(Me.TextBoxName, 1, 0)
        Me.TableLayoutPanelProjectTemplateFields.Controls.Add(Me.LabelX2, 0, 1)
        Me.TableLayoutPanelProjectTemplateFields.Controls.Add(Me.LabelX1, 0, 0)
        Me.TableLayoutPanelProjectTemplateFields.Location = New System.Drawing.Point(12, 12)
        Me.TableLayoutPanelProjectTemplateFields.Name = "TableLayoutPanelProjectTemplateFields"
        Me.TableLayoutPanelProjectTemplateFields.RowCount = 2
        Me.TableLayoutPanelProjectTemplateFields.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanelProjectTemplateFields.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanelProjectTemplateFields.Size = New System.Drawing.Size(522, 93)
        Me.TableLayoutPanelProjectTemplateFields.TabIndex = 0
        'TextBoxDescription
        Me.TextBoxDescription.Border.Class = "TextBoxBorder"
        Me.TextBoxDescription.Border.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.TextBoxDescription.Location = New System.Drawing.Point(67, 29)
        Me.TextBoxDescription.Multiline = True
        Me.TextBoxDescription.Name = "TextBoxDescription"
        Me.TextBoxDescription.Size = New System.Drawing.Size(452, 61)
        Me.TextBoxDescription.TabIndex = 2
        Me.TextBoxDescription.WatermarkText = "Enter description or purpose of template"
        'TextBoxName
        Me.TextBoxName.Border.Class = "TextBoxBorder"
        Me.TextBoxName.Border.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.TextBoxName.Location = New System.Drawing.Point(67, 3)
        Me.TextBoxName.Name = "TextBoxName"
        Me.TextBoxName.Size = New System.Drawing.Size(226, 20)
        Me.TextBoxName.TabIndex = 1
        Me.TextBoxName.WatermarkText = "Enter name of template"
        'LabelX2
        Me.LabelX2.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LabelX2.AutoSize = True
        Me.LabelX2.BackgroundStyle.Class = ""
        Me.LabelX2.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX2.Location = New System.Drawing.Point(3, 29)
        Me.LabelX2.Name = "LabelX2"
        Me.LabelX2.Size = New System.Drawing.Size(58, 15)
        Me.LabelX2.TabIndex = 1
        Me.LabelX2.Text = "Description"
        'LabelX1
        Me.LabelX1.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.LabelX1.AutoSize = True
        Me.LabelX1.BackgroundStyle.Class = ""
        Me.LabelX1.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX1.Location = New System.Drawing.Point(29, 5)
        Me.LabelX1.Name = "LabelX1"
        Me.LabelX1.Size = New System.Drawing.Size(32, 15)
        Me.LabelX1.TabIndex = 1
        Me.LabelX1.Text = "Name"
        'LabelLine
        Me.LabelLine.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.LabelLine.Location = New System.Drawing.Point(12, 243)
        Me.LabelLine.Name = "LabelLine"
        Me.LabelLine.Size = New System.Drawing.Size(519, 2)
        Me.LabelLine.TabIndex = 1
        'ButtonSave
        Me.ButtonSave.Location = New System.Drawing.Point(375, 248)
        Me.ButtonSave.Name = "ButtonSave"
        Me.ButtonSave.Size = New System.Drawing.Size(75, 23)
        Me.ButtonSave.TabIndex = 2
        Me.ButtonSave.Text = "Save"
        Me.ButtonSave.UseVisualStyleBackColor = True
        'ButtonCancel
        Me.ButtonCancel.CausesValidation = False
        Me.ButtonCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.ButtonCancel.Location = New System.Drawing.Point(456, 248)
        Me.ButtonCancel.Name = "ButtonCancel"
        Me.ButtonCancel.Size = New System.Drawing.Size(75, 23)
        Me.ButtonCancel.TabIndex = 3
        Me.ButtonCancel.Text = "Cancel"
        Me.ButtonCancel.UseVisualStyleBackColor = True
        'TableLayoutPanelProjectSummary
        Me.TableLayoutPanelProjectSummary.ColumnCount = 2
        Me.TableLayoutPanelProjectSummary.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanelProjectSummary.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanelProjectSummary.Controls.Add(Me.LabelX3, 0, 4)
        Me.TableLayoutPanelProjectSummary.Controls.Add(Me.LabelHeatLossMethod, 1, 3)
        Me.TableLayoutPanelProjectSummary.Controls.Add(Me.LabelFloorplans, 1, 2)
        Me.TableLayoutPanelProjectSummary.Controls.Add(Me.LabelDesignLocation, 1, 1)
        Me.TableLayoutPanelProjectSummary.Controls.Add(Me.LabelProjectType, 1, 0)
        Me.TableLayoutPanelProjectSummary.Controls.Add(Me.LabelX4, 0, 0)
        Me.TableLayoutPanelProjectSummary.Controls.Add(Me.LabelDesignLocationField, 0, 1)
        Me.TableLayoutPanelProjectSummary.Controls.Add(Me.LabelFloorplansField, 0, 2)
        Me.TableLayoutPanelProjectSummary.Controls.Add(Me.LabelX7, 0, 3)
        Me.TableLayoutPanelProjectSummary.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TableLayoutPanelProjectSummary.Location = New System.Drawing.Point(12, 111)
        Me.TableLayoutPanelProjectSummary.Name = "TableLayoutPanelProjectSummary"
        Me.TableLayoutPanelProjectSummary.RowCount = 5
        Me.TableLayoutPanelProjectSummary.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableLayoutPanelProjectSummary.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanelProjectSummary.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanelProjectSummary.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableLayoutPanelProjectSummary.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanelProjectSummary.Size = New System.Drawing.Size(522, 105)
        Me.TableLayoutPanelProjectSummary.TabIndex = 4
        'LabelX3
        Me.LabelX3.BackgroundStyle.Class = ""
        Me.LabelX3.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.TableLayoutPanelProjectSummary.SetColumnSpan(Me.LabelX3, 2)
        Me.LabelX3.Location = New System.Drawing.Point(3, 87)
        Me.LabelX3.Margin = New System.Windows.Forms.Padding(3, 5, 3, 3)
        Me.LabelX3.Name = "LabelX3"
        Me.LabelX3.Size = New System.Drawing.Size(516, 14)
        Me.LabelX3.TabIndex = 0
        Me.LabelX3.Text = "*Only the project setup data will be saved in the template. Any existing rooms or " &
    "snow melt areas will not be included."
        Me.LabelX3.TextLineAlignment = System.Drawing.StringAlignment.Near
        Me.LabelX3.WordWrap = True
        'LabelHeatLossMethod
        Me.LabelHeatLossMethod.AutoSize = True
        Me.LabelHeatLossMethod.BackgroundStyle.Class = ""
        Me.LabelHeatLossMethod.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelHeatLossMethod.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelHeatLossMethod.Location = New System.Drawing.Point(104, 65)
        Me.LabelHeatLossMethod.Name = "LabelHeatLossMethod"
        Me.LabelHeatLossMethod.Size = New System.Drawing.Size(113, 15)
        Me.LabelHeatLossMethod.TabIndex = 7
        Me.LabelHeatLossMethod.Text = "LabelHeatLossMethod"
        'LabelFloorplans
        Me.LabelFloorplans.AutoSize = True
        Me.LabelFloorplans.BackgroundStyle.Class = ""
        Me.LabelFloorplans.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelFloorplans.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelFloorplans.Location = New System.Drawing.Point(104, 44)
        Me.LabelFloorplans.Name = "LabelFloorplans"
        Me.LabelFloorplans.Size = New System.Drawing.Size(81, 15)
        Me.LabelFloorplans.TabIndex = 6
        Me.LabelFloorplans.Text = "LabelFloorplans"
        'LabelDesignLocation
        Me.LabelDesignLocation.AutoSize = True
        Me.LabelDesignLocation.BackgroundStyle.Class = ""
        Me.LabelDesignLocation.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelDesignLocation.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelDesignLocation.Location = New System.Drawing.Point(104, 23)
        Me.LabelDesignLocation.Name = "LabelDesignLocation"
        Me.LabelDesignLocation.Size = New System.Drawing.Size(105, 15)
        Me.LabelDesignLocation.TabIndex = 5
        Me.LabelDesignLocation.Text = "LabelDesignLocation"
        'LabelProjectType
        Me.LabelProjectType.AutoSize = True
        Me.LabelProjectType.BackgroundStyle.Class = ""
        Me.LabelProjectType.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelProjectType.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelProjectType.Location = New System.Drawing.Point(104, 3)
        Me.LabelProjectType.Name = "LabelProjectType"
        Me.LabelProjectType.Size = New System.Drawing.Size(88, 15)
        Me.LabelProjectType.TabIndex = 4
        Me.LabelProjectType.Text = "LabelProjectType"
        'LabelX4
        Me.LabelX4.AutoSize = True
        Me.LabelX4.BackgroundStyle.Class = ""
        Me.LabelX4.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelX4.Location = New System.Drawing.Point(3, 3)
        Me.LabelX4.Name = "LabelX4"
        Me.LabelX4.Size = New System.Drawing.Size(67, 15)
        Me.LabelX4.TabIndex = 0
        Me.LabelX4.Text = "Project Type:"
        'LabelDesignLocationField
        Me.LabelDesignLocationField.AutoSize = True
        Me.LabelDesignLocationField.BackgroundStyle.Class = ""
        Me.LabelDesignLocationField.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelDesignLocationField.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelDesignLocationField.Location = New System.Drawing.Point(3, 23)
        Me.LabelDesignLocationField.Name = "LabelDesignLocationField"
        Me.LabelDesignLocationField.Size = New System.Drawing.Size(84, 15)
        Me.LabelDesignLocationField.TabIndex = 1
        Me.LabelDesignLocationField.Text = "Design Location:"
        'LabelFloorplansField
        Me.LabelFloorplansField.AutoSize = True
        Me.LabelFloorplansField.BackgroundStyle.Class = ""
        Me.LabelFloorplansField.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelFloorplansField.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelFloorplansField.Location = New System.Drawing.Point(3, 44)
        Me.LabelFloorplansField.Name = "LabelFloorplansField"
        Me.LabelFloorplansField.Size = New System.Drawing.Size(57, 15)
        Me.LabelFloorplansField.TabIndex = 2
        Me.LabelFloorplansField.Text = "Floorplans:"
        'LabelX7
        Me.LabelX7.AutoSize = True
        Me.LabelX7.BackgroundStyle.Class = ""
        Me.LabelX7.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX7.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelX7.Location = New System.Drawing.Point(3, 65)
        Me.LabelX7.Name = "LabelX7"
        Me.LabelX7.Size = New System.Drawing.Size(95, 15)
        Me.LabelX7.TabIndex = 3
        Me.LabelX7.Text = "Heat Loss Method:"
        'ErrorProviderSaveTemplateForm
        Me.ErrorProviderSaveTemplateForm.ContainerControl = Me
        'ProjectTemplateSaveForm
        Me.AcceptButton = Me.ButtonSave
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.ButtonCancel
        Me.ClientSize = New System.Drawing.Size(547, 274)
        Me.Controls.Add(Me.TableLayoutPanelProjectSummary)
        Me.Controls.Add(Me.ButtonCancel)
        Me.Controls.Add(Me.ButtonSave)
        Me.Controls.Add(Me.LabelLine)
        Me.Controls.Add(Me.TableLayoutPanelProjectTemplateFields)
        Me.MaximizeBox = False
        Me.MaximumSize = New System.Drawing.Size(563, 313)
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(563, 313)
        Me.Name = "ProjectTemplateSaveForm"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Save as New Project Template"
        Me.TableLayoutPanelProjectTemplateFields.ResumeLayout(False)
        Me.TableLayoutPanelProjectTemplateFields.PerformLayout()
        Me.TableLayoutPanelProjectSummary.ResumeLayout(False)
        Me.TableLayoutPanelProjectSummary.PerformLayout()
        CType(Me.ErrorProviderSaveTemplateForm, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents TableLayoutPanelProjectTemplateFields As TableLayoutPanel
    Friend WithEvents LabelX1 As DevComponents.DotNetBar.LabelX
    Friend WithEvents TextBoxDescription As DevComponents.DotNetBar.Controls.TextBoxX
    Friend WithEvents TextBoxName As DevComponents.DotNetBar.Controls.TextBoxX
    Friend WithEvents LabelX2 As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelLine As Label
    Friend WithEvents ButtonSave As Button
    Friend WithEvents ButtonCancel As Button
    Friend WithEvents TableLayoutPanelProjectSummary As TableLayoutPanel
    Friend WithEvents LabelHeatLossMethod As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelFloorplans As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelDesignLocation As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelProjectType As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX4 As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelDesignLocationField As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelFloorplansField As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX7 As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX3 As DevComponents.DotNetBar.LabelX
    Friend WithEvents ErrorProviderSaveTemplateForm As System.Windows.Forms.ErrorProvider
End Class
End Namespace
