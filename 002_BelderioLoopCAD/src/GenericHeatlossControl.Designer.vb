<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class GenericHeatlossControl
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

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.WallsDataGridView = New System.Windows.Forms.DataGridView()
        Me.LengthColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.HeightColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ConstructionColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NetAreaColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ButtonsPanel = New System.Windows.Forms.FlowLayoutPanel()
        Me.AddWallButton = New DevComponents.DotNetBar.ButtonX()
        Me.RemoveWallButton = New DevComponents.DotNetBar.ButtonX()
        CType(Me.WallsDataGridView, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ButtonsPanel.SuspendLayout()
        Me.SuspendLayout()
        '
        'WallsDataGridView
        '
        Me.WallsDataGridView.AllowUserToAddRows = False
        Me.WallsDataGridView.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        Me.WallsDataGridView.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.LengthColumn, Me.HeightColumn, Me.ConstructionColumn, Me.NetAreaColumn})
        Me.WallsDataGridView.Dock = System.Windows.Forms.DockStyle.Fill
        Me.WallsDataGridView.Name = "WallsDataGridView"
        Me.WallsDataGridView.RowHeadersVisible = False
        Me.WallsDataGridView.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.WallsDataGridView.TabIndex = 0
        '
        'Columns
        '
        Me.LengthColumn.HeaderText = "Length"
        Me.LengthColumn.Name = "LengthColumn"
        Me.HeightColumn.HeaderText = "Average Height"
        Me.HeightColumn.Name = "HeightColumn"
        Me.ConstructionColumn.HeaderText = "Construction"
        Me.ConstructionColumn.Name = "ConstructionColumn"
        Me.ConstructionColumn.ReadOnly = True
        Me.NetAreaColumn.HeaderText = "Net Area"
        Me.NetAreaColumn.Name = "NetAreaColumn"
        Me.NetAreaColumn.ReadOnly = True
        '
        'ButtonsPanel
        '
        Me.ButtonsPanel.Controls.Add(Me.AddWallButton)
        Me.ButtonsPanel.Controls.Add(Me.RemoveWallButton)
        Me.ButtonsPanel.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.ButtonsPanel.Name = "ButtonsPanel"
        Me.ButtonsPanel.Size = New System.Drawing.Size(600, 32)
        Me.AddWallButton.Name = "AddWallButton"
        Me.AddWallButton.Size = New System.Drawing.Size(100, 24)
        Me.AddWallButton.TabIndex = 1
        Me.AddWallButton.Text = "Add Wall"
        Me.RemoveWallButton.Name = "RemoveWallButton"
        Me.RemoveWallButton.Size = New System.Drawing.Size(100, 24)
        Me.RemoveWallButton.TabIndex = 2
        Me.RemoveWallButton.Text = "Remove Wall"
        '
        'GenericHeatlossControl
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.WallsDataGridView)
        Me.Controls.Add(Me.ButtonsPanel)
        Me.Name = "GenericHeatlossControl"
        Me.Size = New System.Drawing.Size(600, 400)
        CType(Me.WallsDataGridView, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ButtonsPanel.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents WallsDataGridView As System.Windows.Forms.DataGridView
    Friend WithEvents LengthColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents HeightColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ConstructionColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents NetAreaColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ButtonsPanel As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents AddWallButton As DevComponents.DotNetBar.ButtonX
    Friend WithEvents RemoveWallButton As DevComponents.DotNetBar.ButtonX

End Class
