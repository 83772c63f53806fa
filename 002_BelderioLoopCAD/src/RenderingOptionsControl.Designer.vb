Imports DevComponents.DotNetBar

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class RenderingOptionsControl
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(RenderingOptionsControl))
        Me.LabelStyleCombo = New DevComponents.DotNetBar.Controls.ComboBoxEx()
        Me.LabelX1 = New DevComponents.DotNetBar.LabelX()
        Me.FillRoomsCheckBox = New DevComponents.DotNetBar.Controls.CheckBoxX()
        Me.FilletCheckBox = New DevComponents.DotNetBar.Controls.CheckBoxX()
        Me.ColorPickerButton1 = New DevComponents.DotNetBar.ColorPickerButton()
        Me.ShowBackgroundCheckbox = New DevComponents.DotNetBar.Controls.CheckBoxX()
        Me.NumberingCombo = New DevComponents.DotNetBar.Controls.ComboBoxEx()
        Me.FloorplanComboItem = New DevComponents.Editors.ComboItem()
        Me.ManifoldComboItem = New DevComponents.Editors.ComboItem()
        Me.LabelX2 = New DevComponents.DotNetBar.LabelX()
        Me.LabelX3 = New DevComponents.DotNetBar.LabelX()
        Me.CircuitLeadersCheckBox = New DevComponents.DotNetBar.Controls.CheckBoxX()
        Me.SuspendLayout()
        '
        'LabelStyleCombo
        '
        Me.LabelStyleCombo.DisplayMember = "Text"
        Me.LabelStyleCombo.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.LabelStyleCombo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.LabelStyleCombo.FormattingEnabled = True
        Me.LabelStyleCombo.ItemHeight = 14
        Me.LabelStyleCombo.Location = New System.Drawing.Point(48, 4)
        Me.LabelStyleCombo.Name = "LabelStyleCombo"
        Me.LabelStyleCombo.Size = New System.Drawing.Size(192, 20)
        Me.LabelStyleCombo.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        Me.LabelStyleCombo.TabIndex = 0
        '
        'LabelX1
        '
        '
        '
        '
        Me.LabelX1.BackgroundStyle.Class = ""
        Me.LabelX1.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX1.Location = New System.Drawing.Point(3, 1)
        Me.LabelX1.Name = "LabelX1"
        Me.LabelX1.Size = New System.Drawing.Size(39, 23)
        Me.LabelX1.TabIndex = 1
        Me.LabelX1.Text = "Labels:"
        '
        'FillRoomsCheckBox
        '
        '
        '
        '
        Me.FillRoomsCheckBox.BackgroundStyle.Class = ""
        Me.FillRoomsCheckBox.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.FillRoomsCheckBox.Location = New System.Drawing.Point(48, 86)
        Me.FillRoomsCheckBox.Name = "FillRoomsCheckBox"
        Me.FillRoomsCheckBox.Size = New System.Drawing.Size(74, 23)
        Me.FillRoomsCheckBox.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        Me.FillRoomsCheckBox.TabIndex = 2
        Me.FillRoomsCheckBox.Text = "Fill Rooms"
        '
        'FilletCheckBox
        '
        '
        '
        '
        Me.FilletCheckBox.BackgroundStyle.Class = ""
        Me.FilletCheckBox.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.FilletCheckBox.Location = New System.Drawing.Point(48, 57)
        Me.FilletCheckBox.Name = "FilletCheckBox"
        Me.FilletCheckBox.Size = New System.Drawing.Size(121, 23)
        Me.FilletCheckBox.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        Me.FilletCheckBox.TabIndex = 5
        Me.FilletCheckBox.Text = "Show Circuit Fillets"
        '
        'ColorPickerButton1
        '
        Me.ColorPickerButton1.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.ColorPickerButton1.AutoExpandOnClick = True
        Me.ColorPickerButton1.ColorTable = DevComponents.DotNetBar.eButtonColor.OrangeWithBackground
        Me.ColorPickerButton1.Image = CType(resources.GetObject("ColorPickerButton1.Image"), System.Drawing.Image)
        Me.ColorPickerButton1.Location = New System.Drawing.Point(175, 115)
        Me.ColorPickerButton1.Name = "ColorPickerButton1"
        Me.ColorPickerButton1.SelectedColorImageRectangle = New System.Drawing.Rectangle(2, 2, 12, 12)
        Me.ColorPickerButton1.Size = New System.Drawing.Size(63, 23)
        Me.ColorPickerButton1.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        Me.ColorPickerButton1.TabIndex = 6
        Me.ColorPickerButton1.Text = "Color"
        Me.ColorPickerButton1.Visible = False
        '
        'ShowBackgroundCheckbox
        '
        '
        '
        '
        Me.ShowBackgroundCheckbox.BackgroundStyle.Class = ""
        Me.ShowBackgroundCheckbox.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.ShowBackgroundCheckbox.Location = New System.Drawing.Point(48, 115)
        Me.ShowBackgroundCheckbox.Name = "ShowBackgroundCheckbox"
        Me.ShowBackgroundCheckbox.Size = New System.Drawing.Size(121, 23)
        Me.ShowBackgroundCheckbox.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        Me.ShowBackgroundCheckbox.TabIndex = 7
        Me.ShowBackgroundCheckbox.Text = "Show Background"
        '
        'NumberingCombo
        '
        Me.NumberingCombo.DisplayMember = "Text"
        Me.NumberingCombo.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.NumberingCombo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.NumberingCombo.FormattingEnabled = True
        Me.NumberingCombo.ItemHeight = 14
        Me.NumberingCombo.Items.AddRange(New Object() {Me.FloorplanComboItem, Me.ManifoldComboItem})
        Me.NumberingCombo.Location = New System.Drawing.Point(48, 31)
        Me.NumberingCombo.Name = "NumberingCombo"
        Me.NumberingCombo.Size = New System.Drawing.Size(192, 20)
        Me.NumberingCombo.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        Me.NumberingCombo.TabIndex = 8
        '
        'FloorplanComboItem
        '
        Me.FloorplanComboItem.Text = "Number By Floorplan"
        '
        'ManifoldComboItem
        '
        Me.ManifoldComboItem.Text = "Number By Manifold"
        '
        'LabelX2
        '
        '
        '
        '
        Me.LabelX2.BackgroundStyle.Class = ""
        Me.LabelX2.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX2.Location = New System.Drawing.Point(3, 29)
        Me.LabelX2.Name = "LabelX2"
        Me.LabelX2.Size = New System.Drawing.Size(51, 23)
        Me.LabelX2.TabIndex = 1
        Me.LabelX2.Text = "Circuits:"
        '
        'LabelX3
        '
        '
        '
        '
        Me.LabelX3.BackgroundStyle.Class = ""
        Me.LabelX3.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX3.Location = New System.Drawing.Point(48, 145)
        Me.LabelX3.Name = "LabelX3"
        Me.LabelX3.Size = New System.Drawing.Size(153, 23)
        Me.LabelX3.TabIndex = 9
        Me.LabelX3.Text = "<a>Re-Number Existing Circuits</a>"
        '
        'CircuitLeadersCheckBox
        '
        '
        '
        '
        Me.CircuitLeadersCheckBox.BackgroundStyle.Class = ""
        Me.CircuitLeadersCheckBox.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.CircuitLeadersCheckBox.Location = New System.Drawing.Point(48, 174)
        Me.CircuitLeadersCheckBox.Name = "CircuitLeadersCheckBox"
        Me.CircuitLeadersCheckBox.Size = New System.Drawing.Size(173, 23)
        Me.CircuitLeadersCheckBox.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        Me.CircuitLeadersCheckBox.TabIndex = 5
        Me.CircuitLeadersCheckBox.Text = "Show Auto Connect Leaders"
        '
        'RenderingOptionsControl
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.LabelX3)
        Me.Controls.Add(Me.NumberingCombo)
        Me.Controls.Add(Me.ShowBackgroundCheckbox)
        Me.Controls.Add(Me.ColorPickerButton1)
        Me.Controls.Add(Me.CircuitLeadersCheckBox)
        Me.Controls.Add(Me.FilletCheckBox)
        Me.Controls.Add(Me.FillRoomsCheckBox)
        Me.Controls.Add(Me.LabelX2)
        Me.Controls.Add(Me.LabelX1)
        Me.Controls.Add(Me.LabelStyleCombo)
        Me.Name = "RenderingOptionsControl"
        Me.Size = New System.Drawing.Size(290, 245)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents LabelStyleCombo As DevComponents.DotNetBar.Controls.ComboBoxEx
    Friend WithEvents LabelX1 As DevComponents.DotNetBar.LabelX
    Friend WithEvents FillRoomsCheckBox As DevComponents.DotNetBar.Controls.CheckBoxX
    Friend WithEvents FilletCheckBox As DevComponents.DotNetBar.Controls.CheckBoxX
    Friend WithEvents ColorPickerButton1 As DevComponents.DotNetBar.ColorPickerButton
    Friend WithEvents ShowBackgroundCheckbox As DevComponents.DotNetBar.Controls.CheckBoxX
    Friend WithEvents NumberingCombo As DevComponents.DotNetBar.Controls.ComboBoxEx
    Friend WithEvents LabelX2 As DevComponents.DotNetBar.LabelX
    Friend WithEvents FloorplanComboItem As DevComponents.Editors.ComboItem
    Friend WithEvents ManifoldComboItem As DevComponents.Editors.ComboItem
    Friend WithEvents LabelX3 As DevComponents.DotNetBar.LabelX
    Friend WithEvents CircuitLeadersCheckBox As DevComponents.DotNetBar.Controls.CheckBoxX

End Class
