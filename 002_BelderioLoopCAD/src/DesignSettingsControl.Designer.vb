<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class DesignSettingsControl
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
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.BelderioHelpProvider1 = New Belderio.UI.BelderioHelpProvider()
        Me.TableLayoutPanel1 = New Belderio.LoopCAD.CustomControls.DoubleBufferedTableLayoutPanel()
        Me.DesignSettings = New Belderio.LoopCAD.PropertyControls.DesignSettingsControl()
        Me.HeatingSystemControl1 = New Belderio.LoopCAD.PropertyControls.HeatingSystemControl()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.AutoSize = True
        Me.TableLayoutPanel1.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.TableLayoutPanel1.ColumnCount = 1
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel1.Controls.Add(Me.DesignSettings, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.HeatingSystemControl1, 0, 1)
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(3, 3)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 2
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(629, 1024)
        Me.TableLayoutPanel1.TabIndex = 58
        '
        'DesignSettings
        '
        Me.DesignSettings.AutoSize = True
        Me.DesignSettings.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.DesignSettings.BackColor = System.Drawing.SystemColors.Window
        Me.DesignSettings.Location = New System.Drawing.Point(3, 3)
        Me.DesignSettings.Name = "DesignSettings"
        Me.DesignSettings.Size = New System.Drawing.Size(395, 392)
        Me.DesignSettings.TabIndex = 0
        '
        'HeatingSystemControl1
        '
        Me.HeatingSystemControl1.AutoSize = True
        Me.HeatingSystemControl1.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.HeatingSystemControl1.Location = New System.Drawing.Point(3, 411)
        Me.HeatingSystemControl1.Margin = New System.Windows.Forms.Padding(3, 13, 3, 3)
        Me.HeatingSystemControl1.Name = "HeatingSystemControl1"
        Me.HeatingSystemControl1.Size = New System.Drawing.Size(623, 610)
        Me.HeatingSystemControl1.TabIndex = 59
        '
        'DesignSettingsControl
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoScroll = True
        Me.BackColor = System.Drawing.SystemColors.Window
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.BelderioHelpProvider1.SetHelpKeyword(Me, "RadiantHeating/Project_Settings_RH.htm")
        Me.BelderioHelpProvider1.SetHelpNavigator(Me, System.Windows.Forms.HelpNavigator.Topic)
        Me.Name = "DesignSettingsControl"
        Me.BelderioHelpProvider1.SetShowHelp(Me, True)
        Me.Size = New System.Drawing.Size(690, 936)
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents ToolTip1 As ToolTip
    Friend WithEvents BelderioHelpProvider1 As Belderio.UI.BelderioHelpProvider
    Friend WithEvents DesignSettings As PropertyControls.DesignSettingsControl
  Friend WithEvents TableLayoutPanel1 As CustomControls.DoubleBufferedTableLayoutPanel
  Friend WithEvents HeatingSystemControl1 As PropertyControls.HeatingSystemControl
End Class
