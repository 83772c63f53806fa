<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class SupplyReturnPipingPreferencesControl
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
        Me.IncludeStraightLengthsCheckBoxX = New DevComponents.DotNetBar.Controls.CheckBoxX()
        Me.ResetSRLinkLabel = New System.Windows.Forms.LinkLabel()
        Me.LabelX2 = New DevComponents.DotNetBar.LabelX()
        Me.LabelX1 = New DevComponents.DotNetBar.LabelX()
        Me.SRTableLayoutPanel = New System.Windows.Forms.TableLayoutPanel()
        Me.TubeFamilyComboBoxEx = New DevComponents.DotNetBar.Controls.ComboBoxEx()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'IncludeStraightLengthsCheckBoxX
        '
        '
        '
        '
        Me.IncludeStraightLengthsCheckBoxX.BackgroundStyle.Class = ""
        Me.IncludeStraightLengthsCheckBoxX.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.IncludeStraightLengthsCheckBoxX.Location = New System.Drawing.Point(248, 29)
        Me.IncludeStraightLengthsCheckBoxX.Name = "IncludeStraightLengthsCheckBoxX"
        Me.IncludeStraightLengthsCheckBoxX.Size = New System.Drawing.Size(378, 23)
        Me.IncludeStraightLengthsCheckBoxX.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.IncludeStraightLengthsCheckBoxX.TabIndex = 2
        Me.IncludeStraightLengthsCheckBoxX.Text = "Include straight length piping in materials calculations, where available"
        '
        'ResetSRLinkLabel
        '
        Me.ResetSRLinkLabel.AutoSize = True
        Me.ResetSRLinkLabel.Location = New System.Drawing.Point(270, 9)
        Me.ResetSRLinkLabel.Name = "ResetSRLinkLabel"
        Me.ResetSRLinkLabel.Size = New System.Drawing.Size(69, 13)
        Me.ResetSRLinkLabel.TabIndex = 0
        Me.ResetSRLinkLabel.TabStop = True
        Me.ResetSRLinkLabel.Text = "(Apply To All)"
        '
        'LabelX2
        '
        Me.LabelX2.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.LabelX2.AutoSize = True
        '
        '
        '
        Me.LabelX2.BackgroundStyle.Class = ""
        Me.LabelX2.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX2.Location = New System.Drawing.Point(148, 5)
        Me.LabelX2.Name = "LabelX2"
        Me.LabelX2.PaddingLeft = 20
        Me.LabelX2.Size = New System.Drawing.Size(94, 15)
        Me.LabelX2.TabIndex = 91
        Me.LabelX2.Text = "Default Piping:"
        '
        'LabelX1
        '
        Me.LabelX1.AutoSize = True
        '
        '
        '
        Me.LabelX1.BackgroundStyle.Class = ""
        Me.LabelX1.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX1.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelX1.Location = New System.Drawing.Point(3, 3)
        Me.LabelX1.Name = "LabelX1"
        Me.LabelX1.Size = New System.Drawing.Size(253, 21)
        Me.LabelX1.TabIndex = 90
        Me.LabelX1.Text = "Supply/Return Piping Preferences"
        '
        'SRTableLayoutPanel
        '
        Me.SRTableLayoutPanel.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.SRTableLayoutPanel.AutoSize = True
        Me.SRTableLayoutPanel.ColumnCount = 2
        Me.SRTableLayoutPanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 245.0!))
        Me.SRTableLayoutPanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.SRTableLayoutPanel.Location = New System.Drawing.Point(3, 97)
        Me.SRTableLayoutPanel.Name = "SRTableLayoutPanel"
        Me.SRTableLayoutPanel.RowCount = 1
        Me.SRTableLayoutPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 39.0!))
        Me.SRTableLayoutPanel.Size = New System.Drawing.Size(769, 39)
        Me.SRTableLayoutPanel.TabIndex = 1
        '
        'TubeFamilyComboBoxEx
        '
        Me.TubeFamilyComboBoxEx.DisplayMember = "Text"
        Me.TubeFamilyComboBoxEx.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.TubeFamilyComboBoxEx.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.TubeFamilyComboBoxEx.FormattingEnabled = True
        Me.TubeFamilyComboBoxEx.ItemHeight = 14
        Me.TubeFamilyComboBoxEx.Location = New System.Drawing.Point(248, 3)
        Me.TubeFamilyComboBoxEx.Name = "TubeFamilyComboBoxEx"
        Me.TubeFamilyComboBoxEx.Size = New System.Drawing.Size(358, 20)
        Me.TubeFamilyComboBoxEx.TabIndex = 1
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TableLayoutPanel1.AutoSize = True
        Me.TableLayoutPanel1.ColumnCount = 2
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 245.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.LabelX2, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.IncludeStraightLengthsCheckBoxX, 1, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.TubeFamilyComboBoxEx, 1, 0)
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(3, 40)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 2
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(769, 58)
        Me.TableLayoutPanel1.TabIndex = 0
        '
        'SupplyReturnPipingPreferencesControl
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoSize = True
        Me.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.Controls.Add(Me.ResetSRLinkLabel)
        Me.Controls.Add(Me.LabelX1)
        Me.Controls.Add(Me.SRTableLayoutPanel)
        Me.Name = "SupplyReturnPipingPreferencesControl"
        Me.Size = New System.Drawing.Size(775, 139)
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents IncludeStraightLengthsCheckBoxX As DevComponents.DotNetBar.Controls.CheckBoxX
    Friend WithEvents ResetSRLinkLabel As System.Windows.Forms.LinkLabel
    Friend WithEvents LabelX2 As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX1 As DevComponents.DotNetBar.LabelX
    Friend WithEvents SRTableLayoutPanel As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents TubeFamilyComboBoxEx As DevComponents.DotNetBar.Controls.ComboBoxEx
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel

End Class
