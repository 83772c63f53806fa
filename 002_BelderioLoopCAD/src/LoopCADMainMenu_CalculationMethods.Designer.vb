<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class LoopCADMainMenu_CalculationMethods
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(LoopCADMainMenu_CalculationMethods))
        Me.accaHeading = New DevComponents.DotNetBar.PanelEx()
        Me.PictureBox4 = New System.Windows.Forms.PictureBox()
        Me.MJ8PoweredPanelEx = New DevComponents.DotNetBar.PanelEx()
        Me.PoweredACCALogo = New System.Windows.Forms.PictureBox()
        Me.lblMJ8Powered = New DevComponents.DotNetBar.LabelX()
        Me.accaHeadingShadow = New DevComponents.DotNetBar.PanelEx()
        Me.MJ8PoweredPanelExShadow = New DevComponents.DotNetBar.PanelEx()
        Me.HeatlossMethodsPanelShadow = New DevComponents.DotNetBar.PanelEx()
        Me.HeatlossMethodsPanel = New DevComponents.DotNetBar.ItemPanel()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.accaHeading.SuspendLayout()
        CType(Me.PictureBox4, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.MJ8PoweredPanelEx.SuspendLayout()
        CType(Me.PoweredACCALogo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.accaHeadingShadow.SuspendLayout()
        Me.MJ8PoweredPanelExShadow.SuspendLayout()
        Me.HeatlossMethodsPanelShadow.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.SuspendLayout()
        '
        'accaHeading
        '
        Me.accaHeading.CanvasColor = System.Drawing.SystemColors.Control
        Me.accaHeading.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.accaHeading.Controls.Add(Me.PictureBox4)
        Me.accaHeading.Dock = System.Windows.Forms.DockStyle.Fill
        Me.accaHeading.Location = New System.Drawing.Point(2, 2)
        Me.accaHeading.Name = "accaHeading"
        Me.accaHeading.Size = New System.Drawing.Size(420, 41)
        Me.accaHeading.Style.BackColor1.Color = System.Drawing.Color.White
        Me.accaHeading.Style.BackColor2.Color = System.Drawing.Color.White
        Me.accaHeading.Style.Border = DevComponents.DotNetBar.eBorderType.SingleLine
        Me.accaHeading.Style.BorderColor.Color = System.Drawing.Color.White
        Me.accaHeading.Style.CornerDiameter = 3
        Me.accaHeading.Style.CornerType = DevComponents.DotNetBar.eCornerType.Rounded
        Me.accaHeading.Style.Font = New System.Drawing.Font("Segoe UI", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.accaHeading.Style.ForeColor.Color = System.Drawing.Color.Black
        Me.accaHeading.Style.MarginLeft = 60
        Me.accaHeading.TabIndex = 47
        Me.accaHeading.Text = "ACCA® Approved"
        '
        'PictureBox4
        '
        Me.PictureBox4.Image = CType(resources.GetObject("PictureBox4.Image"), System.Drawing.Image)
        Me.PictureBox4.Location = New System.Drawing.Point(17, 7)
        Me.PictureBox4.Name = "PictureBox4"
        Me.PictureBox4.Size = New System.Drawing.Size(32, 32)
        Me.PictureBox4.TabIndex = 2
        Me.PictureBox4.TabStop = False
        '
        'MJ8PoweredPanelEx
        '
        Me.MJ8PoweredPanelEx.CanvasColor = System.Drawing.SystemColors.Control
        Me.MJ8PoweredPanelEx.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.MJ8PoweredPanelEx.Controls.Add(Me.PoweredACCALogo)
        Me.MJ8PoweredPanelEx.Controls.Add(Me.lblMJ8Powered)
        Me.MJ8PoweredPanelEx.Dock = System.Windows.Forms.DockStyle.Fill
        Me.MJ8PoweredPanelEx.Location = New System.Drawing.Point(2, 1)
        Me.MJ8PoweredPanelEx.Name = "MJ8PoweredPanelEx"
        Me.MJ8PoweredPanelEx.ShowFocusRectangle = True
        Me.MJ8PoweredPanelEx.Size = New System.Drawing.Size(420, 191)
        Me.MJ8PoweredPanelEx.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.MJ8PoweredPanelEx.Style.BackColor1.Color = System.Drawing.Color.Transparent
        Me.MJ8PoweredPanelEx.Style.BackColor2.Color = System.Drawing.Color.Transparent
        Me.MJ8PoweredPanelEx.Style.Border = DevComponents.DotNetBar.eBorderType.SingleLine
        Me.MJ8PoweredPanelEx.Style.BorderColor.Color = System.Drawing.Color.White
        Me.MJ8PoweredPanelEx.Style.CornerDiameter = 3
        Me.MJ8PoweredPanelEx.Style.CornerType = DevComponents.DotNetBar.eCornerType.Rounded
        Me.MJ8PoweredPanelEx.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.ItemText
        Me.MJ8PoweredPanelEx.Style.GradientAngle = 90
        Me.MJ8PoweredPanelEx.TabIndex = 45
        '
        'PoweredACCALogo
        '
        Me.PoweredACCALogo.Image = My.Resources.Resources.PoweredbyACCAManualJ
        Me.PoweredACCALogo.Location = New System.Drawing.Point(19, 22)
        Me.PoweredACCALogo.Name = "PoweredACCALogo"
        Me.PoweredACCALogo.Size = New System.Drawing.Size(133, 133)
        Me.PoweredACCALogo.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.PoweredACCALogo.TabIndex = 1
        Me.PoweredACCALogo.TabStop = False
        '
        'lblMJ8Powered
        '
        Me.lblMJ8Powered.BackgroundStyle.Class = ""
        Me.lblMJ8Powered.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.lblMJ8Powered.Font = New System.Drawing.Font("Segoe UI", 9.45!)
        Me.lblMJ8Powered.ForeColor = System.Drawing.Color.Black
        Me.lblMJ8Powered.Location = New System.Drawing.Point(160, 0)
        Me.lblMJ8Powered.Margin = New System.Windows.Forms.Padding(0)
        Me.lblMJ8Powered.Name = "lblMJ8Powered"
        Me.lblMJ8Powered.PaddingBottom = 10
        Me.lblMJ8Powered.PaddingLeft = 10
        Me.lblMJ8Powered.PaddingRight = 12
        Me.lblMJ8Powered.PaddingTop = 20
        Me.lblMJ8Powered.Size = New System.Drawing.Size(250, 179)
        Me.lblMJ8Powered.TabIndex = 0
        Me.lblMJ8Powered.Text = resources.GetString("lblMJ8Powered.Text")
        Me.lblMJ8Powered.TextLineAlignment = System.Drawing.StringAlignment.Near
        Me.lblMJ8Powered.WordWrap = True
        '
        'accaHeadingShadow
        '
        Me.accaHeadingShadow.CanvasColor = System.Drawing.SystemColors.Control
        Me.accaHeadingShadow.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.accaHeadingShadow.Controls.Add(Me.accaHeading)
        Me.accaHeadingShadow.Dock = System.Windows.Forms.DockStyle.Top
        Me.accaHeadingShadow.Location = New System.Drawing.Point(10, 5)
        Me.accaHeadingShadow.Name = "accaHeadingShadow"
        Me.accaHeadingShadow.Padding = New System.Windows.Forms.Padding(2)
        Me.accaHeadingShadow.Size = New System.Drawing.Size(424, 45)
        Me.accaHeadingShadow.Style.BackColor1.Color = System.Drawing.Color.DarkGray
        Me.accaHeadingShadow.Style.BackColor2.Color = System.Drawing.Color.DarkGray
        Me.accaHeadingShadow.Style.Border = DevComponents.DotNetBar.eBorderType.SingleLine
        Me.accaHeadingShadow.Style.BorderColor.Color = System.Drawing.Color.White
        Me.accaHeadingShadow.Style.CornerDiameter = 3
        Me.accaHeadingShadow.Style.CornerType = DevComponents.DotNetBar.eCornerType.Rounded
        Me.accaHeadingShadow.Style.Font = New System.Drawing.Font("Segoe UI", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.accaHeadingShadow.Style.ForeColor.Color = System.Drawing.Color.Black
        Me.accaHeadingShadow.Style.MarginLeft = 60
        Me.accaHeadingShadow.TabIndex = 50
        '
        'MJ8PoweredPanelExShadow
        '
        Me.MJ8PoweredPanelExShadow.CanvasColor = System.Drawing.SystemColors.Control
        Me.MJ8PoweredPanelExShadow.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.MJ8PoweredPanelExShadow.Controls.Add(Me.MJ8PoweredPanelEx)
        Me.MJ8PoweredPanelExShadow.Dock = System.Windows.Forms.DockStyle.Top
        Me.MJ8PoweredPanelExShadow.Location = New System.Drawing.Point(10, 50)
        Me.MJ8PoweredPanelExShadow.Name = "MJ8PoweredPanelExShadow"
        Me.MJ8PoweredPanelExShadow.Padding = New System.Windows.Forms.Padding(2, 1, 2, 2)
        Me.MJ8PoweredPanelExShadow.Size = New System.Drawing.Size(424, 194)
        Me.MJ8PoweredPanelExShadow.Style.BackColor1.Color = System.Drawing.Color.DarkGray
        Me.MJ8PoweredPanelExShadow.Style.BackColor2.Color = System.Drawing.Color.DarkGray
        Me.MJ8PoweredPanelExShadow.Style.Border = DevComponents.DotNetBar.eBorderType.SingleLine
        Me.MJ8PoweredPanelExShadow.Style.BorderColor.Color = System.Drawing.Color.White
        Me.MJ8PoweredPanelExShadow.Style.CornerDiameter = 3
        Me.MJ8PoweredPanelExShadow.Style.CornerType = DevComponents.DotNetBar.eCornerType.Rounded
        Me.MJ8PoweredPanelExShadow.Style.Font = New System.Drawing.Font("Segoe UI", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MJ8PoweredPanelExShadow.Style.ForeColor.Color = System.Drawing.Color.Black
        Me.MJ8PoweredPanelExShadow.Style.MarginLeft = 60
        Me.MJ8PoweredPanelExShadow.TabIndex = 51
        '
        'HeatlossMethodsPanelShadow
        '
        Me.HeatlossMethodsPanelShadow.CanvasColor = System.Drawing.SystemColors.Control
        Me.HeatlossMethodsPanelShadow.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.HeatlossMethodsPanelShadow.Controls.Add(Me.HeatlossMethodsPanel)
        Me.HeatlossMethodsPanelShadow.Dock = System.Windows.Forms.DockStyle.Top
        Me.HeatlossMethodsPanelShadow.Location = New System.Drawing.Point(0, 0)
        Me.HeatlossMethodsPanelShadow.Name = "HeatlossMethodsPanelShadow"
        Me.HeatlossMethodsPanelShadow.Size = New System.Drawing.Size(444, 111)
        Me.HeatlossMethodsPanelShadow.Style.BackColor1.Color = System.Drawing.Color.DarkGray
        Me.HeatlossMethodsPanelShadow.Style.BackColor2.Color = System.Drawing.Color.DarkGray
        Me.HeatlossMethodsPanelShadow.Style.Border = DevComponents.DotNetBar.eBorderType.SingleLine
        Me.HeatlossMethodsPanelShadow.Style.BorderColor.Color = System.Drawing.Color.White
        Me.HeatlossMethodsPanelShadow.Style.CornerDiameter = 3
        Me.HeatlossMethodsPanelShadow.Style.CornerType = DevComponents.DotNetBar.eCornerType.Rounded
        Me.HeatlossMethodsPanelShadow.Style.Font = New System.Drawing.Font("Segoe UI", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.HeatlossMethodsPanelShadow.Style.ForeColor.Color = System.Drawing.Color.Black
        Me.HeatlossMethodsPanelShadow.Style.MarginLeft = 60
        Me.HeatlossMethodsPanelShadow.TabIndex = 49
        '
        'HeatlossMethodsPanel
        '
        '
        '
        '
        Me.HeatlossMethodsPanel.BackgroundStyle.BackColor = System.Drawing.Color.White
        Me.HeatlossMethodsPanel.BackgroundStyle.BorderBottomWidth = 1
        Me.HeatlossMethodsPanel.BackgroundStyle.BorderColor = System.Drawing.Color.White
        Me.HeatlossMethodsPanel.BackgroundStyle.BorderLeftWidth = 1
        Me.HeatlossMethodsPanel.BackgroundStyle.BorderRightWidth = 1
        Me.HeatlossMethodsPanel.BackgroundStyle.BorderTopWidth = 1
        Me.HeatlossMethodsPanel.BackgroundStyle.Class = ""
        Me.HeatlossMethodsPanel.BackgroundStyle.CornerDiameter = 3
        Me.HeatlossMethodsPanel.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Rounded
        Me.HeatlossMethodsPanel.BackgroundStyle.PaddingBottom = 1
        Me.HeatlossMethodsPanel.BackgroundStyle.PaddingLeft = 1
        Me.HeatlossMethodsPanel.BackgroundStyle.PaddingRight = 1
        Me.HeatlossMethodsPanel.BackgroundStyle.PaddingTop = 1
        Me.HeatlossMethodsPanel.ContainerControlProcessDialogKey = True
        Me.HeatlossMethodsPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.HeatlossMethodsPanel.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.HeatlossMethodsPanel.LayoutOrientation = DevComponents.DotNetBar.eOrientation.Vertical
        Me.HeatlossMethodsPanel.LicenseKey = "YOUR-DOTNETBAR-LICENSE-KEY"
        Me.HeatlossMethodsPanel.Location = New System.Drawing.Point(0, 0)
        Me.HeatlossMethodsPanel.Margin = New System.Windows.Forms.Padding(0)
        Me.HeatlossMethodsPanel.Name = "HeatlossMethodsPanel"
        Me.HeatlossMethodsPanel.Size = New System.Drawing.Size(444, 111)
        Me.HeatlossMethodsPanel.TabIndex = 44
        Me.HeatlossMethodsPanel.Text = "ItemPanel2"
        '
        'Panel1
        '
        Me.Panel1.AutoSize = True
        Me.Panel1.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.Panel1.Controls.Add(Me.HeatlossMethodsPanelShadow)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(444, 111)
        Me.Panel1.TabIndex = 52
        '
        'Panel2
        '
        Me.Panel2.AutoSize = True
        Me.Panel2.Controls.Add(Me.MJ8PoweredPanelExShadow)
        Me.Panel2.Controls.Add(Me.accaHeadingShadow)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel2.Location = New System.Drawing.Point(0, 111)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Padding = New System.Windows.Forms.Padding(10, 5, 10, 0)
        Me.Panel2.Size = New System.Drawing.Size(444, 244)
        Me.Panel2.TabIndex = 53
        '
        'LoopCADMainMenu_CalculationMethods
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoSize = True
        Me.BackColor = System.Drawing.Color.White
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.Panel1)
        Me.Name = "LoopCADMainMenu_CalculationMethods"
        Me.Size = New System.Drawing.Size(444, 364)
        Me.accaHeading.ResumeLayout(False)
        CType(Me.PictureBox4, System.ComponentModel.ISupportInitialize).EndInit()
        Me.MJ8PoweredPanelEx.ResumeLayout(False)
        Me.MJ8PoweredPanelEx.PerformLayout()
        CType(Me.PoweredACCALogo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.accaHeadingShadow.ResumeLayout(False)
        Me.MJ8PoweredPanelExShadow.ResumeLayout(False)
        Me.HeatlossMethodsPanelShadow.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.Panel2.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents accaHeading As DevComponents.DotNetBar.PanelEx
    Friend WithEvents PictureBox4 As System.Windows.Forms.PictureBox
    Friend WithEvents MJ8PoweredPanelEx As DevComponents.DotNetBar.PanelEx
    Friend WithEvents PoweredACCALogo As System.Windows.Forms.PictureBox
    Friend WithEvents lblMJ8Powered As DevComponents.DotNetBar.LabelX
    Friend WithEvents accaHeadingShadow As DevComponents.DotNetBar.PanelEx
    Friend WithEvents MJ8PoweredPanelExShadow As DevComponents.DotNetBar.PanelEx
    Friend WithEvents HeatlossMethodsPanelShadow As DevComponents.DotNetBar.PanelEx
    Friend WithEvents HeatlossMethodsPanel As DevComponents.DotNetBar.ItemPanel
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
End Class
