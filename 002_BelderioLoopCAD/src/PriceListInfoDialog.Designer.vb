<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class PriceListInfoDialog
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(PriceListInfoDialog))
        Me.MinSoftwareVersionLabelX = New DevComponents.DotNetBar.LabelX()
        Me.CommentsLabelX = New DevComponents.DotNetBar.LabelX()
        Me.CommentsTextBoxX = New DevComponents.DotNetBar.Controls.TextBoxX()
        Me.PriceListVersionLabelX = New DevComponents.DotNetBar.LabelX()
        Me.PriceListVersionTextBoxX = New DevComponents.DotNetBar.Controls.TextBoxX()
        Me.MinSotwareVersionTextBoxX = New DevComponents.DotNetBar.Controls.TextBoxX()
        Me.LabelX1 = New DevComponents.DotNetBar.LabelX()
        Me.LabelX2 = New DevComponents.DotNetBar.LabelX()
        Me.OKButtonX = New DevComponents.DotNetBar.ButtonX()
        Me.CurencyIDLabelX = New DevComponents.DotNetBar.LabelX()
        Me.OEMLabelX = New DevComponents.DotNetBar.LabelX()
        Me.OEMIDValueLabelX = New DevComponents.DotNetBar.LabelX()
        Me.CurrencyIDValueLabelX = New DevComponents.DotNetBar.LabelX()
        Me.CreateFileButtonX = New DevComponents.DotNetBar.ButtonX()
        Me.LabelX3 = New DevComponents.DotNetBar.LabelX()
        Me.PricingTermsTextBoxX = New DevComponents.DotNetBar.Controls.TextBoxX()
        Me.ButtonSaveAs = New DevComponents.DotNetBar.ButtonX()
        Me.SuspendLayout()
        '
        'MinSoftwareVersionLabelX
        '
        '
        '
        '
        Me.MinSoftwareVersionLabelX.BackgroundStyle.Class = ""
        Me.MinSoftwareVersionLabelX.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.MinSoftwareVersionLabelX.Location = New System.Drawing.Point(22, 233)
        Me.MinSoftwareVersionLabelX.Name = "MinSoftwareVersionLabelX"
        Me.MinSoftwareVersionLabelX.Size = New System.Drawing.Size(115, 23)
        Me.MinSoftwareVersionLabelX.TabIndex = 0
        Me.MinSoftwareVersionLabelX.Text = "Min Software Version:"
        Me.MinSoftwareVersionLabelX.TextAlignment = System.Drawing.StringAlignment.Far
        '
        'CommentsLabelX
        '
        '
        '
        '
        Me.CommentsLabelX.BackgroundStyle.Class = ""
        Me.CommentsLabelX.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.CommentsLabelX.Location = New System.Drawing.Point(62, 267)
        Me.CommentsLabelX.Name = "CommentsLabelX"
        Me.CommentsLabelX.Size = New System.Drawing.Size(75, 23)
        Me.CommentsLabelX.TabIndex = 1
        Me.CommentsLabelX.Text = "Comments"
        Me.CommentsLabelX.TextAlignment = System.Drawing.StringAlignment.Far
        '
        'CommentsTextBoxX
        '
        Me.CommentsTextBoxX.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or (System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right)), System.Windows.Forms.AnchorStyles)
        '
        '
        '
        Me.CommentsTextBoxX.Border.Class = "TextBoxBorder"
        Me.CommentsTextBoxX.Border.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.CommentsTextBoxX.Location = New System.Drawing.Point(143, 267)
        Me.CommentsTextBoxX.Multiline = True
        Me.CommentsTextBoxX.Name = "CommentsTextBoxX"
        Me.CommentsTextBoxX.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.CommentsTextBoxX.Size = New System.Drawing.Size(645, 121)
        Me.CommentsTextBoxX.TabIndex = 2
        '
        'PriceListVersionLabelX
        '
        '
        '
        '
        Me.PriceListVersionLabelX.BackgroundStyle.Class = ""
        Me.PriceListVersionLabelX.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.PriceListVersionLabelX.Location = New System.Drawing.Point(40, 155)
        Me.PriceListVersionLabelX.Name = "PriceListVersionLabelX"
        Me.PriceListVersionLabelX.Size = New System.Drawing.Size(97, 23)
        Me.PriceListVersionLabelX.TabIndex = 3
        Me.PriceListVersionLabelX.Text = "Price List Version:"
        Me.PriceListVersionLabelX.TextAlignment = System.Drawing.StringAlignment.Far
        '
        'PriceListVersionTextBoxX
        '
        '
        '
        '
        Me.PriceListVersionTextBoxX.Border.Class = "TextBoxBorder"
        Me.PriceListVersionTextBoxX.Border.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.PriceListVersionTextBoxX.Location = New System.Drawing.Point(143, 158)
        Me.PriceListVersionTextBoxX.Name = "PriceListVersionTextBoxX"
        Me.PriceListVersionTextBoxX.Size = New System.Drawing.Size(212, 20)
        Me.PriceListVersionTextBoxX.TabIndex = 4
        '
        'MinSotwareVersionTextBoxX
        '
        '
        '
        '
        Me.MinSotwareVersionTextBoxX.Border.Class = "TextBoxBorder"
        Me.MinSotwareVersionTextBoxX.Border.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.MinSotwareVersionTextBoxX.Location = New System.Drawing.Point(143, 233)
        Me.MinSotwareVersionTextBoxX.Name = "MinSotwareVersionTextBoxX"
        Me.MinSotwareVersionTextBoxX.Size = New System.Drawing.Size(212, 20)
        Me.MinSotwareVersionTextBoxX.TabIndex = 5
        '
        'LabelX1
        '
        '
        '
        '
        Me.LabelX1.BackgroundStyle.Class = ""
        Me.LabelX1.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX1.Location = New System.Drawing.Point(379, 160)
        Me.LabelX1.Name = "LabelX1"
        Me.LabelX1.Size = New System.Drawing.Size(409, 53)
        Me.LabelX1.TabIndex = 7
        Me.LabelX1.Text = resources.GetString("LabelX1.Text")
        Me.LabelX1.TextLineAlignment = System.Drawing.StringAlignment.Near
        Me.LabelX1.WordWrap = True
        '
        'LabelX2
        '
        '
        '
        '
        Me.LabelX2.BackgroundStyle.Class = ""
        Me.LabelX2.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX2.Location = New System.Drawing.Point(379, 233)
        Me.LabelX2.Name = "LabelX2"
        Me.LabelX2.Size = New System.Drawing.Size(409, 28)
        Me.LabelX2.TabIndex = 8
        Me.LabelX2.Text = "Cut-off version of the application that can receive the price update. Always incl" &
    "ude all four version components here (X.X.X.X)"
        Me.LabelX2.TextLineAlignment = System.Drawing.StringAlignment.Near
        Me.LabelX2.WordWrap = True
        '
        'OKButtonX
        '
        Me.OKButtonX.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.OKButtonX.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.OKButtonX.ColorTable = DevComponents.DotNetBar.eButtonColor.BlueWithBackground
        Me.OKButtonX.Location = New System.Drawing.Point(722, 431)
        Me.OKButtonX.Name = "OKButtonX"
        Me.OKButtonX.Size = New System.Drawing.Size(75, 23)
        Me.OKButtonX.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2010
        Me.OKButtonX.TabIndex = 9
        Me.OKButtonX.Text = "Close"
        '
        'CurencyIDLabelX
        '
        '
        '
        '
        Me.CurencyIDLabelX.BackgroundStyle.Class = ""
        Me.CurencyIDLabelX.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.CurencyIDLabelX.Location = New System.Drawing.Point(48, 55)
        Me.CurencyIDLabelX.Name = "CurencyIDLabelX"
        Me.CurencyIDLabelX.Size = New System.Drawing.Size(75, 23)
        Me.CurencyIDLabelX.TabIndex = 11
        Me.CurencyIDLabelX.Text = "Currency ID:"
        Me.CurencyIDLabelX.TextAlignment = System.Drawing.StringAlignment.Far
        '
        'OEMLabelX
        '
        '
        '
        '
        Me.OEMLabelX.BackgroundStyle.Class = ""
        Me.OEMLabelX.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.OEMLabelX.Location = New System.Drawing.Point(50, 24)
        Me.OEMLabelX.Name = "OEMLabelX"
        Me.OEMLabelX.Size = New System.Drawing.Size(75, 23)
        Me.OEMLabelX.TabIndex = 12
        Me.OEMLabelX.Text = "OEM ID:"
        Me.OEMLabelX.TextAlignment = System.Drawing.StringAlignment.Far
        '
        'OEMIDValueLabelX
        '
        '
        '
        '
        Me.OEMIDValueLabelX.BackgroundStyle.Class = ""
        Me.OEMIDValueLabelX.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.OEMIDValueLabelX.Location = New System.Drawing.Point(143, 24)
        Me.OEMIDValueLabelX.Name = "OEMIDValueLabelX"
        Me.OEMIDValueLabelX.Size = New System.Drawing.Size(212, 23)
        Me.OEMIDValueLabelX.TabIndex = 13
        Me.OEMIDValueLabelX.Text = "LabelX3"
        '
        'CurrencyIDValueLabelX
        '
        '
        '
        '
        Me.CurrencyIDValueLabelX.BackgroundStyle.Class = ""
        Me.CurrencyIDValueLabelX.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.CurrencyIDValueLabelX.Location = New System.Drawing.Point(143, 55)
        Me.CurrencyIDValueLabelX.Name = "CurrencyIDValueLabelX"
        Me.CurrencyIDValueLabelX.Size = New System.Drawing.Size(212, 23)
        Me.CurrencyIDValueLabelX.TabIndex = 14
        Me.CurrencyIDValueLabelX.Text = "LabelX4"
        '
        'CreateFileButtonX
        '
        Me.CreateFileButtonX.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.CreateFileButtonX.ColorTable = DevComponents.DotNetBar.eButtonColor.BlueWithBackground
        Me.CreateFileButtonX.Location = New System.Drawing.Point(143, 401)
        Me.CreateFileButtonX.Name = "CreateFileButtonX"
        Me.CreateFileButtonX.Size = New System.Drawing.Size(165, 23)
        Me.CreateFileButtonX.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2010
        Me.CreateFileButtonX.TabIndex = 17
        Me.CreateFileButtonX.Text = "Save"
        '
        'LabelX3
        '
        '
        '
        '
        Me.LabelX3.BackgroundStyle.Class = ""
        Me.LabelX3.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX3.Location = New System.Drawing.Point(50, 86)
        Me.LabelX3.Name = "LabelX3"
        Me.LabelX3.Size = New System.Drawing.Size(75, 23)
        Me.LabelX3.TabIndex = 18
        Me.LabelX3.Text = "PricingTerms:"
        Me.LabelX3.TextAlignment = System.Drawing.StringAlignment.Far
        '
        'PricingTermsTextBoxX
        '
        '
        '
        '
        Me.PricingTermsTextBoxX.Border.Class = "TextBoxBorder"
        Me.PricingTermsTextBoxX.Border.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.PricingTermsTextBoxX.Location = New System.Drawing.Point(143, 89)
        Me.PricingTermsTextBoxX.Multiline = True
        Me.PricingTermsTextBoxX.Name = "PricingTermsTextBoxX"
        Me.PricingTermsTextBoxX.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.PricingTermsTextBoxX.Size = New System.Drawing.Size(645, 63)
        Me.PricingTermsTextBoxX.TabIndex = 19
        '
        'ButtonSaveAs
        '
        Me.ButtonSaveAs.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.ButtonSaveAs.ColorTable = DevComponents.DotNetBar.eButtonColor.BlueWithBackground
        Me.ButtonSaveAs.Location = New System.Drawing.Point(333, 401)
        Me.ButtonSaveAs.Name = "ButtonSaveAs"
        Me.ButtonSaveAs.Size = New System.Drawing.Size(165, 23)
        Me.ButtonSaveAs.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2010
        Me.ButtonSaveAs.TabIndex = 20
        Me.ButtonSaveAs.Text = "Save As..."
        '
        'PriceListInfoDialog
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(800, 457)
        Me.Controls.Add(Me.ButtonSaveAs)
        Me.Controls.Add(Me.PricingTermsTextBoxX)
        Me.Controls.Add(Me.LabelX3)
        Me.Controls.Add(Me.CreateFileButtonX)
        Me.Controls.Add(Me.CurrencyIDValueLabelX)
        Me.Controls.Add(Me.OEMIDValueLabelX)
        Me.Controls.Add(Me.OEMLabelX)
        Me.Controls.Add(Me.CurencyIDLabelX)
        Me.Controls.Add(Me.OKButtonX)
        Me.Controls.Add(Me.LabelX2)
        Me.Controls.Add(Me.LabelX1)
        Me.Controls.Add(Me.MinSotwareVersionTextBoxX)
        Me.Controls.Add(Me.PriceListVersionTextBoxX)
        Me.Controls.Add(Me.PriceListVersionLabelX)
        Me.Controls.Add(Me.CommentsTextBoxX)
        Me.Controls.Add(Me.CommentsLabelX)
        Me.Controls.Add(Me.MinSoftwareVersionLabelX)
        Me.Name = "PriceListInfoDialog"
        Me.ShowIcon = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Price List Info"
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents MinSoftwareVersionLabelX As DevComponents.DotNetBar.LabelX
    Friend WithEvents CommentsLabelX As DevComponents.DotNetBar.LabelX
    Friend WithEvents CommentsTextBoxX As DevComponents.DotNetBar.Controls.TextBoxX
    Friend WithEvents PriceListVersionLabelX As DevComponents.DotNetBar.LabelX
    Friend WithEvents PriceListVersionTextBoxX As DevComponents.DotNetBar.Controls.TextBoxX
    Friend WithEvents MinSotwareVersionTextBoxX As DevComponents.DotNetBar.Controls.TextBoxX
    Friend WithEvents LabelX1 As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX2 As DevComponents.DotNetBar.LabelX
    Friend WithEvents OKButtonX As DevComponents.DotNetBar.ButtonX
    Friend WithEvents CurencyIDLabelX As DevComponents.DotNetBar.LabelX
    Friend WithEvents OEMLabelX As DevComponents.DotNetBar.LabelX
    Friend WithEvents OEMIDValueLabelX As DevComponents.DotNetBar.LabelX
    Friend WithEvents CurrencyIDValueLabelX As DevComponents.DotNetBar.LabelX
    Friend WithEvents CreateFileButtonX As DevComponents.DotNetBar.ButtonX
    Friend WithEvents LabelX3 As DevComponents.DotNetBar.LabelX
    Friend WithEvents PricingTermsTextBoxX As DevComponents.DotNetBar.Controls.TextBoxX
    Friend WithEvents ButtonSaveAs As DevComponents.DotNetBar.ButtonX
End Class
