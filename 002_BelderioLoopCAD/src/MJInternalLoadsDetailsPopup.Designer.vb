<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class MJInternalLoadsDetailsPopup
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
        Me.OK_Button = New System.Windows.Forms.Button()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.LabelX17 = New DevComponents.DotNetBar.LabelX()
        Me.LabelX16 = New DevComponents.DotNetBar.LabelX()
        Me.LabelX15 = New DevComponents.DotNetBar.LabelX()
        Me.LabelX14 = New DevComponents.DotNetBar.LabelX()
        Me.LabelX13 = New DevComponents.DotNetBar.LabelX()
        Me.LabelX12 = New DevComponents.DotNetBar.LabelX()
        Me.LabelX11 = New DevComponents.DotNetBar.LabelX()
        Me.LabelX10 = New DevComponents.DotNetBar.LabelX()
        Me.LabelX5 = New DevComponents.DotNetBar.LabelX()
        Me.LabelX4 = New DevComponents.DotNetBar.LabelX()
        Me.LabelX3 = New DevComponents.DotNetBar.LabelX()
        Me.LabelX2 = New DevComponents.DotNetBar.LabelX()
        Me.LabelX1 = New DevComponents.DotNetBar.LabelX()
        Me.LabelX6 = New DevComponents.DotNetBar.LabelX()
        Me.LabelX7 = New DevComponents.DotNetBar.LabelX()
        Me.LabelX8 = New DevComponents.DotNetBar.LabelX()
        Me.LabelX9 = New DevComponents.DotNetBar.LabelX()
        Me.Panel1.SuspendLayout()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'OK_Button
        '
        Me.OK_Button.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.OK_Button.Location = New System.Drawing.Point(632, 249)
        Me.OK_Button.Name = "OK_Button"
        Me.OK_Button.Size = New System.Drawing.Size(67, 23)
        Me.OK_Button.TabIndex = 1
        Me.OK_Button.Text = "OK"
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.White
        Me.Panel1.Controls.Add(Me.TableLayoutPanel1)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(711, 242)
        Me.Panel1.TabIndex = 4
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.AutoScroll = True
        Me.TableLayoutPanel1.CellBorderStyle = System.Windows.Forms.TableLayoutPanelCellBorderStyle.[Single]
        Me.TableLayoutPanel1.ColumnCount = 4
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 40.9836!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 10.2459!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 7.786885!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 40.98361!))
        Me.TableLayoutPanel1.Controls.Add(Me.LabelX17, 3, 4)
        Me.TableLayoutPanel1.Controls.Add(Me.LabelX16, 2, 4)
        Me.TableLayoutPanel1.Controls.Add(Me.LabelX15, 1, 4)
        Me.TableLayoutPanel1.Controls.Add(Me.LabelX14, 0, 4)
        Me.TableLayoutPanel1.Controls.Add(Me.LabelX13, 3, 3)
        Me.TableLayoutPanel1.Controls.Add(Me.LabelX12, 2, 3)
        Me.TableLayoutPanel1.Controls.Add(Me.LabelX11, 1, 3)
        Me.TableLayoutPanel1.Controls.Add(Me.LabelX10, 0, 3)
        Me.TableLayoutPanel1.Controls.Add(Me.LabelX5, 0, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.LabelX4, 3, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.LabelX3, 2, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.LabelX2, 1, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.LabelX1, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.LabelX6, 1, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.LabelX7, 2, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.LabelX8, 3, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.LabelX9, 0, 2)
        Me.TableLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(0, 0)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 5
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 50.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 25.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 30.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 60.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 60.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(711, 242)
        Me.TableLayoutPanel1.TabIndex = 0
        '
        'LabelX17
        '
        '
        '
        '
        Me.LabelX17.BackgroundStyle.Class = ""
        Me.LabelX17.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX17.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LabelX17.Location = New System.Drawing.Point(419, 170)
        Me.LabelX17.Margin = New System.Windows.Forms.Padding(0)
        Me.LabelX17.Name = "LabelX17"
        Me.LabelX17.PaddingBottom = 5
        Me.LabelX17.PaddingLeft = 5
        Me.LabelX17.PaddingRight = 5
        Me.LabelX17.PaddingTop = 5
        Me.LabelX17.Size = New System.Drawing.Size(291, 71)
        Me.LabelX17.TabIndex = 16
        Me.LabelX17.Text = " " & Global.Microsoft.VisualBasic.ChrW(9) & "2,000 Btuh for the room or rooms equipped with a refrigerator, 500 Btuh for the u" &
    "tility room, 900 Btuh allowance for a TV or computer and a few lighting fixtures." &
    ""
        Me.LabelX17.TextLineAlignment = System.Drawing.StringAlignment.Near
        Me.LabelX17.WordWrap = True
        '
        'LabelX16
        '
        '
        '
        '
        Me.LabelX16.BackgroundStyle.Class = ""
        Me.LabelX16.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX16.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LabelX16.Location = New System.Drawing.Point(364, 170)
        Me.LabelX16.Margin = New System.Windows.Forms.Padding(0)
        Me.LabelX16.Name = "LabelX16"
        Me.LabelX16.PaddingBottom = 5
        Me.LabelX16.PaddingLeft = 5
        Me.LabelX16.PaddingRight = 5
        Me.LabelX16.PaddingTop = 5
        Me.LabelX16.Size = New System.Drawing.Size(54, 71)
        Me.LabelX16.TabIndex = 15
        Me.LabelX16.Text = "-"
        Me.LabelX16.TextAlignment = System.Drawing.StringAlignment.Center
        Me.LabelX16.TextLineAlignment = System.Drawing.StringAlignment.Near
        '
        'LabelX15
        '
        '
        '
        '
        Me.LabelX15.BackgroundStyle.Class = ""
        Me.LabelX15.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX15.Location = New System.Drawing.Point(291, 170)
        Me.LabelX15.Margin = New System.Windows.Forms.Padding(0)
        Me.LabelX15.Name = "LabelX15"
        Me.LabelX15.PaddingBottom = 5
        Me.LabelX15.PaddingLeft = 5
        Me.LabelX15.PaddingRight = 5
        Me.LabelX15.PaddingTop = 5
        Me.LabelX15.Size = New System.Drawing.Size(66, 23)
        Me.LabelX15.TabIndex = 14
        Me.LabelX15.Text = " " & Global.Microsoft.VisualBasic.ChrW(9) & "3,400"
        Me.LabelX15.TextAlignment = System.Drawing.StringAlignment.Center
        Me.LabelX15.TextLineAlignment = System.Drawing.StringAlignment.Near
        '
        'LabelX14
        '
        '
        '
        '
        Me.LabelX14.BackgroundStyle.Class = ""
        Me.LabelX14.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX14.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LabelX14.Location = New System.Drawing.Point(1, 170)
        Me.LabelX14.Margin = New System.Windows.Forms.Padding(0)
        Me.LabelX14.Name = "LabelX14"
        Me.LabelX14.PaddingBottom = 5
        Me.LabelX14.PaddingLeft = 5
        Me.LabelX14.PaddingRight = 5
        Me.LabelX14.PaddingTop = 5
        Me.LabelX14.Size = New System.Drawing.Size(289, 71)
        Me.LabelX14.TabIndex = 13
        Me.LabelX14.Text = "2) Two refrigerators or one refrigerator and one freezer, dish washer, range with " &
    "vented hood, clothes washer and vented clothes dryer, electronic equipment and l" &
    "ighting allowance."
        Me.LabelX14.TextLineAlignment = System.Drawing.StringAlignment.Near
        Me.LabelX14.WordWrap = True
        '
        'LabelX13
        '
        '
        '
        '
        Me.LabelX13.BackgroundStyle.Class = ""
        Me.LabelX13.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX13.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LabelX13.Location = New System.Drawing.Point(419, 109)
        Me.LabelX13.Margin = New System.Windows.Forms.Padding(0)
        Me.LabelX13.Name = "LabelX13"
        Me.LabelX13.PaddingBottom = 5
        Me.LabelX13.PaddingLeft = 5
        Me.LabelX13.PaddingRight = 5
        Me.LabelX13.PaddingTop = 5
        Me.LabelX13.Size = New System.Drawing.Size(291, 60)
        Me.LabelX13.TabIndex = 12
        Me.LabelX13.Text = "1,000 Btuh for the kitchen, 500 Btuh for the utility room, 900 Btuh allowance for " &
    "a TV or computer and a few lighting fixtures."
        Me.LabelX13.TextLineAlignment = System.Drawing.StringAlignment.Near
        Me.LabelX13.WordWrap = True
        '
        'LabelX12
        '
        '
        '
        '
        Me.LabelX12.BackgroundStyle.Class = ""
        Me.LabelX12.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX12.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LabelX12.Location = New System.Drawing.Point(364, 109)
        Me.LabelX12.Margin = New System.Windows.Forms.Padding(0)
        Me.LabelX12.Name = "LabelX12"
        Me.LabelX12.PaddingBottom = 5
        Me.LabelX12.PaddingLeft = 5
        Me.LabelX12.PaddingRight = 5
        Me.LabelX12.PaddingTop = 5
        Me.LabelX12.Size = New System.Drawing.Size(54, 60)
        Me.LabelX12.TabIndex = 11
        Me.LabelX12.Text = "-"
        Me.LabelX12.TextAlignment = System.Drawing.StringAlignment.Center
        Me.LabelX12.TextLineAlignment = System.Drawing.StringAlignment.Near
        '
        'LabelX11
        '
        '
        '
        '
        Me.LabelX11.BackgroundStyle.Class = ""
        Me.LabelX11.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX11.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LabelX11.Location = New System.Drawing.Point(291, 109)
        Me.LabelX11.Margin = New System.Windows.Forms.Padding(0)
        Me.LabelX11.Name = "LabelX11"
        Me.LabelX11.PaddingBottom = 5
        Me.LabelX11.PaddingLeft = 5
        Me.LabelX11.PaddingRight = 5
        Me.LabelX11.PaddingTop = 5
        Me.LabelX11.Size = New System.Drawing.Size(72, 60)
        Me.LabelX11.TabIndex = 10
        Me.LabelX11.Text = "2,400"
        Me.LabelX11.TextAlignment = System.Drawing.StringAlignment.Center
        Me.LabelX11.TextLineAlignment = System.Drawing.StringAlignment.Near
        '
        'LabelX10
        '
        '
        '
        '
        Me.LabelX10.BackgroundStyle.Class = ""
        Me.LabelX10.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX10.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LabelX10.Location = New System.Drawing.Point(1, 109)
        Me.LabelX10.Margin = New System.Windows.Forms.Padding(0)
        Me.LabelX10.Name = "LabelX10"
        Me.LabelX10.PaddingBottom = 5
        Me.LabelX10.PaddingLeft = 5
        Me.LabelX10.PaddingRight = 5
        Me.LabelX10.PaddingTop = 5
        Me.LabelX10.Size = New System.Drawing.Size(289, 60)
        Me.LabelX10.TabIndex = 9
        Me.LabelX10.Text = "1) Refrigerator, range with vented hood, dish washer, clothes washer and vented c" &
    "lothes dryer, electronic equipment and lighting allowance."
        Me.LabelX10.TextLineAlignment = System.Drawing.StringAlignment.Near
        Me.LabelX10.WordWrap = True
        '
        'LabelX5
        '
        '
        '
        '
        Me.LabelX5.BackgroundStyle.Class = ""
        Me.LabelX5.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX5.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LabelX5.Location = New System.Drawing.Point(1, 52)
        Me.LabelX5.Margin = New System.Windows.Forms.Padding(0)
        Me.LabelX5.Name = "LabelX5"
        Me.LabelX5.PaddingBottom = 5
        Me.LabelX5.PaddingLeft = 5
        Me.LabelX5.PaddingRight = 5
        Me.LabelX5.PaddingTop = 5
        Me.LabelX5.Size = New System.Drawing.Size(289, 25)
        Me.LabelX5.TabIndex = 4
        Me.LabelX5.Text = "Refrigerator and range with vented hood."
        Me.LabelX5.TextLineAlignment = System.Drawing.StringAlignment.Near
        '
        'LabelX4
        '
        '
        '
        '
        Me.LabelX4.BackgroundStyle.Class = ""
        Me.LabelX4.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX4.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LabelX4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelX4.Location = New System.Drawing.Point(419, 1)
        Me.LabelX4.Margin = New System.Windows.Forms.Padding(0)
        Me.LabelX4.Name = "LabelX4"
        Me.LabelX4.PaddingBottom = 5
        Me.LabelX4.PaddingLeft = 5
        Me.LabelX4.PaddingRight = 5
        Me.LabelX4.PaddingTop = 5
        Me.LabelX4.Size = New System.Drawing.Size(291, 50)
        Me.LabelX4.TabIndex = 3
        Me.LabelX4.Text = "Notes"
        Me.LabelX4.TextAlignment = System.Drawing.StringAlignment.Center
        '
        'LabelX3
        '
        '
        '
        '
        Me.LabelX3.BackgroundStyle.Class = ""
        Me.LabelX3.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LabelX3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelX3.Location = New System.Drawing.Point(364, 1)
        Me.LabelX3.Margin = New System.Windows.Forms.Padding(0)
        Me.LabelX3.Name = "LabelX3"
        Me.LabelX3.PaddingBottom = 5
        Me.LabelX3.PaddingLeft = 5
        Me.LabelX3.PaddingRight = 5
        Me.LabelX3.PaddingTop = 5
        Me.LabelX3.Size = New System.Drawing.Size(54, 50)
        Me.LabelX3.TabIndex = 2
        Me.LabelX3.Text = "Latent" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Btuh"
        Me.LabelX3.TextAlignment = System.Drawing.StringAlignment.Center
        '
        'LabelX2
        '
        '
        '
        '
        Me.LabelX2.BackgroundStyle.Class = ""
        Me.LabelX2.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LabelX2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelX2.Location = New System.Drawing.Point(291, 1)
        Me.LabelX2.Margin = New System.Windows.Forms.Padding(0)
        Me.LabelX2.Name = "LabelX2"
        Me.LabelX2.PaddingBottom = 5
        Me.LabelX2.PaddingLeft = 5
        Me.LabelX2.PaddingRight = 5
        Me.LabelX2.PaddingTop = 5
        Me.LabelX2.Size = New System.Drawing.Size(72, 50)
        Me.LabelX2.TabIndex = 1
        Me.LabelX2.Text = "Sensible" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Btuh"
        Me.LabelX2.TextAlignment = System.Drawing.StringAlignment.Center
        '
        'LabelX1
        '
        '
        '
        '
        Me.LabelX1.BackgroundStyle.Class = ""
        Me.LabelX1.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LabelX1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelX1.Location = New System.Drawing.Point(1, 1)
        Me.LabelX1.Margin = New System.Windows.Forms.Padding(0)
        Me.LabelX1.Name = "LabelX1"
        Me.LabelX1.PaddingBottom = 5
        Me.LabelX1.PaddingLeft = 5
        Me.LabelX1.PaddingRight = 5
        Me.LabelX1.PaddingTop = 5
        Me.LabelX1.Size = New System.Drawing.Size(289, 50)
        Me.LabelX1.TabIndex = 0
        Me.LabelX1.Text = "Default Appliance Load"
        '
        'LabelX6
        '
        '
        '
        '
        Me.LabelX6.BackgroundStyle.Class = ""
        Me.LabelX6.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX6.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LabelX6.Location = New System.Drawing.Point(291, 52)
        Me.LabelX6.Margin = New System.Windows.Forms.Padding(0)
        Me.LabelX6.Name = "LabelX6"
        Me.LabelX6.PaddingBottom = 5
        Me.LabelX6.PaddingLeft = 5
        Me.LabelX6.PaddingRight = 5
        Me.LabelX6.PaddingTop = 5
        Me.LabelX6.Size = New System.Drawing.Size(72, 25)
        Me.LabelX6.TabIndex = 5
        Me.LabelX6.Text = "1,200"
        Me.LabelX6.TextAlignment = System.Drawing.StringAlignment.Center
        Me.LabelX6.TextLineAlignment = System.Drawing.StringAlignment.Near
        '
        'LabelX7
        '
        '
        '
        '
        Me.LabelX7.BackgroundStyle.Class = ""
        Me.LabelX7.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX7.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LabelX7.Location = New System.Drawing.Point(364, 52)
        Me.LabelX7.Margin = New System.Windows.Forms.Padding(0)
        Me.LabelX7.Name = "LabelX7"
        Me.LabelX7.PaddingBottom = 5
        Me.LabelX7.PaddingLeft = 5
        Me.LabelX7.PaddingRight = 5
        Me.LabelX7.PaddingTop = 5
        Me.LabelX7.Size = New System.Drawing.Size(54, 25)
        Me.LabelX7.TabIndex = 6
        Me.LabelX7.Text = "-"
        Me.LabelX7.TextAlignment = System.Drawing.StringAlignment.Center
        Me.LabelX7.TextLineAlignment = System.Drawing.StringAlignment.Near
        '
        'LabelX8
        '
        '
        '
        '
        Me.LabelX8.BackgroundStyle.Class = ""
        Me.LabelX8.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX8.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LabelX8.Location = New System.Drawing.Point(419, 52)
        Me.LabelX8.Margin = New System.Windows.Forms.Padding(0)
        Me.LabelX8.Name = "LabelX8"
        Me.LabelX8.PaddingBottom = 5
        Me.LabelX8.PaddingLeft = 5
        Me.LabelX8.PaddingRight = 5
        Me.LabelX8.PaddingTop = 5
        Me.LabelX8.Size = New System.Drawing.Size(291, 25)
        Me.LabelX8.TabIndex = 7
        Me.LabelX8.Text = "1,200 Btuh applied to the kitchen."
        Me.LabelX8.TextLineAlignment = System.Drawing.StringAlignment.Near
        '
        'LabelX9
        '
        '
        '
        '
        Me.LabelX9.BackgroundStyle.Class = ""
        Me.LabelX9.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.TableLayoutPanel1.SetColumnSpan(Me.LabelX9, 4)
        Me.LabelX9.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LabelX9.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelX9.Location = New System.Drawing.Point(1, 78)
        Me.LabelX9.Margin = New System.Windows.Forms.Padding(0)
        Me.LabelX9.Name = "LabelX9"
        Me.LabelX9.PaddingBottom = 5
        Me.LabelX9.PaddingLeft = 5
        Me.LabelX9.PaddingRight = 5
        Me.LabelX9.PaddingTop = 5
        Me.LabelX9.Size = New System.Drawing.Size(709, 30)
        Me.LabelX9.TabIndex = 8
        Me.LabelX9.Text = "Scenario Options"
        Me.LabelX9.TextLineAlignment = System.Drawing.StringAlignment.Far
        '
        'MJInternalLoadsDetailsPopup
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(711, 279)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.OK_Button)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "MJInternalLoadsDetailsPopup"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Appliance, Equipment, and Lighting Loads"
        Me.Panel1.ResumeLayout(False)
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents OK_Button As System.Windows.Forms.Button
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents LabelX17 As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX16 As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX15 As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX14 As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX12 As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX11 As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX10 As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX8 As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX7 As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX6 As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX5 As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX4 As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX3 As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX2 As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX1 As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX13 As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX9 As DevComponents.DotNetBar.LabelX
End Class
