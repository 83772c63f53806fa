<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class BuildingGridStep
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
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Me.DataGridViewX = New DevComponents.DotNetBar.Controls.DataGridViewX
        Me.SummaryLabelX = New DevComponents.DotNetBar.LabelX
        Me.UnitsLabelX = New DevComponents.DotNetBar.LabelX
        Me.BelderioHelpProvider1 = New Belderio.UI.BelderioHelpProvider
        CType(Me.DataGridViewX, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'DataGridViewX
        '
        Me.DataGridViewX.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DataGridViewX.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle3.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle3.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle3.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle3.SelectionForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle3.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DataGridViewX.DefaultCellStyle = DataGridViewCellStyle3
        Me.DataGridViewX.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnEnter
        Me.DataGridViewX.GridColor = System.Drawing.Color.FromArgb(CType(CType(208, Byte), Integer), CType(CType(215, Byte), Integer), CType(CType(229, Byte), Integer))
        Me.BelderioHelpProvider1.SetHelpKeyword(Me.DataGridViewX, Global.Belderio.CAD.Application.App.AW.RootHelpTopic & "/CAD_and_Data_Views.htm")
        Me.BelderioHelpProvider1.SetHelpNavigator(Me.DataGridViewX, System.Windows.Forms.HelpNavigator.Topic)
        Me.DataGridViewX.Location = New System.Drawing.Point(3, 29)
        Me.DataGridViewX.Name = "DataGridViewX"
        Me.BelderioHelpProvider1.SetShowHelp(Me.DataGridViewX, True)
        Me.DataGridViewX.Size = New System.Drawing.Size(421, 220)
        Me.DataGridViewX.TabIndex = 0
        '
        'SummaryLabelX
        '
        Me.SummaryLabelX.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.SummaryLabelX.Location = New System.Drawing.Point(3, 3)
        Me.SummaryLabelX.Name = "SummaryLabelX"
        Me.SummaryLabelX.Size = New System.Drawing.Size(421, 23)
        Me.SummaryLabelX.TabIndex = 1
        Me.SummaryLabelX.Text = "LabelX1"
        '
        'UnitsLabelX
        '
        Me.UnitsLabelX.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.UnitsLabelX.Location = New System.Drawing.Point(3, 255)
        Me.UnitsLabelX.Name = "UnitsLabelX"
        Me.UnitsLabelX.Size = New System.Drawing.Size(421, 23)
        Me.UnitsLabelX.TabIndex = 2
        Me.UnitsLabelX.Text = "LabelX1"
        '
        'BuildingGridStep
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.Controls.Add(Me.UnitsLabelX)
        Me.Controls.Add(Me.SummaryLabelX)
        Me.Controls.Add(Me.DataGridViewX)
        Me.Name = "BuildingGridStep"
        Me.Size = New System.Drawing.Size(427, 278)
        CType(Me.DataGridViewX, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents DataGridViewX As DevComponents.DotNetBar.Controls.DataGridViewX
    Friend WithEvents SummaryLabelX As DevComponents.DotNetBar.LabelX
    Friend WithEvents UnitsLabelX As DevComponents.DotNetBar.LabelX
    Friend WithEvents BelderioHelpProvider1 As Belderio.UI.BelderioHelpProvider

End Class
