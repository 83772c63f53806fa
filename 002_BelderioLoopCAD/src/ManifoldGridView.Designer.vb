<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ManifoldGridView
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
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.PropertiesLabel = New DevComponents.DotNetBar.LabelX()
        Me.RoomPropertiesButton = New DevComponents.DotNetBar.ButtonItem()
        Me.Grid = New DevComponents.DotNetBar.Controls.DataGridViewX()
        Me.FooterLabel = New DevComponents.DotNetBar.LabelX()
        CType(Me.Grid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'PropertiesLabel
        '
        Me.PropertiesLabel.AutoSize = True
        '
        '
        '
        Me.PropertiesLabel.BackgroundStyle.Class = ""
        Me.PropertiesLabel.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.PropertiesLabel.Location = New System.Drawing.Point(4, 7)
        Me.PropertiesLabel.Name = "PropertiesLabel"
        Me.PropertiesLabel.Size = New System.Drawing.Size(51, 15)
        Me.PropertiesLabel.TabIndex = 9
        Me.PropertiesLabel.Text = "<a>Properties</a>"
        '
        'RoomPropertiesButton
        '
        Me.RoomPropertiesButton.Name = "RoomPropertiesButton"
        Me.RoomPropertiesButton.Text = "Properties..."
        '
        'Grid
        '
        Me.Grid.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Grid.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.Grid.DefaultCellStyle = DataGridViewCellStyle1
        Me.Grid.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnEnter
        Me.Grid.GridColor = System.Drawing.Color.FromArgb(CType(CType(208, Byte), Integer), CType(CType(215, Byte), Integer), CType(CType(229, Byte), Integer))
        Me.Grid.Location = New System.Drawing.Point(3, 29)
        Me.Grid.Name = "Grid"
        Me.Grid.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.Grid.Size = New System.Drawing.Size(838, 342)
        Me.Grid.TabIndex = 6
        '
        'FooterLabel
        '
        Me.FooterLabel.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        '
        '
        '
        Me.FooterLabel.BackgroundStyle.Class = ""
        Me.FooterLabel.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.FooterLabel.Location = New System.Drawing.Point(3, 377)
        Me.FooterLabel.Name = "FooterLabel"
        Me.FooterLabel.Size = New System.Drawing.Size(837, 39)
        Me.FooterLabel.TabIndex = 7
        Me.FooterLabel.Text = "LabelX1"
        Me.FooterLabel.WordWrap = True
        '
        'ManifoldGridView
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.PropertiesLabel)
        Me.Controls.Add(Me.FooterLabel)
        Me.Controls.Add(Me.Grid)
        Me.Name = "ManifoldGridView"
        Me.Size = New System.Drawing.Size(844, 419)
        CType(Me.Grid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents PropertiesLabel As DevComponents.DotNetBar.LabelX
    Friend WithEvents RoomPropertiesButton As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents Grid As DevComponents.DotNetBar.Controls.DataGridViewX
    Friend WithEvents FooterLabel As DevComponents.DotNetBar.LabelX
End Class
