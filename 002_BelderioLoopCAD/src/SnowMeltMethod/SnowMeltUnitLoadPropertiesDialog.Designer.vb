Namespace SnowMeltMethod
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class SnowMeltUnitLoadPropertiesDialog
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
        Me.LabelAvWaterTemp = New DevComponents.DotNetBar.LabelX()
        Me.MeasureLabelAvWaterTemp = New Belderio.UI.MeasureLabel()
        Me.LabelSnowMeltingLoad = New DevComponents.DotNetBar.LabelX()
        Me.MeasureLabelSnowMeltingLoad = New Belderio.UI.MeasureLabel()
        Me.ButtonOK = New System.Windows.Forms.Button()
        Me.ButtonCancel = New System.Windows.Forms.Button()
        Me.PanelStaticFields = New System.Windows.Forms.Panel()
        Me.PanelDialogCommands = New System.Windows.Forms.Panel()
        Me.PanelStaticFields.SuspendLayout()
        Me.PanelDialogCommands.SuspendLayout()
        Me.SuspendLayout()
        '
        'LabelAvWaterTemp
        '
        Me.LabelAvWaterTemp.BackgroundStyle.Class = ""
        Me.LabelAvWaterTemp.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelAvWaterTemp.Location = New System.Drawing.Point(8, 27)
        Me.LabelAvWaterTemp.Name = "LabelAvWaterTemp"
        Me.LabelAvWaterTemp.Size = New System.Drawing.Size(145, 15)
        Me.LabelAvWaterTemp.TabIndex = 63
        Me.LabelAvWaterTemp.Text = "Average Water Temperature:"
        Me.LabelAvWaterTemp.TextAlignment = System.Drawing.StringAlignment.Far
        '
        'MeasureLabelAvWaterTemp
        '
        Me.MeasureLabelAvWaterTemp.AutoSize = True
        Me.MeasureLabelAvWaterTemp.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.MeasureLabelAvWaterTemp.Location = New System.Drawing.Point(161, 23)
        Me.MeasureLabelAvWaterTemp.Margin = New System.Windows.Forms.Padding(5, 3, 3, 3)
        Me.MeasureLabelAvWaterTemp.Name = "MeasureLabelAvWaterTemp"
        Me.MeasureLabelAvWaterTemp.Size = New System.Drawing.Size(165, 20)
        Me.MeasureLabelAvWaterTemp.TabIndex = 64
        '
        'LabelSnowMeltingLoad
        '
        Me.LabelSnowMeltingLoad.BackgroundStyle.Class = ""
        Me.LabelSnowMeltingLoad.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelSnowMeltingLoad.Location = New System.Drawing.Point(8, 3)
        Me.LabelSnowMeltingLoad.Name = "LabelSnowMeltingLoad"
        Me.LabelSnowMeltingLoad.Size = New System.Drawing.Size(99, 15)
        Me.LabelSnowMeltingLoad.TabIndex = 61
        Me.LabelSnowMeltingLoad.Text = "Snow Melting Load:"
        Me.LabelSnowMeltingLoad.TextAlignment = System.Drawing.StringAlignment.Far
        '
        'MeasureLabelSnowMeltingLoad
        '
        Me.MeasureLabelSnowMeltingLoad.AutoSize = True
        Me.MeasureLabelSnowMeltingLoad.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.MeasureLabelSnowMeltingLoad.Location = New System.Drawing.Point(115, 1)
        Me.MeasureLabelSnowMeltingLoad.Margin = New System.Windows.Forms.Padding(5, 3, 3, 3)
        Me.MeasureLabelSnowMeltingLoad.Name = "MeasureLabelSnowMeltingLoad"
        Me.MeasureLabelSnowMeltingLoad.Size = New System.Drawing.Size(165, 20)
        Me.MeasureLabelSnowMeltingLoad.TabIndex = 62
        '
        'ButtonOK
        '
        Me.ButtonOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ButtonOK.Location = New System.Drawing.Point(248, 3)
        Me.ButtonOK.Name = "ButtonOK"
        Me.ButtonOK.Size = New System.Drawing.Size(75, 23)
        Me.ButtonOK.TabIndex = 65
        Me.ButtonOK.Text = "OK"
        Me.ButtonOK.UseVisualStyleBackColor = True
        '
        'ButtonCancel
        '
        Me.ButtonCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ButtonCancel.CausesValidation = False
        Me.ButtonCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.ButtonCancel.Location = New System.Drawing.Point(329, 3)
        Me.ButtonCancel.Name = "ButtonCancel"
        Me.ButtonCancel.Size = New System.Drawing.Size(75, 23)
        Me.ButtonCancel.TabIndex = 66
        Me.ButtonCancel.Text = "Cancel"
        Me.ButtonCancel.UseVisualStyleBackColor = True
        '
        'PanelStaticFields
        '
        Me.PanelStaticFields.AutoSize = True
        Me.PanelStaticFields.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.PanelStaticFields.Controls.Add(Me.LabelSnowMeltingLoad)
        Me.PanelStaticFields.Controls.Add(Me.MeasureLabelSnowMeltingLoad)
        Me.PanelStaticFields.Controls.Add(Me.MeasureLabelAvWaterTemp)
        Me.PanelStaticFields.Controls.Add(Me.LabelAvWaterTemp)
        Me.PanelStaticFields.Location = New System.Drawing.Point(12, 12)
        Me.PanelStaticFields.Name = "PanelStaticFields"
        Me.PanelStaticFields.Padding = New System.Windows.Forms.Padding(0, 0, 0, 50)
        Me.PanelStaticFields.Size = New System.Drawing.Size(329, 96)
        Me.PanelStaticFields.TabIndex = 67
        '
        'PanelDialogCommands
        '
        Me.PanelDialogCommands.AutoSize = True
        Me.PanelDialogCommands.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.PanelDialogCommands.CausesValidation = False
        Me.PanelDialogCommands.Controls.Add(Me.ButtonOK)
        Me.PanelDialogCommands.Controls.Add(Me.ButtonCancel)
        Me.PanelDialogCommands.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.PanelDialogCommands.Location = New System.Drawing.Point(0, 86)
        Me.PanelDialogCommands.Name = "PanelDialogCommands"
        Me.PanelDialogCommands.Padding = New System.Windows.Forms.Padding(0, 0, 8, 8)
        Me.PanelDialogCommands.Size = New System.Drawing.Size(415, 37)
        Me.PanelDialogCommands.TabIndex = 68
        '
        'SnowMeltUnitLoadPropertiesDialog
        '
        Me.AcceptButton = Me.ButtonOK
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoSize = True
        Me.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.CancelButton = Me.ButtonCancel
        Me.ClientSize = New System.Drawing.Size(415, 123)
        Me.Controls.Add(Me.PanelDialogCommands)
        Me.Controls.Add(Me.PanelStaticFields)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "SnowMeltUnitLoadPropertiesDialog"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Snow Melt Unit Load Properties"
        Me.PanelStaticFields.ResumeLayout(False)
        Me.PanelStaticFields.PerformLayout()
        Me.PanelDialogCommands.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents LabelAvWaterTemp As DevComponents.DotNetBar.LabelX
    Friend WithEvents MeasureLabelAvWaterTemp As Belderio.UI.MeasureLabel
    Friend WithEvents LabelSnowMeltingLoad As DevComponents.DotNetBar.LabelX
    Friend WithEvents MeasureLabelSnowMeltingLoad As Belderio.UI.MeasureLabel
    Friend WithEvents ButtonOK As Button
    Friend WithEvents ButtonCancel As Button
    Friend WithEvents PanelStaticFields As Panel
    Friend WithEvents PanelDialogCommands As Panel
End Class
End Namespace
