<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CircuitDrawingTools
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(CircuitDrawingTools))
        Me.CircuitToolsPanel = New DevComponents.DotNetBar.ItemPanel()
        Me.LabelItem3 = New DevComponents.DotNetBar.LabelItem()
        Me.AddManifoldButton = New DevComponents.DotNetBar.ButtonItem()
        Me.ConnetToManifoldButton = New DevComponents.DotNetBar.ButtonItem()
        Me.LabelItem4 = New DevComponents.DotNetBar.LabelItem()
        Me.CircuitEntryButton = New DevComponents.DotNetBar.ButtonItem()
        Me.DrawArea = New DevComponents.DotNetBar.ButtonItem()
        Me.EditCircuitAreasButton = New DevComponents.DotNetBar.ButtonItem()
        Me.RotateButton = New DevComponents.DotNetBar.ButtonItem()
        Me.RotateCWButton = New DevComponents.DotNetBar.ButtonItem()
        Me.RotateCCWButton = New DevComponents.DotNetBar.ButtonItem()
        Me.MirrorButton = New DevComponents.DotNetBar.ButtonItem()
        Me.LayoutGalleryButton = New DevComponents.DotNetBar.ButtonItem()
        Me.LayoutSettingsButton = New DevComponents.DotNetBar.ButtonItem()
        Me.RefreshButton = New DevComponents.DotNetBar.ButtonItem()
        Me.OtherToolsButton = New DevComponents.DotNetBar.ButtonItem()
        Me.InsertCircuitAreaJog = New DevComponents.DotNetBar.ButtonItem()
        Me.CircuitFlowButton = New DevComponents.DotNetBar.ButtonItem()
        Me.LabelItem5 = New DevComponents.DotNetBar.LabelItem()
        Me.ItemContainer1 = New DevComponents.DotNetBar.ItemContainer()
        Me.SpacingComboBox = New DevComponents.DotNetBar.ComboBoxItem()
        Me.UnitsLabel = New DevComponents.DotNetBar.LabelItem()
        Me.DrawCircuitButton = New DevComponents.DotNetBar.ButtonItem()
        Me.CounterflowButtonItem1 = New DevComponents.DotNetBar.ButtonItem()
        Me.DrawCircuitGroup = New DevComponents.DotNetBar.ButtonItem()
        Me.LabelItem6 = New DevComponents.DotNetBar.LabelItem()
        Me.MultipleCircuitsButton = New DevComponents.DotNetBar.ButtonItem()
        Me.ClearRoomButton = New DevComponents.DotNetBar.ButtonItem()
        Me.CircuitReserveButton = New DevComponents.DotNetBar.ButtonItem()
        Me.CalculateButton = New DevComponents.DotNetBar.ButtonItem()
        Me.DrawRoomButton = New DevComponents.DotNetBar.ButtonItem()
        Me.DrawJoistPairButton = New DevComponents.DotNetBar.ButtonItem()
        Me.BelderioHelpProvider1 = New Belderio.UI.BelderioHelpProvider()
        Me.DrawBelowFloorButton = New DevComponents.DotNetBar.ButtonItem()
        Me.SuspendLayout()
        '
        'CircuitToolsPanel
        '
        Me.CircuitToolsPanel.AutoScroll = True
        '
        '
        '
        Me.CircuitToolsPanel.BackgroundStyle.BackColor = System.Drawing.Color.White
        Me.CircuitToolsPanel.BackgroundStyle.BorderBottom = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.CircuitToolsPanel.BackgroundStyle.BorderBottomWidth = 1
        Me.CircuitToolsPanel.BackgroundStyle.BorderColor = System.Drawing.Color.FromArgb(CType(CType(127, Byte), Integer), CType(CType(157, Byte), Integer), CType(CType(185, Byte), Integer))
        Me.CircuitToolsPanel.BackgroundStyle.BorderLeft = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.CircuitToolsPanel.BackgroundStyle.BorderLeftWidth = 1
        Me.CircuitToolsPanel.BackgroundStyle.BorderRight = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.CircuitToolsPanel.BackgroundStyle.BorderRightWidth = 1
        Me.CircuitToolsPanel.BackgroundStyle.BorderTop = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.CircuitToolsPanel.BackgroundStyle.BorderTopWidth = 1
        Me.CircuitToolsPanel.BackgroundStyle.Class = ""
        Me.CircuitToolsPanel.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.CircuitToolsPanel.BackgroundStyle.PaddingBottom = 1
        Me.CircuitToolsPanel.BackgroundStyle.PaddingLeft = 1
        Me.CircuitToolsPanel.BackgroundStyle.PaddingRight = 1
        Me.CircuitToolsPanel.BackgroundStyle.PaddingTop = 1
        Me.CircuitToolsPanel.ContainerControlProcessDialogKey = True
        Me.CircuitToolsPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.CircuitToolsPanel.FadeEffect = False
        Me.BelderioHelpProvider1.SetHelpNavigator(Me.CircuitToolsPanel, System.Windows.Forms.HelpNavigator.Topic)
        Me.CircuitToolsPanel.Items.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.LabelItem3, Me.AddManifoldButton, Me.ConnetToManifoldButton, Me.LabelItem4, Me.CircuitEntryButton, Me.DrawArea, Me.EditCircuitAreasButton, Me.RotateButton, Me.LayoutGalleryButton, Me.LayoutSettingsButton, Me.RefreshButton, Me.OtherToolsButton, Me.LabelItem5, Me.ItemContainer1, Me.DrawCircuitButton, Me.CounterflowButtonItem1, Me.DrawCircuitGroup, Me.LabelItem6, Me.MultipleCircuitsButton, Me.ClearRoomButton, Me.CircuitReserveButton, Me.CalculateButton, Me.DrawRoomButton, Me.DrawJoistPairButton})
        Me.CircuitToolsPanel.LayoutOrientation = DevComponents.DotNetBar.eOrientation.Vertical
        Me.CircuitToolsPanel.LicenseKey = "F962CEC7-CD8F-4911-A9E9-CAB39962FC1F"
        Me.CircuitToolsPanel.Location = New System.Drawing.Point(0, 0)
        Me.CircuitToolsPanel.Name = "CircuitToolsPanel"
        Me.BelderioHelpProvider1.SetShowHelp(Me.CircuitToolsPanel, True)
        Me.CircuitToolsPanel.Size = New System.Drawing.Size(362, 720)
        Me.CircuitToolsPanel.TabIndex = 1
        Me.CircuitToolsPanel.Text = "ItemPanel2"
        '
        'LabelItem3
        '
        Me.LabelItem3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelItem3.ForeColor = System.Drawing.Color.Gray
        Me.LabelItem3.Name = "LabelItem3"
        Me.LabelItem3.PaddingBottom = 5
        Me.LabelItem3.Text = "Manifolds"
        '
        'AddManifoldButton
        '
        Me.AddManifoldButton.BeginGroup = True
        Me.AddManifoldButton.ButtonStyle = DevComponents.DotNetBar.eButtonStyle.ImageAndText
        Me.AddManifoldButton.Image = Global.Belderio.LoopCAD.ToolIcons.ADDMANIFOLD
        Me.AddManifoldButton.ImagePaddingHorizontal = 25
        Me.AddManifoldButton.Name = "AddManifoldButton"
        Me.AddManifoldButton.Text = "Manifold"
        '
        'ConnetToManifoldButton
        '
        Me.ConnetToManifoldButton.ButtonStyle = DevComponents.DotNetBar.eButtonStyle.ImageAndText
        Me.ConnetToManifoldButton.Image = Global.Belderio.LoopCAD.ToolIcons.ConnectToManifold
        Me.ConnetToManifoldButton.ImagePaddingHorizontal = 25
        Me.ConnetToManifoldButton.Name = "ConnetToManifoldButton"
        Me.ConnetToManifoldButton.Text = "Connect To Manifold"
        '
        'LabelItem4
        '
        Me.LabelItem4.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelItem4.ForeColor = System.Drawing.Color.Gray
        Me.LabelItem4.Name = "LabelItem4"
        Me.LabelItem4.PaddingBottom = 5
        Me.LabelItem4.Text = "Automatic Circuits"
        '
        'CircuitEntryButton
        '
        Me.CircuitEntryButton.BeginGroup = True
        Me.CircuitEntryButton.ButtonStyle = DevComponents.DotNetBar.eButtonStyle.ImageAndText
        Me.CircuitEntryButton.Image = Global.Belderio.LoopCAD.ToolIcons.id_defineentryvector
        Me.CircuitEntryButton.ImagePaddingHorizontal = 25
        Me.CircuitEntryButton.Name = "CircuitEntryButton"
        Me.CircuitEntryButton.Text = "Circuit Entry"
        '
        'DrawArea
        '
        Me.DrawArea.ButtonStyle = DevComponents.DotNetBar.eButtonStyle.ImageAndText
        Me.DrawArea.Image = Global.Belderio.LoopCAD.ToolIcons.DrawCircuitArea
        Me.DrawArea.ImagePaddingHorizontal = 25
        Me.DrawArea.Name = "DrawArea"
        Me.DrawArea.Text = "Draw/Split Circuit Area"
        Me.DrawArea.Tooltip = "Draw a circuit area or split an existing room into multiple circuit areas"
        '
        'EditCircuitAreasButton
        '
        Me.EditCircuitAreasButton.ButtonStyle = DevComponents.DotNetBar.eButtonStyle.ImageAndText
        Me.EditCircuitAreasButton.Image = Global.Belderio.LoopCAD.ToolIcons.Edit_Circuit_Areas_V2
        Me.EditCircuitAreasButton.ImagePaddingHorizontal = 25
        Me.EditCircuitAreasButton.Name = "EditCircuitAreasButton"
        Me.EditCircuitAreasButton.Text = "Edit Circuit Areas"
        Me.EditCircuitAreasButton.Tooltip = "Disables circuits selection to make editing Circuit Areas easier"
        '
        'RotateButton
        '
        Me.RotateButton.AutoExpandOnClick = True
        Me.RotateButton.ButtonStyle = DevComponents.DotNetBar.eButtonStyle.ImageAndText
        Me.RotateButton.Image = Global.Belderio.LoopCAD.ToolIcons.RotateClockwise
        Me.RotateButton.ImagePaddingHorizontal = 25
        Me.RotateButton.Name = "RotateButton"
        Me.RotateButton.PopupSide = DevComponents.DotNetBar.ePopupSide.Right
        Me.RotateButton.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.RotateCWButton, Me.RotateCCWButton, Me.MirrorButton})
        Me.RotateButton.Text = "Rotate"
        '
        'RotateCWButton
        '
        Me.RotateCWButton.Image = Global.Belderio.LoopCAD.ToolIcons.RotateClockwise
        Me.RotateCWButton.Name = "RotateCWButton"
        Me.RotateCWButton.Text = "Clockwise"
        '
        'RotateCCWButton
        '
        Me.RotateCCWButton.Image = Global.Belderio.LoopCAD.ToolIcons.RotateCounterClockwise
        Me.RotateCCWButton.Name = "RotateCCWButton"
        Me.RotateCCWButton.Text = "Counter-Clockwise"
        '
        'MirrorButton
        '
        Me.MirrorButton.Image = Global.Belderio.LoopCAD.ToolIcons.MirrorButton
        Me.MirrorButton.Name = "MirrorButton"
        Me.MirrorButton.Text = "Mirror"
        '
        'LayoutGalleryButton
        '
        Me.LayoutGalleryButton.ButtonStyle = DevComponents.DotNetBar.eButtonStyle.ImageAndText
        Me.LayoutGalleryButton.Image = Global.Belderio.LoopCAD.ToolIcons.gallery
        Me.LayoutGalleryButton.ImagePaddingHorizontal = 25
        Me.LayoutGalleryButton.Name = "LayoutGalleryButton"
        Me.LayoutGalleryButton.Text = "Layout Gallery"
        '
        'LayoutSettingsButton
        '
        Me.LayoutSettingsButton.ButtonStyle = DevComponents.DotNetBar.eButtonStyle.ImageAndText
        Me.LayoutSettingsButton.Image = Global.Belderio.LoopCAD.ToolIcons.CircuitSettings
        Me.LayoutSettingsButton.ImagePaddingHorizontal = 25
        Me.LayoutSettingsButton.Name = "LayoutSettingsButton"
        Me.LayoutSettingsButton.Text = "Circuit Settings"
        '
        'RefreshButton
        '
        Me.RefreshButton.ButtonStyle = DevComponents.DotNetBar.eButtonStyle.ImageAndText
        Me.RefreshButton.Image = Global.Belderio.LoopCAD.ToolIcons.Refresh
        Me.RefreshButton.ImagePaddingHorizontal = 25
        Me.RefreshButton.Name = "RefreshButton"
        Me.RefreshButton.Text = "Refresh"
        '
        'OtherToolsButton
        '
        Me.OtherToolsButton.AutoExpandOnClick = True
        Me.OtherToolsButton.ButtonStyle = DevComponents.DotNetBar.eButtonStyle.ImageAndText
        Me.OtherToolsButton.Image = CType(resources.GetObject("OtherToolsButton.Image"), System.Drawing.Image)
        Me.OtherToolsButton.ImagePaddingHorizontal = 25
        Me.OtherToolsButton.Name = "OtherToolsButton"
        Me.OtherToolsButton.PopupSide = DevComponents.DotNetBar.ePopupSide.Right
        Me.OtherToolsButton.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.InsertCircuitAreaJog, Me.CircuitFlowButton, Me.DrawBelowFloorButton})
        Me.OtherToolsButton.Text = "More Tools"
        '
        'InsertCircuitAreaJog
        '
        Me.InsertCircuitAreaJog.ButtonStyle = DevComponents.DotNetBar.eButtonStyle.ImageAndText
        Me.InsertCircuitAreaJog.Image = Global.Belderio.LoopCAD.ToolIcons.InsertCircuitAreaJog
        Me.InsertCircuitAreaJog.Name = "InsertCircuitAreaJog"
        Me.InsertCircuitAreaJog.Text = "Insert Circuit Area Jog"
        Me.InsertCircuitAreaJog.Tooltip = "Insert a jog or offset on a Circuit Area boundary"
        '
        'CircuitFlowButton
        '
        Me.CircuitFlowButton.Image = Global.Belderio.LoopCAD.ToolIcons.AutoSetFlowDirection
        Me.CircuitFlowButton.Name = "CircuitFlowButton"
        Me.CircuitFlowButton.Text = "Auto Set Flow Direction"
        Me.CircuitFlowButton.Tooltip = "Set the flow direction of circuits on the floorplan to heat exterior walls"
        '
        'LabelItem5
        '
        Me.LabelItem5.BorderSide = DevComponents.DotNetBar.eBorderSide.Bottom
        Me.LabelItem5.BorderType = DevComponents.DotNetBar.eBorderType.Etched
        Me.LabelItem5.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelItem5.ForeColor = System.Drawing.Color.Gray
        Me.LabelItem5.Name = "LabelItem5"
        Me.LabelItem5.PaddingBottom = 5
        Me.LabelItem5.Text = "Freehand Circuits"
        '
        'ItemContainer1
        '
        Me.ItemContainer1.BackgroundStyle.Class = ""
        Me.ItemContainer1.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.ItemContainer1.Name = "ItemContainer1"
        Me.ItemContainer1.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.SpacingComboBox, Me.UnitsLabel})
        '
        'SpacingComboBox
        '
        Me.SpacingComboBox.AlwaysShowCaption = True
        Me.SpacingComboBox.BeginGroup = True
        Me.SpacingComboBox.Caption = "   Spacing:"
        Me.SpacingComboBox.ComboWidth = 100
        Me.SpacingComboBox.DropDownHeight = 106
        Me.SpacingComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDown
        Me.SpacingComboBox.DropDownWidth = 100
        Me.SpacingComboBox.ItemHeight = 14
        Me.SpacingComboBox.Name = "SpacingComboBox"
        Me.SpacingComboBox.PreventEnterBeep = True
        '
        'UnitsLabel
        '
        Me.UnitsLabel.Name = "UnitsLabel"
        Me.UnitsLabel.Text = "<units>"
        '
        'DrawCircuitButton
        '
        Me.DrawCircuitButton.ButtonStyle = DevComponents.DotNetBar.eButtonStyle.ImageAndText
        Me.DrawCircuitButton.Image = Global.Belderio.LoopCAD.ToolIcons.DrawCircuit
        Me.DrawCircuitButton.ImagePaddingHorizontal = 25
        Me.DrawCircuitButton.Name = "DrawCircuitButton"
        Me.DrawCircuitButton.Text = "Freehand Circuit"
        '
        'CounterflowButtonItem1
        '
        Me.CounterflowButtonItem1.ButtonStyle = DevComponents.DotNetBar.eButtonStyle.ImageAndText
        Me.CounterflowButtonItem1.Image = Global.Belderio.LoopCAD.ToolIcons.DefineCounterflowCircuit
        Me.CounterflowButtonItem1.ImagePaddingHorizontal = 25
        Me.CounterflowButtonItem1.Name = "CounterflowButtonItem1"
        Me.CounterflowButtonItem1.Text = "Freehand Counterflow Circuit"
        '
        'DrawCircuitGroup
        '
        Me.DrawCircuitGroup.ButtonStyle = DevComponents.DotNetBar.eButtonStyle.ImageAndText
        Me.DrawCircuitGroup.Image = Global.Belderio.LoopCAD.ToolIcons.DefineCircuitGroup
        Me.DrawCircuitGroup.ImagePaddingHorizontal = 25
        Me.DrawCircuitGroup.Name = "DrawCircuitGroup"
        Me.DrawCircuitGroup.Text = "Circuit Group"
        '
        'LabelItem6
        '
        Me.LabelItem6.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelItem6.ForeColor = System.Drawing.Color.Gray
        Me.LabelItem6.Name = "LabelItem6"
        Me.LabelItem6.PaddingBottom = 5
        Me.LabelItem6.Text = "Other Tools"
        '
        'MultipleCircuitsButton
        '
        Me.MultipleCircuitsButton.AutoExpandOnClick = True
        Me.MultipleCircuitsButton.ButtonStyle = DevComponents.DotNetBar.eButtonStyle.ImageAndText
        Me.MultipleCircuitsButton.Image = Global.Belderio.LoopCAD.ToolIcons.DefineCircuitGroup
        Me.MultipleCircuitsButton.ImagePaddingHorizontal = 25
        Me.MultipleCircuitsButton.Name = "MultipleCircuitsButton"
        Me.MultipleCircuitsButton.PopupSide = DevComponents.DotNetBar.ePopupSide.Right
        Me.MultipleCircuitsButton.Text = "Multiple Circuits"
        Me.MultipleCircuitsButton.Visible = False
        '
        'ClearRoomButton
        '
        Me.ClearRoomButton.BeginGroup = True
        Me.ClearRoomButton.ButtonStyle = DevComponents.DotNetBar.eButtonStyle.ImageAndText
        Me.ClearRoomButton.Image = Global.Belderio.LoopCAD.ToolIcons.DeleteAutomaticLoops
        Me.ClearRoomButton.ImagePaddingHorizontal = 25
        Me.ClearRoomButton.Name = "ClearRoomButton"
        Me.ClearRoomButton.Text = "Clear Room"
        '
        'CircuitReserveButton
        '
        Me.CircuitReserveButton.ButtonStyle = DevComponents.DotNetBar.eButtonStyle.ImageAndText
        Me.CircuitReserveButton.Image = Global.Belderio.LoopCAD.ToolIcons.AddCircuitReserve
        Me.CircuitReserveButton.ImagePaddingHorizontal = 25
        Me.CircuitReserveButton.Name = "CircuitReserveButton"
        Me.CircuitReserveButton.Text = "Circuit Reserve"
        '
        'CalculateButton
        '
        Me.CalculateButton.ButtonStyle = DevComponents.DotNetBar.eButtonStyle.ImageAndText
        Me.CalculateButton.Image = CType(resources.GetObject("CalculateButton.Image"), System.Drawing.Image)
        Me.CalculateButton.ImagePaddingHorizontal = 25
        Me.CalculateButton.Name = "CalculateButton"
        Me.CalculateButton.Text = "Update Calculations"
        '
        'DrawRoomButton
        '
        Me.DrawRoomButton.Name = "DrawRoomButton"
        Me.DrawRoomButton.Text = "Draw Room"
        Me.DrawRoomButton.Visible = False
        '
        'DrawJoistPairButton
        '
        Me.DrawJoistPairButton.Name = "DrawJoistPairButton"
        Me.DrawJoistPairButton.Text = "Draw Joist Pair"
        Me.DrawJoistPairButton.Visible = False
        '
        'DrawBelowFloorButton
        '
        Me.DrawBelowFloorButton.Image = Global.Belderio.LoopCAD.ToolIcons.DrawCircuitBelowFloor
        Me.DrawBelowFloorButton.Name = "DrawBelowFloorButton"
        Me.DrawBelowFloorButton.Text = "Draw Circuit Below Floor"
        '
        'CircuitDrawingTools
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.CircuitToolsPanel)
        Me.Name = "CircuitDrawingTools"
        Me.Size = New System.Drawing.Size(362, 720)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents CircuitToolsPanel As DevComponents.DotNetBar.ItemPanel
    Friend WithEvents SpacingComboBox As DevComponents.DotNetBar.ComboBoxItem
    Friend WithEvents AddManifoldButton As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents CircuitReserveButton As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents CircuitEntryButton As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents DrawCircuitButton As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents DrawCircuitGroup As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents MoreToolsButton As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents LayoutSettingsButton As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents RefreshButton As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ClearRoomButton As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents CalculateButton As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents DrawArea As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents DrawRoomButton As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents DrawJoistPairButton As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents LabelItem3 As DevComponents.DotNetBar.LabelItem
    Friend WithEvents LabelItem4 As DevComponents.DotNetBar.LabelItem
    Friend WithEvents LabelItem5 As DevComponents.DotNetBar.LabelItem
    Friend WithEvents LabelItem6 As DevComponents.DotNetBar.LabelItem
    Friend WithEvents ItemContainer1 As DevComponents.DotNetBar.ItemContainer
    Friend WithEvents UnitsLabel As DevComponents.DotNetBar.LabelItem
    Friend WithEvents BelderioHelpProvider1 As UI.BelderioHelpProvider
    Friend WithEvents ConnetToManifoldButton As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents LayoutGalleryButton As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents CounterflowButtonItem1 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents OtherToolsButton As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents RotateButton As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents RotateCWButton As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents RotateCCWButton As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents MirrorButton As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents EditCircuitAreasButton As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents MultipleCircuitsButton As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents CircuitFlowButton As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents InsertCircuitAreaJog As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents DrawBelowFloorButton As DevComponents.DotNetBar.ButtonItem
End Class
