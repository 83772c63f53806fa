Namespace ManualD.Fittings.Defaults
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class DefaultDuctFittingSelectionControl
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
        Me.SupplyReturnTabContainer = New System.Windows.Forms.TabControl()
        Me.SupplyDuctFittingsTab = New System.Windows.Forms.TabPage()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.LabelRectangularDuctsTitle = New DevComponents.DotNetBar.LabelX()
        Me.DefaultSupplyBootRoundControl = New Belderio.Duct.UI.ManualD.Fittings.Defaults.SelectedDuctFittingControl()
        Me.LabelRoundDuctsTitle = New DevComponents.DotNetBar.LabelX()
        Me.DefaultSupplyBootRectangularControl = New Belderio.Duct.UI.ManualD.Fittings.Defaults.SelectedDuctFittingControl()
        Me.DefaultSupplyAirHandlerRectangularControl = New Belderio.Duct.UI.ManualD.Fittings.Defaults.SelectedDuctFittingControl()
        Me.DefaultSupplyAirHandlerRoundControl = New Belderio.Duct.UI.ManualD.Fittings.Defaults.SelectedDuctFittingControl()
        Me.DefaultSupplyBranchRectangularControl = New Belderio.Duct.UI.ManualD.Fittings.Defaults.SelectedDuctFittingControl()
        Me.DefaultSupplyBranchRoundControl = New Belderio.Duct.UI.ManualD.Fittings.Defaults.SelectedDuctFittingControl()
        Me.DefaultSupplyTakeOffRectangularControl = New Belderio.Duct.UI.ManualD.Fittings.Defaults.SelectedDuctFittingControl()
        Me.DefaultSupplyTakeoffRoundControl = New Belderio.Duct.UI.ManualD.Fittings.Defaults.SelectedDuctFittingControl()
        Me.DefaultSupplyElbowRectangularControl = New Belderio.Duct.UI.ManualD.Fittings.Defaults.SelectedDuctFittingControl()
        Me.DefaultSupplyElbowRoundControl = New Belderio.Duct.UI.ManualD.Fittings.Defaults.SelectedDuctFittingControl()
        Me.ReturnDuctFittings = New System.Windows.Forms.TabPage()
        Me.TableLayoutPanel2 = New System.Windows.Forms.TableLayoutPanel()
        Me.LabelX1 = New DevComponents.DotNetBar.LabelX()
        Me.DefaultReturnBootRoundControl = New Belderio.Duct.UI.ManualD.Fittings.Defaults.SelectedDuctFittingControl()
        Me.LabelX2 = New DevComponents.DotNetBar.LabelX()
        Me.DefaultReturnBootRectangularControl = New Belderio.Duct.UI.ManualD.Fittings.Defaults.SelectedDuctFittingControl()
        Me.DefaultReturnAirHandlerRectangularControl = New Belderio.Duct.UI.ManualD.Fittings.Defaults.SelectedDuctFittingControl()
        Me.DefaultReturnAirHandlerRoundControl = New Belderio.Duct.UI.ManualD.Fittings.Defaults.SelectedDuctFittingControl()
        Me.DefaultReturnBranchRoundControl = New Belderio.Duct.UI.ManualD.Fittings.Defaults.SelectedDuctFittingControl()
        Me.DefaultReturnTakeoffRectangularControl = New Belderio.Duct.UI.ManualD.Fittings.Defaults.SelectedDuctFittingControl()
        Me.DefaultReturnTakeoffRoundControl = New Belderio.Duct.UI.ManualD.Fittings.Defaults.SelectedDuctFittingControl()
        Me.DefaultReturnElbowRectangularControl = New Belderio.Duct.UI.ManualD.Fittings.Defaults.SelectedDuctFittingControl()
        Me.DefaultReturnElbowRoundControl = New Belderio.Duct.UI.ManualD.Fittings.Defaults.SelectedDuctFittingControl()
        Me.DefaultReturnBranchRectangularControl = New Belderio.Duct.UI.ManualD.Fittings.Defaults.SelectedDuctFittingControl()
        Me.GrillsTabPage = New System.Windows.Forms.TabPage()
        Me.FlexDuctTabPage = New System.Windows.Forms.TabPage()
        Me.lblAboveGradeConst = New DevComponents.DotNetBar.LabelX()
        Me.AirGrillDefaultControl1 = New Belderio.LoopCAD.ManualD.Fittings.Defaults.AirGrillDefaultControl()
        Me.FlexDuctDefaultsControl1 = New Belderio.LoopCAD.ManualD.Fittings.Defaults.FlexDuctDefaultsControl()
        Me.SupplyReturnTabContainer.SuspendLayout()
        Me.SupplyDuctFittingsTab.SuspendLayout()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.ReturnDuctFittings.SuspendLayout()
        Me.TableLayoutPanel2.SuspendLayout()
        Me.GrillsTabPage.SuspendLayout()
        Me.FlexDuctTabPage.SuspendLayout()
        Me.SuspendLayout()
        '
        'SupplyReturnTabContainer
        '
        Me.SupplyReturnTabContainer.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.SupplyReturnTabContainer.Controls.Add(Me.SupplyDuctFittingsTab)
        Me.SupplyReturnTabContainer.Controls.Add(Me.ReturnDuctFittings)
        Me.SupplyReturnTabContainer.Controls.Add(Me.GrillsTabPage)
        Me.SupplyReturnTabContainer.Controls.Add(Me.FlexDuctTabPage)
        Me.SupplyReturnTabContainer.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SupplyReturnTabContainer.Location = New System.Drawing.Point(8, 37)
        Me.SupplyReturnTabContainer.Name = "SupplyReturnTabContainer"
        Me.SupplyReturnTabContainer.SelectedIndex = 0
        Me.SupplyReturnTabContainer.Size = New System.Drawing.Size(863, 766)
        Me.SupplyReturnTabContainer.TabIndex = 0
        '
        'SupplyDuctFittingsTab
        '
        Me.SupplyDuctFittingsTab.AutoScroll = True
        Me.SupplyDuctFittingsTab.BackColor = System.Drawing.Color.White
        Me.SupplyDuctFittingsTab.Controls.Add(Me.TableLayoutPanel1)
        Me.SupplyDuctFittingsTab.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SupplyDuctFittingsTab.ForeColor = System.Drawing.SystemColors.ControlText
        Me.SupplyDuctFittingsTab.Location = New System.Drawing.Point(4, 25)
        Me.SupplyDuctFittingsTab.Name = "SupplyDuctFittingsTab"
        Me.SupplyDuctFittingsTab.Padding = New System.Windows.Forms.Padding(3)
        Me.SupplyDuctFittingsTab.Size = New System.Drawing.Size(855, 737)
        Me.SupplyDuctFittingsTab.TabIndex = 0
        Me.SupplyDuctFittingsTab.Text = "Supply Duct Fittings"
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.AutoSize = True
        Me.TableLayoutPanel1.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.TableLayoutPanel1.ColumnCount = 2
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel1.Controls.Add(Me.LabelRectangularDuctsTitle, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.DefaultSupplyBootRoundControl, 1, 5)
        Me.TableLayoutPanel1.Controls.Add(Me.LabelRoundDuctsTitle, 1, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.DefaultSupplyBootRectangularControl, 0, 5)
        Me.TableLayoutPanel1.Controls.Add(Me.DefaultSupplyAirHandlerRectangularControl, 0, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.DefaultSupplyAirHandlerRoundControl, 1, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.DefaultSupplyBranchRectangularControl, 0, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.DefaultSupplyBranchRoundControl, 1, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.DefaultSupplyTakeOffRectangularControl, 0, 3)
        Me.TableLayoutPanel1.Controls.Add(Me.DefaultSupplyTakeoffRoundControl, 1, 3)
        Me.TableLayoutPanel1.Controls.Add(Me.DefaultSupplyElbowRectangularControl, 0, 4)
        Me.TableLayoutPanel1.Controls.Add(Me.DefaultSupplyElbowRoundControl, 1, 4)
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(6, 6)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 6
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(828, 713)
        Me.TableLayoutPanel1.TabIndex = 16
        '
        'LabelRectangularDuctsTitle
        '
        Me.LabelRectangularDuctsTitle.BackColor = System.Drawing.Color.Transparent
        '
        '
        '
        Me.LabelRectangularDuctsTitle.BackgroundStyle.BackColor = System.Drawing.Color.Transparent
        Me.LabelRectangularDuctsTitle.BackgroundStyle.BorderBottomColor = System.Drawing.Color.FromArgb(CType(CType(101, Byte), Integer), CType(CType(147, Byte), Integer), CType(CType(207, Byte), Integer))
        Me.LabelRectangularDuctsTitle.BackgroundStyle.BorderBottomWidth = 2
        Me.LabelRectangularDuctsTitle.BackgroundStyle.Class = ""
        Me.LabelRectangularDuctsTitle.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelRectangularDuctsTitle.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelRectangularDuctsTitle.ForeColor = System.Drawing.Color.FromArgb(CType(CType(21, Byte), Integer), CType(CType(66, Byte), Integer), CType(CType(139, Byte), Integer))
        Me.LabelRectangularDuctsTitle.Location = New System.Drawing.Point(3, 3)
        Me.LabelRectangularDuctsTitle.Name = "LabelRectangularDuctsTitle"
        Me.LabelRectangularDuctsTitle.Size = New System.Drawing.Size(331, 17)
        Me.LabelRectangularDuctsTitle.TabIndex = 15
        Me.LabelRectangularDuctsTitle.Text = "Rectangular Ducts"
        '
        'DefaultSupplyBootRoundControl
        '
        Me.DefaultSupplyBootRoundControl.AutoSize = True
        Me.DefaultSupplyBootRoundControl.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.DefaultSupplyBootRoundControl.FlowTypeFilter = Belderio.Duct.DuctFlowType.Supply
        Me.DefaultSupplyBootRoundControl.Location = New System.Drawing.Point(422, 579)
        Me.DefaultSupplyBootRoundControl.Margin = New System.Windows.Forms.Padding(8, 4, 4, 4)
        Me.DefaultSupplyBootRoundControl.Name = "DefaultSupplyBootRoundControl"
        Me.DefaultSupplyBootRoundControl.SelectedFitting = Nothing
        Me.DefaultSupplyBootRoundControl.ShapeFilter = Belderio.Duct.DuctShape.Round
        Me.DefaultSupplyBootRoundControl.Size = New System.Drawing.Size(402, 130)
        Me.DefaultSupplyBootRoundControl.TabIndex = 5
        Me.DefaultSupplyBootRoundControl.Title = "Boot"
        '
        'LabelRoundDuctsTitle
        '
        Me.LabelRoundDuctsTitle.BackColor = System.Drawing.Color.Transparent
        '
        '
        '
        Me.LabelRoundDuctsTitle.BackgroundStyle.BackColor = System.Drawing.Color.Transparent
        Me.LabelRoundDuctsTitle.BackgroundStyle.BorderBottomColor = System.Drawing.Color.FromArgb(CType(CType(101, Byte), Integer), CType(CType(147, Byte), Integer), CType(CType(207, Byte), Integer))
        Me.LabelRoundDuctsTitle.BackgroundStyle.BorderBottomWidth = 2
        Me.LabelRoundDuctsTitle.BackgroundStyle.Class = ""
        Me.LabelRoundDuctsTitle.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelRoundDuctsTitle.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelRoundDuctsTitle.ForeColor = System.Drawing.Color.FromArgb(CType(CType(21, Byte), Integer), CType(CType(66, Byte), Integer), CType(CType(139, Byte), Integer))
        Me.LabelRoundDuctsTitle.Location = New System.Drawing.Point(417, 3)
        Me.LabelRoundDuctsTitle.Name = "LabelRoundDuctsTitle"
        Me.LabelRoundDuctsTitle.Size = New System.Drawing.Size(334, 17)
        Me.LabelRoundDuctsTitle.TabIndex = 14
        Me.LabelRoundDuctsTitle.Text = "Round Ducts"
        '
        'DefaultSupplyBootRectangularControl
        '
        Me.DefaultSupplyBootRectangularControl.AutoSize = True
        Me.DefaultSupplyBootRectangularControl.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.DefaultSupplyBootRectangularControl.FlowTypeFilter = Belderio.Duct.DuctFlowType.Supply
        Me.DefaultSupplyBootRectangularControl.Location = New System.Drawing.Point(8, 579)
        Me.DefaultSupplyBootRectangularControl.Margin = New System.Windows.Forms.Padding(8, 4, 4, 4)
        Me.DefaultSupplyBootRectangularControl.Name = "DefaultSupplyBootRectangularControl"
        Me.DefaultSupplyBootRectangularControl.SelectedFitting = Nothing
        Me.DefaultSupplyBootRectangularControl.ShapeFilter = Belderio.Duct.DuctShape.Rectangular
        Me.DefaultSupplyBootRectangularControl.Size = New System.Drawing.Size(402, 130)
        Me.DefaultSupplyBootRectangularControl.TabIndex = 1
        Me.DefaultSupplyBootRectangularControl.Title = "Boot"
        '
        'DefaultSupplyAirHandlerRectangularControl
        '
        Me.DefaultSupplyAirHandlerRectangularControl.AutoSize = True
        Me.DefaultSupplyAirHandlerRectangularControl.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.DefaultSupplyAirHandlerRectangularControl.FlowTypeFilter = Belderio.Duct.DuctFlowType.Supply
        Me.DefaultSupplyAirHandlerRectangularControl.Location = New System.Drawing.Point(8, 27)
        Me.DefaultSupplyAirHandlerRectangularControl.Margin = New System.Windows.Forms.Padding(8, 4, 4, 4)
        Me.DefaultSupplyAirHandlerRectangularControl.Name = "DefaultSupplyAirHandlerRectangularControl"
        Me.DefaultSupplyAirHandlerRectangularControl.SelectedFitting = Nothing
        Me.DefaultSupplyAirHandlerRectangularControl.ShapeFilter = Belderio.Duct.DuctShape.Rectangular
        Me.DefaultSupplyAirHandlerRectangularControl.Size = New System.Drawing.Size(402, 130)
        Me.DefaultSupplyAirHandlerRectangularControl.TabIndex = 3
        Me.DefaultSupplyAirHandlerRectangularControl.Title = "Air Handler"
        '
        'DefaultSupplyAirHandlerRoundControl
        '
        Me.DefaultSupplyAirHandlerRoundControl.AutoSize = True
        Me.DefaultSupplyAirHandlerRoundControl.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.DefaultSupplyAirHandlerRoundControl.FlowTypeFilter = Belderio.Duct.DuctFlowType.Supply
        Me.DefaultSupplyAirHandlerRoundControl.Location = New System.Drawing.Point(422, 27)
        Me.DefaultSupplyAirHandlerRoundControl.Margin = New System.Windows.Forms.Padding(8, 4, 4, 4)
        Me.DefaultSupplyAirHandlerRoundControl.Name = "DefaultSupplyAirHandlerRoundControl"
        Me.DefaultSupplyAirHandlerRoundControl.SelectedFitting = Nothing
        Me.DefaultSupplyAirHandlerRoundControl.ShapeFilter = Belderio.Duct.DuctShape.Round
        Me.DefaultSupplyAirHandlerRoundControl.Size = New System.Drawing.Size(402, 130)
        Me.DefaultSupplyAirHandlerRoundControl.TabIndex = 7
        Me.DefaultSupplyAirHandlerRoundControl.Title = "Air Handler"
        '
        'DefaultSupplyBranchRectangularControl
        '
        Me.DefaultSupplyBranchRectangularControl.AutoSize = True
        Me.DefaultSupplyBranchRectangularControl.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.DefaultSupplyBranchRectangularControl.FlowTypeFilter = Belderio.Duct.DuctFlowType.Supply
        Me.DefaultSupplyBranchRectangularControl.Location = New System.Drawing.Point(8, 165)
        Me.DefaultSupplyBranchRectangularControl.Margin = New System.Windows.Forms.Padding(8, 4, 4, 4)
        Me.DefaultSupplyBranchRectangularControl.Name = "DefaultSupplyBranchRectangularControl"
        Me.DefaultSupplyBranchRectangularControl.SelectedFitting = Nothing
        Me.DefaultSupplyBranchRectangularControl.ShapeFilter = Belderio.Duct.DuctShape.Rectangular
        Me.DefaultSupplyBranchRectangularControl.Size = New System.Drawing.Size(402, 130)
        Me.DefaultSupplyBranchRectangularControl.TabIndex = 8
        Me.DefaultSupplyBranchRectangularControl.Title = "Branch"
        '
        'DefaultSupplyBranchRoundControl
        '
        Me.DefaultSupplyBranchRoundControl.AutoSize = True
        Me.DefaultSupplyBranchRoundControl.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.DefaultSupplyBranchRoundControl.FlowTypeFilter = Belderio.Duct.DuctFlowType.Supply
        Me.DefaultSupplyBranchRoundControl.Location = New System.Drawing.Point(422, 165)
        Me.DefaultSupplyBranchRoundControl.Margin = New System.Windows.Forms.Padding(8, 4, 4, 4)
        Me.DefaultSupplyBranchRoundControl.Name = "DefaultSupplyBranchRoundControl"
        Me.DefaultSupplyBranchRoundControl.SelectedFitting = Nothing
        Me.DefaultSupplyBranchRoundControl.ShapeFilter = Belderio.Duct.DuctShape.Round
        Me.DefaultSupplyBranchRoundControl.Size = New System.Drawing.Size(402, 130)
        Me.DefaultSupplyBranchRoundControl.TabIndex = 9
        Me.DefaultSupplyBranchRoundControl.Title = "Branch"
        '
        'DefaultSupplyTakeOffRectangularControl
        '
        Me.DefaultSupplyTakeOffRectangularControl.AutoSize = True
        Me.DefaultSupplyTakeOffRectangularControl.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.DefaultSupplyTakeOffRectangularControl.FlowTypeFilter = Belderio.Duct.DuctFlowType.Supply
        Me.DefaultSupplyTakeOffRectangularControl.Location = New System.Drawing.Point(8, 303)
        Me.DefaultSupplyTakeOffRectangularControl.Margin = New System.Windows.Forms.Padding(8, 4, 4, 4)
        Me.DefaultSupplyTakeOffRectangularControl.Name = "DefaultSupplyTakeOffRectangularControl"
        Me.DefaultSupplyTakeOffRectangularControl.SelectedFitting = Nothing
        Me.DefaultSupplyTakeOffRectangularControl.ShapeFilter = Belderio.Duct.DuctShape.Rectangular
        Me.DefaultSupplyTakeOffRectangularControl.Size = New System.Drawing.Size(402, 130)
        Me.DefaultSupplyTakeOffRectangularControl.TabIndex = 2
        Me.DefaultSupplyTakeOffRectangularControl.Title = "Takeoff"
        '
        'DefaultSupplyTakeoffRoundControl
        '
        Me.DefaultSupplyTakeoffRoundControl.AutoSize = True
        Me.DefaultSupplyTakeoffRoundControl.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.DefaultSupplyTakeoffRoundControl.FlowTypeFilter = Belderio.Duct.DuctFlowType.Supply
        Me.DefaultSupplyTakeoffRoundControl.Location = New System.Drawing.Point(422, 303)
        Me.DefaultSupplyTakeoffRoundControl.Margin = New System.Windows.Forms.Padding(8, 4, 4, 4)
        Me.DefaultSupplyTakeoffRoundControl.Name = "DefaultSupplyTakeoffRoundControl"
        Me.DefaultSupplyTakeoffRoundControl.SelectedFitting = Nothing
        Me.DefaultSupplyTakeoffRoundControl.ShapeFilter = Belderio.Duct.DuctShape.Round
        Me.DefaultSupplyTakeoffRoundControl.Size = New System.Drawing.Size(402, 130)
        Me.DefaultSupplyTakeoffRoundControl.TabIndex = 6
        Me.DefaultSupplyTakeoffRoundControl.Title = "Takeoff"
        '
        'DefaultSupplyElbowRectangularControl
        '
        Me.DefaultSupplyElbowRectangularControl.AutoSize = True
        Me.DefaultSupplyElbowRectangularControl.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.DefaultSupplyElbowRectangularControl.FlowTypeFilter = Belderio.Duct.DuctFlowType.Supply
        Me.DefaultSupplyElbowRectangularControl.Location = New System.Drawing.Point(8, 441)
        Me.DefaultSupplyElbowRectangularControl.Margin = New System.Windows.Forms.Padding(8, 4, 4, 4)
        Me.DefaultSupplyElbowRectangularControl.Name = "DefaultSupplyElbowRectangularControl"
        Me.DefaultSupplyElbowRectangularControl.SelectedFitting = Nothing
        Me.DefaultSupplyElbowRectangularControl.ShapeFilter = Belderio.Duct.DuctShape.Rectangular
        Me.DefaultSupplyElbowRectangularControl.Size = New System.Drawing.Size(402, 130)
        Me.DefaultSupplyElbowRectangularControl.TabIndex = 0
        Me.DefaultSupplyElbowRectangularControl.Title = "Elbow"
        '
        'DefaultSupplyElbowRoundControl
        '
        Me.DefaultSupplyElbowRoundControl.AutoSize = True
        Me.DefaultSupplyElbowRoundControl.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.DefaultSupplyElbowRoundControl.FlowTypeFilter = Belderio.Duct.DuctFlowType.Supply
        Me.DefaultSupplyElbowRoundControl.Location = New System.Drawing.Point(422, 441)
        Me.DefaultSupplyElbowRoundControl.Margin = New System.Windows.Forms.Padding(8, 4, 4, 4)
        Me.DefaultSupplyElbowRoundControl.Name = "DefaultSupplyElbowRoundControl"
        Me.DefaultSupplyElbowRoundControl.SelectedFitting = Nothing
        Me.DefaultSupplyElbowRoundControl.ShapeFilter = Belderio.Duct.DuctShape.Round
        Me.DefaultSupplyElbowRoundControl.Size = New System.Drawing.Size(402, 130)
        Me.DefaultSupplyElbowRoundControl.TabIndex = 4
        Me.DefaultSupplyElbowRoundControl.Title = "Elbow"
        '
        'ReturnDuctFittings
        '
        Me.ReturnDuctFittings.AutoScroll = True
        Me.ReturnDuctFittings.BackColor = System.Drawing.Color.White
        Me.ReturnDuctFittings.Controls.Add(Me.TableLayoutPanel2)
        Me.ReturnDuctFittings.Location = New System.Drawing.Point(4, 25)
        Me.ReturnDuctFittings.Name = "ReturnDuctFittings"
        Me.ReturnDuctFittings.Padding = New System.Windows.Forms.Padding(3)
        Me.ReturnDuctFittings.Size = New System.Drawing.Size(855, 737)
        Me.ReturnDuctFittings.TabIndex = 1
        Me.ReturnDuctFittings.Text = "Return Duct Fittings"
        '
        'TableLayoutPanel2
        '
        Me.TableLayoutPanel2.AutoSize = True
        Me.TableLayoutPanel2.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.TableLayoutPanel2.ColumnCount = 2
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel2.Controls.Add(Me.LabelX1, 0, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.DefaultReturnBootRoundControl, 1, 5)
        Me.TableLayoutPanel2.Controls.Add(Me.LabelX2, 1, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.DefaultReturnBootRectangularControl, 0, 5)
        Me.TableLayoutPanel2.Controls.Add(Me.DefaultReturnAirHandlerRectangularControl, 0, 1)
        Me.TableLayoutPanel2.Controls.Add(Me.DefaultReturnAirHandlerRoundControl, 1, 1)
        Me.TableLayoutPanel2.Controls.Add(Me.DefaultReturnBranchRoundControl, 1, 2)
        Me.TableLayoutPanel2.Controls.Add(Me.DefaultReturnTakeoffRectangularControl, 0, 3)
        Me.TableLayoutPanel2.Controls.Add(Me.DefaultReturnTakeoffRoundControl, 1, 3)
        Me.TableLayoutPanel2.Controls.Add(Me.DefaultReturnElbowRectangularControl, 0, 4)
        Me.TableLayoutPanel2.Controls.Add(Me.DefaultReturnElbowRoundControl, 1, 4)
        Me.TableLayoutPanel2.Controls.Add(Me.DefaultReturnBranchRectangularControl, 0, 2)
        Me.TableLayoutPanel2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TableLayoutPanel2.Location = New System.Drawing.Point(6, 6)
        Me.TableLayoutPanel2.Name = "TableLayoutPanel2"
        Me.TableLayoutPanel2.RowCount = 6
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableLayoutPanel2.Size = New System.Drawing.Size(828, 713)
        Me.TableLayoutPanel2.TabIndex = 17
        '
        'LabelX1
        '
        Me.LabelX1.BackColor = System.Drawing.Color.Transparent
        '
        '
        '
        Me.LabelX1.BackgroundStyle.BackColor = System.Drawing.Color.Transparent
        Me.LabelX1.BackgroundStyle.BorderBottomColor = System.Drawing.Color.FromArgb(CType(CType(101, Byte), Integer), CType(CType(147, Byte), Integer), CType(CType(207, Byte), Integer))
        Me.LabelX1.BackgroundStyle.BorderBottomWidth = 2
        Me.LabelX1.BackgroundStyle.Class = ""
        Me.LabelX1.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelX1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(21, Byte), Integer), CType(CType(66, Byte), Integer), CType(CType(139, Byte), Integer))
        Me.LabelX1.Location = New System.Drawing.Point(3, 3)
        Me.LabelX1.Name = "LabelX1"
        Me.LabelX1.Size = New System.Drawing.Size(331, 17)
        Me.LabelX1.TabIndex = 15
        Me.LabelX1.Text = "Rectangular Ducts"
        '
        'DefaultReturnBootRoundControl
        '
        Me.DefaultReturnBootRoundControl.AutoSize = True
        Me.DefaultReturnBootRoundControl.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.DefaultReturnBootRoundControl.FlowTypeFilter = Belderio.Duct.DuctFlowType.Exhaust
        Me.DefaultReturnBootRoundControl.Location = New System.Drawing.Point(422, 579)
        Me.DefaultReturnBootRoundControl.Margin = New System.Windows.Forms.Padding(8, 4, 4, 4)
        Me.DefaultReturnBootRoundControl.Name = "DefaultReturnBootRoundControl"
        Me.DefaultReturnBootRoundControl.SelectedFitting = Nothing
        Me.DefaultReturnBootRoundControl.ShapeFilter = Belderio.Duct.DuctShape.Round
        Me.DefaultReturnBootRoundControl.Size = New System.Drawing.Size(402, 130)
        Me.DefaultReturnBootRoundControl.TabIndex = 5
        Me.DefaultReturnBootRoundControl.Title = "Boot"
        '
        'LabelX2
        '
        Me.LabelX2.BackColor = System.Drawing.Color.Transparent
        '
        '
        '
        Me.LabelX2.BackgroundStyle.BackColor = System.Drawing.Color.Transparent
        Me.LabelX2.BackgroundStyle.BorderBottomColor = System.Drawing.Color.FromArgb(CType(CType(101, Byte), Integer), CType(CType(147, Byte), Integer), CType(CType(207, Byte), Integer))
        Me.LabelX2.BackgroundStyle.BorderBottomWidth = 2
        Me.LabelX2.BackgroundStyle.Class = ""
        Me.LabelX2.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelX2.ForeColor = System.Drawing.Color.FromArgb(CType(CType(21, Byte), Integer), CType(CType(66, Byte), Integer), CType(CType(139, Byte), Integer))
        Me.LabelX2.Location = New System.Drawing.Point(417, 3)
        Me.LabelX2.Name = "LabelX2"
        Me.LabelX2.Size = New System.Drawing.Size(334, 17)
        Me.LabelX2.TabIndex = 14
        Me.LabelX2.Text = "Round Ducts"
        '
        'DefaultReturnBootRectangularControl
        '
        Me.DefaultReturnBootRectangularControl.AutoSize = True
        Me.DefaultReturnBootRectangularControl.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.DefaultReturnBootRectangularControl.FlowTypeFilter = Belderio.Duct.DuctFlowType.Exhaust
        Me.DefaultReturnBootRectangularControl.Location = New System.Drawing.Point(8, 579)
        Me.DefaultReturnBootRectangularControl.Margin = New System.Windows.Forms.Padding(8, 4, 4, 4)
        Me.DefaultReturnBootRectangularControl.Name = "DefaultReturnBootRectangularControl"
        Me.DefaultReturnBootRectangularControl.SelectedFitting = Nothing
        Me.DefaultReturnBootRectangularControl.ShapeFilter = Belderio.Duct.DuctShape.Rectangular
        Me.DefaultReturnBootRectangularControl.Size = New System.Drawing.Size(402, 130)
        Me.DefaultReturnBootRectangularControl.TabIndex = 1
        Me.DefaultReturnBootRectangularControl.Title = "Boot"
        '
        'DefaultReturnAirHandlerRectangularControl
        '
        Me.DefaultReturnAirHandlerRectangularControl.AutoSize = True
        Me.DefaultReturnAirHandlerRectangularControl.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.DefaultReturnAirHandlerRectangularControl.FlowTypeFilter = Belderio.Duct.DuctFlowType.Exhaust
        Me.DefaultReturnAirHandlerRectangularControl.Location = New System.Drawing.Point(8, 27)
        Me.DefaultReturnAirHandlerRectangularControl.Margin = New System.Windows.Forms.Padding(8, 4, 4, 4)
        Me.DefaultReturnAirHandlerRectangularControl.Name = "DefaultReturnAirHandlerRectangularControl"
        Me.DefaultReturnAirHandlerRectangularControl.SelectedFitting = Nothing
        Me.DefaultReturnAirHandlerRectangularControl.ShapeFilter = Belderio.Duct.DuctShape.Rectangular
        Me.DefaultReturnAirHandlerRectangularControl.Size = New System.Drawing.Size(402, 130)
        Me.DefaultReturnAirHandlerRectangularControl.TabIndex = 3
        Me.DefaultReturnAirHandlerRectangularControl.Title = "Air Handler"
        '
        'DefaultReturnAirHandlerRoundControl
        '
        Me.DefaultReturnAirHandlerRoundControl.AutoSize = True
        Me.DefaultReturnAirHandlerRoundControl.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.DefaultReturnAirHandlerRoundControl.FlowTypeFilter = Belderio.Duct.DuctFlowType.Exhaust
        Me.DefaultReturnAirHandlerRoundControl.Location = New System.Drawing.Point(422, 27)
        Me.DefaultReturnAirHandlerRoundControl.Margin = New System.Windows.Forms.Padding(8, 4, 4, 4)
        Me.DefaultReturnAirHandlerRoundControl.Name = "DefaultReturnAirHandlerRoundControl"
        Me.DefaultReturnAirHandlerRoundControl.SelectedFitting = Nothing
        Me.DefaultReturnAirHandlerRoundControl.ShapeFilter = Belderio.Duct.DuctShape.Round
        Me.DefaultReturnAirHandlerRoundControl.Size = New System.Drawing.Size(402, 130)
        Me.DefaultReturnAirHandlerRoundControl.TabIndex = 7
        Me.DefaultReturnAirHandlerRoundControl.Title = "Air Handler"
        '
        'DefaultReturnBranchRoundControl
        '
        Me.DefaultReturnBranchRoundControl.AutoSize = True
        Me.DefaultReturnBranchRoundControl.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.DefaultReturnBranchRoundControl.FlowTypeFilter = Belderio.Duct.DuctFlowType.Exhaust
        Me.DefaultReturnBranchRoundControl.Location = New System.Drawing.Point(422, 165)
        Me.DefaultReturnBranchRoundControl.Margin = New System.Windows.Forms.Padding(8, 4, 4, 4)
        Me.DefaultReturnBranchRoundControl.Name = "DefaultReturnBranchRoundControl"
        Me.DefaultReturnBranchRoundControl.SelectedFitting = Nothing
        Me.DefaultReturnBranchRoundControl.ShapeFilter = Belderio.Duct.DuctShape.Round
        Me.DefaultReturnBranchRoundControl.Size = New System.Drawing.Size(402, 130)
        Me.DefaultReturnBranchRoundControl.TabIndex = 9
        Me.DefaultReturnBranchRoundControl.Title = "Branch"
        '
        'DefaultReturnTakeoffRectangularControl
        '
        Me.DefaultReturnTakeoffRectangularControl.AutoSize = True
        Me.DefaultReturnTakeoffRectangularControl.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.DefaultReturnTakeoffRectangularControl.FlowTypeFilter = Belderio.Duct.DuctFlowType.Exhaust
        Me.DefaultReturnTakeoffRectangularControl.Location = New System.Drawing.Point(8, 303)
        Me.DefaultReturnTakeoffRectangularControl.Margin = New System.Windows.Forms.Padding(8, 4, 4, 4)
        Me.DefaultReturnTakeoffRectangularControl.Name = "DefaultReturnTakeoffRectangularControl"
        Me.DefaultReturnTakeoffRectangularControl.SelectedFitting = Nothing
        Me.DefaultReturnTakeoffRectangularControl.ShapeFilter = Belderio.Duct.DuctShape.Rectangular
        Me.DefaultReturnTakeoffRectangularControl.Size = New System.Drawing.Size(402, 130)
        Me.DefaultReturnTakeoffRectangularControl.TabIndex = 2
        Me.DefaultReturnTakeoffRectangularControl.Title = "Takeoff"
        '
        'DefaultReturnTakeoffRoundControl
        '
        Me.DefaultReturnTakeoffRoundControl.AutoSize = True
        Me.DefaultReturnTakeoffRoundControl.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.DefaultReturnTakeoffRoundControl.FlowTypeFilter = Belderio.Duct.DuctFlowType.Exhaust
        Me.DefaultReturnTakeoffRoundControl.Location = New System.Drawing.Point(422, 303)
        Me.DefaultReturnTakeoffRoundControl.Margin = New System.Windows.Forms.Padding(8, 4, 4, 4)
        Me.DefaultReturnTakeoffRoundControl.Name = "DefaultReturnTakeoffRoundControl"
        Me.DefaultReturnTakeoffRoundControl.SelectedFitting = Nothing
        Me.DefaultReturnTakeoffRoundControl.ShapeFilter = Belderio.Duct.DuctShape.Round
        Me.DefaultReturnTakeoffRoundControl.Size = New System.Drawing.Size(402, 130)
        Me.DefaultReturnTakeoffRoundControl.TabIndex = 6
        Me.DefaultReturnTakeoffRoundControl.Title = "Takeoff"
        '
        'DefaultReturnElbowRectangularControl
        '
        Me.DefaultReturnElbowRectangularControl.AutoSize = True
        Me.DefaultReturnElbowRectangularControl.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.DefaultReturnElbowRectangularControl.FlowTypeFilter = Belderio.Duct.DuctFlowType.Exhaust
        Me.DefaultReturnElbowRectangularControl.Location = New System.Drawing.Point(8, 441)
        Me.DefaultReturnElbowRectangularControl.Margin = New System.Windows.Forms.Padding(8, 4, 4, 4)
        Me.DefaultReturnElbowRectangularControl.Name = "DefaultReturnElbowRectangularControl"
        Me.DefaultReturnElbowRectangularControl.SelectedFitting = Nothing
        Me.DefaultReturnElbowRectangularControl.ShapeFilter = Belderio.Duct.DuctShape.Rectangular
        Me.DefaultReturnElbowRectangularControl.Size = New System.Drawing.Size(402, 130)
        Me.DefaultReturnElbowRectangularControl.TabIndex = 0
        Me.DefaultReturnElbowRectangularControl.Title = "Elbow"
        '
        'DefaultReturnElbowRoundControl
        '
        Me.DefaultReturnElbowRoundControl.AutoSize = True
        Me.DefaultReturnElbowRoundControl.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.DefaultReturnElbowRoundControl.FlowTypeFilter = Belderio.Duct.DuctFlowType.Exhaust
        Me.DefaultReturnElbowRoundControl.Location = New System.Drawing.Point(422, 441)
        Me.DefaultReturnElbowRoundControl.Margin = New System.Windows.Forms.Padding(8, 4, 4, 4)
        Me.DefaultReturnElbowRoundControl.Name = "DefaultReturnElbowRoundControl"
        Me.DefaultReturnElbowRoundControl.SelectedFitting = Nothing
        Me.DefaultReturnElbowRoundControl.ShapeFilter = Belderio.Duct.DuctShape.Round
        Me.DefaultReturnElbowRoundControl.Size = New System.Drawing.Size(402, 130)
        Me.DefaultReturnElbowRoundControl.TabIndex = 4
        Me.DefaultReturnElbowRoundControl.Title = "Elbow"
        '
        'DefaultReturnBranchRectangularControl
        '
        Me.DefaultReturnBranchRectangularControl.AutoSize = True
        Me.DefaultReturnBranchRectangularControl.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.DefaultReturnBranchRectangularControl.FlowTypeFilter = Belderio.Duct.DuctFlowType.Exhaust
        Me.DefaultReturnBranchRectangularControl.Location = New System.Drawing.Point(8, 165)
        Me.DefaultReturnBranchRectangularControl.Margin = New System.Windows.Forms.Padding(8, 4, 4, 4)
        Me.DefaultReturnBranchRectangularControl.Name = "DefaultReturnBranchRectangularControl"
        Me.DefaultReturnBranchRectangularControl.SelectedFitting = Nothing
        Me.DefaultReturnBranchRectangularControl.ShapeFilter = Belderio.Duct.DuctShape.Rectangular
        Me.DefaultReturnBranchRectangularControl.Size = New System.Drawing.Size(402, 130)
        Me.DefaultReturnBranchRectangularControl.TabIndex = 8
        Me.DefaultReturnBranchRectangularControl.Title = "Branch"
        '
        'GrillsTabPage
        '
        Me.GrillsTabPage.AutoScroll = True
        Me.GrillsTabPage.Controls.Add(Me.AirGrillDefaultControl1)
        Me.GrillsTabPage.Location = New System.Drawing.Point(4, 25)
        Me.GrillsTabPage.Name = "GrillsTabPage"
        Me.GrillsTabPage.Padding = New System.Windows.Forms.Padding(3)
        Me.GrillsTabPage.Size = New System.Drawing.Size(855, 737)
        Me.GrillsTabPage.TabIndex = 2
        Me.GrillsTabPage.Text = "Air Grills/Terminals"
        Me.GrillsTabPage.UseVisualStyleBackColor = True
        '
        'FlexDuctTabPage
        '
        Me.FlexDuctTabPage.AutoScroll = True
        Me.FlexDuctTabPage.Controls.Add(Me.FlexDuctDefaultsControl1)
        Me.FlexDuctTabPage.Location = New System.Drawing.Point(4, 25)
        Me.FlexDuctTabPage.Name = "FlexDuctTabPage"
        Me.FlexDuctTabPage.Padding = New System.Windows.Forms.Padding(3)
        Me.FlexDuctTabPage.Size = New System.Drawing.Size(855, 737)
        Me.FlexDuctTabPage.TabIndex = 3
        Me.FlexDuctTabPage.Text = "Flex Duct Options"
        Me.FlexDuctTabPage.UseVisualStyleBackColor = True
        '
        'lblAboveGradeConst
        '
        Me.lblAboveGradeConst.AutoSize = True
        '
        '
        '
        Me.lblAboveGradeConst.BackgroundStyle.Class = ""
        Me.lblAboveGradeConst.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.lblAboveGradeConst.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAboveGradeConst.Location = New System.Drawing.Point(3, 3)
        Me.lblAboveGradeConst.Margin = New System.Windows.Forms.Padding(3, 3, 3, 10)
        Me.lblAboveGradeConst.Name = "lblAboveGradeConst"
        Me.lblAboveGradeConst.Size = New System.Drawing.Size(222, 21)
        Me.lblAboveGradeConst.TabIndex = 65
        Me.lblAboveGradeConst.Text = "Default Duct Fittings && Grills"
        '
        'AirGrillDefaultControl1
        '
        Me.AirGrillDefaultControl1.AutoSize = True
        Me.AirGrillDefaultControl1.Location = New System.Drawing.Point(7, 7)
        Me.AirGrillDefaultControl1.Margin = New System.Windows.Forms.Padding(4)
        Me.AirGrillDefaultControl1.Name = "AirGrillDefaultControl1"
        Me.AirGrillDefaultControl1.Size = New System.Drawing.Size(1127, 250)
        Me.AirGrillDefaultControl1.TabIndex = 1
        '
        'FlexDuctDefaultsControl1
        '
        Me.FlexDuctDefaultsControl1.AutoSize = True
        Me.FlexDuctDefaultsControl1.Location = New System.Drawing.Point(7, 7)
        Me.FlexDuctDefaultsControl1.Margin = New System.Windows.Forms.Padding(4)
        Me.FlexDuctDefaultsControl1.Name = "FlexDuctDefaultsControl1"
        Me.FlexDuctDefaultsControl1.Size = New System.Drawing.Size(1127, 250)
        Me.FlexDuctDefaultsControl1.TabIndex = 1
        '
        'DefaultDuctFittingSelectionControl
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoSize = True
        Me.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.BackColor = System.Drawing.Color.White
        Me.Controls.Add(Me.lblAboveGradeConst)
        Me.Controls.Add(Me.SupplyReturnTabContainer)
        Me.Name = "DefaultDuctFittingSelectionControl"
        Me.Size = New System.Drawing.Size(874, 806)
        Me.SupplyReturnTabContainer.ResumeLayout(False)
        Me.SupplyDuctFittingsTab.ResumeLayout(False)
        Me.SupplyDuctFittingsTab.PerformLayout()
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.PerformLayout()
        Me.ReturnDuctFittings.ResumeLayout(False)
        Me.ReturnDuctFittings.PerformLayout()
        Me.TableLayoutPanel2.ResumeLayout(False)
        Me.TableLayoutPanel2.PerformLayout()
        Me.GrillsTabPage.ResumeLayout(False)
        Me.GrillsTabPage.PerformLayout()
        Me.FlexDuctTabPage.ResumeLayout(False)
        Me.FlexDuctTabPage.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents SupplyReturnTabContainer As TabControl
    Friend WithEvents SupplyDuctFittingsTab As TabPage
    Friend WithEvents ReturnDuctFittings As TabPage
    Friend WithEvents lblAboveGradeConst As DevComponents.DotNetBar.LabelX
    Friend WithEvents DefaultSupplyElbowRectangularControl As Belderio.Duct.UI.ManualD.Fittings.Defaults.SelectedDuctFittingControl
    Friend WithEvents DefaultSupplyBootRectangularControl As Belderio.Duct.UI.ManualD.Fittings.Defaults.SelectedDuctFittingControl
    Friend WithEvents DefaultSupplyAirHandlerRoundControl As Belderio.Duct.UI.ManualD.Fittings.Defaults.SelectedDuctFittingControl
    Friend WithEvents DefaultSupplyTakeoffRoundControl As Belderio.Duct.UI.ManualD.Fittings.Defaults.SelectedDuctFittingControl
    Friend WithEvents DefaultSupplyBootRoundControl As Belderio.Duct.UI.ManualD.Fittings.Defaults.SelectedDuctFittingControl
    Friend WithEvents DefaultSupplyElbowRoundControl As Belderio.Duct.UI.ManualD.Fittings.Defaults.SelectedDuctFittingControl
    Friend WithEvents DefaultSupplyAirHandlerRectangularControl As Belderio.Duct.UI.ManualD.Fittings.Defaults.SelectedDuctFittingControl
    Friend WithEvents DefaultSupplyTakeOffRectangularControl As Belderio.Duct.UI.ManualD.Fittings.Defaults.SelectedDuctFittingControl
    Friend WithEvents DefaultSupplyBranchRoundControl As Belderio.Duct.UI.ManualD.Fittings.Defaults.SelectedDuctFittingControl
    Friend WithEvents DefaultSupplyBranchRectangularControl As Belderio.Duct.UI.ManualD.Fittings.Defaults.SelectedDuctFittingControl
    Friend WithEvents LabelRectangularDuctsTitle As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelRoundDuctsTitle As DevComponents.DotNetBar.LabelX
    Friend WithEvents TableLayoutPanel1 As TableLayoutPanel
    Friend WithEvents TableLayoutPanel2 As TableLayoutPanel
    Friend WithEvents LabelX1 As DevComponents.DotNetBar.LabelX
    Friend WithEvents DefaultReturnBootRoundControl As Belderio.Duct.UI.ManualD.Fittings.Defaults.SelectedDuctFittingControl
    Friend WithEvents LabelX2 As DevComponents.DotNetBar.LabelX
    Friend WithEvents DefaultReturnBootRectangularControl As Belderio.Duct.UI.ManualD.Fittings.Defaults.SelectedDuctFittingControl
    Friend WithEvents DefaultReturnAirHandlerRectangularControl As Belderio.Duct.UI.ManualD.Fittings.Defaults.SelectedDuctFittingControl
    Friend WithEvents DefaultReturnAirHandlerRoundControl As Belderio.Duct.UI.ManualD.Fittings.Defaults.SelectedDuctFittingControl
    Friend WithEvents DefaultReturnBranchRoundControl As Belderio.Duct.UI.ManualD.Fittings.Defaults.SelectedDuctFittingControl
    Friend WithEvents DefaultReturnTakeoffRectangularControl As Belderio.Duct.UI.ManualD.Fittings.Defaults.SelectedDuctFittingControl
    Friend WithEvents DefaultReturnTakeoffRoundControl As Belderio.Duct.UI.ManualD.Fittings.Defaults.SelectedDuctFittingControl
    Friend WithEvents DefaultReturnElbowRectangularControl As Belderio.Duct.UI.ManualD.Fittings.Defaults.SelectedDuctFittingControl
    Friend WithEvents DefaultReturnElbowRoundControl As Belderio.Duct.UI.ManualD.Fittings.Defaults.SelectedDuctFittingControl
    Friend WithEvents DefaultReturnBranchRectangularControl As Belderio.Duct.UI.ManualD.Fittings.Defaults.SelectedDuctFittingControl
    Friend WithEvents GrillsTabPage As TabPage
    Friend WithEvents FlexDuctTabPage As TabPage
    Friend WithEvents AirGrillDefaultControl1 As AirGrillDefaultControl
    Friend WithEvents FlexDuctDefaultsControl1 As FlexDuctDefaultsControl
End Class
End Namespace
