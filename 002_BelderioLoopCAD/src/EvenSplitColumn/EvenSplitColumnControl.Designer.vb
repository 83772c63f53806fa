Namespace EvenSplitColumn

    <Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
    Partial Class EvenSplitColumnControl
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
            Me.SplitColumnTableLayoutPanel = New System.Windows.Forms.TableLayoutPanel()
            Me.SuspendLayout()
            '
            'SplitColumnTableLayoutPanel
            '
            Me.SplitColumnTableLayoutPanel.ColumnCount = 2
            Me.SplitColumnTableLayoutPanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
            Me.SplitColumnTableLayoutPanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
            Me.SplitColumnTableLayoutPanel.Dock = System.Windows.Forms.DockStyle.Fill
            Me.SplitColumnTableLayoutPanel.Location = New System.Drawing.Point(0, 0)
            Me.SplitColumnTableLayoutPanel.Name = "SplitColumnTableLayoutPanel"
            Me.SplitColumnTableLayoutPanel.RowCount = 1
            Me.SplitColumnTableLayoutPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
            Me.SplitColumnTableLayoutPanel.Size = New System.Drawing.Size(300, 50)
            Me.SplitColumnTableLayoutPanel.TabIndex = 0
            '
            'EvenSplitColumnControl
            '
            Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
            Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
            Me.Controls.Add(Me.SplitColumnTableLayoutPanel)
            Me.Name = "EvenSplitColumnControl"
            Me.Size = New System.Drawing.Size(300, 50)
            Me.ResumeLayout(False)

        End Sub
        Friend WithEvents SplitColumnTableLayoutPanel As System.Windows.Forms.TableLayoutPanel

    End Class

End Namespace
