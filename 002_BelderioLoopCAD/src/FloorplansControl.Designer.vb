<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FloorplansControl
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
        Me.FlowLayoutPanel = New System.Windows.Forms.FlowLayoutPanel()
        Me.AddFloorplanButton = New System.Windows.Forms.Button()
        Me.AddSnowMeltButton = New System.Windows.Forms.Button()
        Me.BelderioHelpProvider1 = New Belderio.UI.BelderioHelpProvider()
        Me.SuspendLayout()
        '
        'FlowLayoutPanel
        '
        Me.FlowLayoutPanel.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or (System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right)), System.Windows.Forms.AnchorStyles)
        Me.FlowLayoutPanel.AutoScroll = True
        Me.FlowLayoutPanel.FlowDirection = System.Windows.Forms.FlowDirection.TopDown
        Me.FlowLayoutPanel.Location = New System.Drawing.Point(3, 32)
        Me.FlowLayoutPanel.Name = "FlowLayoutPanel"
        Me.FlowLayoutPanel.Size = New System.Drawing.Size(918, 527)
        Me.FlowLayoutPanel.TabIndex = 20
        Me.FlowLayoutPanel.WrapContents = False
        '
        'AddFloorplanButton
        '
        Me.AddFloorplanButton.Location = New System.Drawing.Point(606, 3)
        Me.AddFloorplanButton.Name = "AddFloorplanButton"
        Me.AddFloorplanButton.Size = New System.Drawing.Size(130, 23)
        Me.AddFloorplanButton.TabIndex = 0
        Me.AddFloorplanButton.Text = "Add New Floorplan"
        Me.AddFloorplanButton.UseVisualStyleBackColor = True
        '
        'AddSnowMeltButton
        '
        Me.AddSnowMeltButton.Location = New System.Drawing.Point(140, 3)
        Me.AddSnowMeltButton.Name = "AddSnowMeltButton"
        Me.AddSnowMeltButton.Size = New System.Drawing.Size(130, 23)
        Me.AddSnowMeltButton.TabIndex = 10
        Me.AddSnowMeltButton.Text = "Add New Snow Melt"
        Me.AddSnowMeltButton.UseVisualStyleBackColor = True
        Me.AddSnowMeltButton.Visible = False
        '
        'FloorplansControl
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.AddSnowMeltButton)
        Me.Controls.Add(Me.AddFloorplanButton)
        Me.Controls.Add(Me.FlowLayoutPanel)
        Me.BelderioHelpProvider1.SetHelpKeyword(Me, "RadiantHeating/Project_Settings_RH.htm")
        Me.BelderioHelpProvider1.SetHelpNavigator(Me, System.Windows.Forms.HelpNavigator.Topic)
        Me.Name = "FloorplansControl"
        Me.BelderioHelpProvider1.SetShowHelp(Me, True)
        Me.Size = New System.Drawing.Size(921, 562)
        Me.ResumeLayout(False)

    End Sub

  Friend WithEvents FlowLayoutPanel As System.Windows.Forms.FlowLayoutPanel
  Friend WithEvents AddFloorplanButton As Button
    Friend WithEvents AddSnowMeltButton As Button
    Friend WithEvents BelderioHelpProvider1 As Belderio.UI.BelderioHelpProvider
End Class
