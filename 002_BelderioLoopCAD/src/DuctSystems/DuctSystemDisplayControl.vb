' A WinForms user control that shows one duct system's load results and settings in a read-only
' layout. The constructor only stores the duct system and floorplans. The Load handler then builds
' a DuctSystemController from them, and every other method reads its values from that controller.
' Load runs formatting, value filling, hiding of unused duct locations and centring of the
' percentage table in that order. Value filling also builds a right-hand EvenSplitColumnControl
' and places info icons over its riser/drop rows. The edit and delete links raise events that
' carry the duct system and its current index in the document's duct system list, and the update
' link runs a recalculation command.
Imports Belderio.HeatLoss.ManualJ.DuctLoads

Namespace DuctSystems
Public Class DuctSystemDisplayControl

    Private Const SPACING As String = ":"
    Private Const EMPTY As String = ""

    ''' <summary>
    ''' Tooltip text attached to every info icon that CreateInfoPicture places next to a riser/drop
    ''' value.
    ''' </summary>
    Private Const RISER_DROPS_TOOLTIP As String = "Number of 1 story unconditioned risers/drops."

    ''' <summary>
    ''' The duct system shown by this control, set once in the constructor, returned by DuctSystem
    ''' and looked up by reference when the edit or delete link is clicked.
    ''' </summary>
    Private mjductSystem As CAD.Document.MJDuctSystem
    Private documentFloorplanCollection As CAD.Document.DocumentFloorplanCollection
    ''' <summary>
    ''' Created in the Load handler, not the constructor, so FormatLabels, FillSeasonalResults,
    ''' HideNonSpecifiedRoomTypes and AddNonCalcsWarningMsg must not run before Load.
    ''' </summary>
    Private ductSystemController As DuctSystemController

    Private Sub DuctSystemDisplayControl_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' The controller must exist before the calls below, because each of them reads from it.
        ductSystemController = New DuctSystemController(mjductSystem, documentFloorplanCollection)
        WarningImage.Image = My.Resources.Warning_Small

        FormatLabels()
        FillSeasonalResults()
        HideNonSpecifiedRoomTypes()
        SizeTablePanel()
    End Sub

    ''' <summary>
    ''' Only stores its arguments; the controller that interprets them is built later, in the Load
    ''' handler.
    ''' </summary>
    Public Sub New(ductSystem As CAD.Document.MJDuctSystem,
                   floorplans As CAD.Document.DocumentFloorplanCollection)
        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        mjductSystem = ductSystem
        documentFloorplanCollection = floorplans
    End Sub

    Public ReadOnly Property DuctSystem As CAD.Document.MJDuctSystem
        Get
            Return mjductSystem
        End Get
    End Property

    ''' <summary>
    ''' Centres the percentage table horizontally inside its group box and keeps its current Y. For
    ''' example, a 400 px group box and a 300 px table give a difference of 100 and an X of 50.
    ''' </summary>
    Private Sub SizeTablePanel()
        Dim tableLayoutPanelBoundsWidth As Integer = DuctLocationPercentageGroupBox.Width
        Dim tableLayoutPanelPercentLocationBoundsWidth As Integer = PercentLocationTableLayoutPanel.Width
        Dim difference As Integer = tableLayoutPanelBoundsWidth - tableLayoutPanelPercentLocationBoundsWidth
        ' "/" produces a Double, and the assignment to Integer rounds half to even, so a
        ' difference of 101 gives 50 and a difference of 103 gives 52.
        Dim divided As Integer = difference / 2
        PercentLocationTableLayoutPanel.Location = New Point(divided, PercentLocationTableLayoutPanel.Location.Y)
    End Sub

    Private Sub FormatLabels()
        ' The plural caption is used only when a real secondary floorplan exists, meaning it is
        ' neither Nothing nor the DUMMY_NONE_FLOORPLAN sentinel.
        If ductSystemController.SecondaryFloorplan Is DuctSystems.DUMMY_NONE_FLOORPLAN Or ductSystemController.SecondaryFloorplan Is Nothing Then
            FloorplanLabel.Text = "Floorplan:"
        Else
            FloorplanLabel.Text = "Floorplan(s):"
        End If
        ScenarioLabel.Text = "Scenario:"

        RoundedFloorPlanAreaLabel.Text = "Rounded Floorplan Area:"

        DuctLocationPercentageGroupBox.Text = "Duct Location Percentages"
        SupplyPercentageLabel.Text = "Supply %"
        ReturnPercentageLabel.Text = "Return %"
        ' The attic row's caption follows the duct location: DuctLocation.Attic shows "Attic", and
        ' any other value shows "On Roof".
        If ductSystemController.AtticDuctLocation = DuctLocation.Attic Then
            AtticPercentageLabel.Text = "Attic"
        Else
            AtticPercentageLabel.Text = "On Roof"
        End If

        OpenCrawlspaceLabel.Text = "Open Crawlspace"
        ClosedCrawlspaceLabel.Text = "Closed Crawlspace"
        BasementCrawlspaceLabel.Text = "Basement/Closed Crawlspace"
        SupplyUnderSlabLabel.Text = "Supply Under Slab"
        ConditionedSpaceLabel.Text = "Conditioned Space"

        DuctSystemAreaSupplyLabel.Text = "Duct System Area (Supply):"
        UserSuppliedDuctSupplyLabel.Text =
            "(User Supplied)"

        DuctSystemAreaReturnLabel.Text = "Duct System Area (Return):"
        UserSuppliedDuctReturnLabel.Text =
            "(User Supplied)"
        HeatingFactorLabel.Text = "Heating Factor:"
        LatentFactorLabel.Text = "Latent Gain:"
        CoolingFactorLabel.Text = "Cooling Factor:"

    End Sub


    Private Sub FillSeasonalResults()
        ' Text for Row 1
        DuctSystemNameLabel.Text = ductSystemController.DuctSystemName
        FlooplanValueLabel.Text = ductSystemController.FloorplanLayoutDescription
        ScenarioLabelValue.Text = Belderio.EnumHelper.EnumHelper.GetDescription(ductSystemController.Scenario)

        ' AndAlso stops the Floorplan property from being read when there is no secondary
        ' floorplan, so the scenario row is hidden in that case instead of throwing.
        Dim showScenarioRow = ductSystemController.SecondaryFloorplan IsNot Nothing AndAlso ductSystemController.SecondaryFloorplan.Floorplan IsNot Nothing
        ScenarioLabel.Visible = showScenarioRow
        ScenarioLabelValue.Visible = showScenarioRow

        RoundedFloorplanAreaValueLabel.Text = LoopCADAddOnBase.UnitTemplates.AreaTemplate.ValueUnitsText(ductSystemController.RoundedFloorplanArea)


        ' Row2: Ductlocation percentages
        AtticPercentageSupplyValueLabel.Text = ductSystemController.SupplyPercent_Attic
        AtticPercentageReturnValueLabel.Text = ductSystemController.ReturnPercent_Attic
        OpenCrawlspaceSupplyValueLabel.Text = ductSystemController.SupplyPercent_OpenCrawlspace
        OpenCrawlspaceReturnValueLabel.Text = ductSystemController.ReturnPercent_OpenCrawlspace
        ClosedCrawlspaceSupplyValueLabel.Text = ductSystemController.SupplyPercent_ClosedCrawlspace
        ClosedCrawlspaceReturnValueLabel.Text = ductSystemController.ReturnPercent_ClosedCrawlspace
        BasementCrawlspaceSupplyValueLabel.Text = ductSystemController.SupplyPercent_BasementClosedCrawlspace
        BasementCrawlspaceReturnValueLabel.Text = ductSystemController.ReturnPercent_BasementClosedCrawlspace
        SupplyUnderSlabSupplyValueLabel.Text = ductSystemController.SupplyPercent_SupplyUnderSlab
        SupplyUnderSlabReturnValueLabel.Text = ductSystemController.ReturnPercent_SupplyUnderSlab
        ConditionedSpaceSupplyValueLabel.Text = ductSystemController.SupplyPercent_ConditionedSpace
        ConditionedSpaceReturnValueLabel.Text = ductSystemController.ReturnPercent_ConditionedSpace


        ' Row 3: Duct System Area
        AddNonCalcsWarningMsg()

        ' Both areas go through the shared area unit template, so they appear in the user's
        ' current area units.
        DuctSystemAreaSupplyValueLabel.Text = LoopCADAddOnBase.UnitTemplates.AreaTemplate.ValueUnitsText(ductSystemController.DuctSystemAreaSupply)
        DuctSystemAreaReturnValueLabel.Text = LoopCADAddOnBase.UnitTemplates.AreaTemplate.ValueUnitsText(ductSystemController.DuctSystemAreaReturn)

        ' The "(User Supplied)" tags appear only for the sides whose area the controller reports
        ' as overridden.
        UserSuppliedDuctSupplyLabel.Visible = ductSystemController.IsDuctSystemAreaSupplyOverridden
        UserSuppliedDuctReturnLabel.Visible = ductSystemController.IsDuctSystemAreaReturnOverridden

        ' Row4: Heating Factors
        HeatingFactorValueLabel.Text = ductSystemController.HeatingFactor
        CoolingFactorValueLabel.Text = ductSystemController.CoolingFactor

        LatentFactorValueLabel.Text = LoopCADAddOnBase.UnitTemplates.HeatlossTemplate.ValueUnitsText(ductSystemController.LatentGain)

        ' Call to create the second split column
        Dim labelValuePairList As New List(Of EvenSplitColumn.LabelValuePair)
        ' The order of these rows, and which optional rows are present, decides where
        ' CreateRiserDropsImage later finds the riser/drop values.
        labelValuePairList = FillDuctSystemDetailColumns()

        Dim rightSideColumn As New EvenSplitColumn.EvenSplitColumnControl(labelValuePairList, MainTableLayoutPanel.ColumnCount)
        ' The detail column goes in row 3, column 0, and spans two columns. AutoSize with
        ' GrowAndShrink lets that row follow the number of detail rows.
        MainTableLayoutPanel.Controls.Add(rightSideColumn, 0, 3)
        MainTableLayoutPanel.SetColumnSpan(rightSideColumn, 2)
        rightSideColumn.Dock = DockStyle.Fill
        rightSideColumn.Margin = New Padding(0, 10, 0, 10)
        rightSideColumn.AutoSize = True
        rightSideColumn.AutoSizeMode = AutoSizeMode.GrowAndShrink

        ' Calls CreateRiserDropsImage. Passes in the spliting column.
        CreateRiserDropsImage(rightSideColumn)

    End Sub

    ''' <summary>
    ''' Places an info icon beside each riser/drop value. The first child of the split column is
    ''' taken as the holder of the column panels. In each panel, a label whose text starts with a
    ''' riser/drop caption is matched, and the control right after it is taken as its value.
    ''' xPosition adds up the widths of the earlier panels, so the icon lands in the right column.
    ''' </summary>
    Private Sub CreateRiserDropsImage(evenSplitColumnControl As EvenSplitColumn.EvenSplitColumnControl)
        Dim listOfControls As New List(Of Control)
        Dim xPosition As Integer = 0

        Dim labelControl As Windows.Forms.Control
        For Each labelControl In evenSplitColumnControl.Controls(0).Controls
            For index As Integer = 0 To labelControl.Controls.Count - 1 Step 1
                Dim labelName As String = labelControl.Controls(index).Text
                If labelName.StartsWith("Unconditioned Supply Risers/Drops") Or labelName.StartsWith("Unconditioned Return Risers/Drops") Then
                    ' Relies on each matching label being followed at index + 1 by its value
                    ' control in the panel's child collection.
                    listOfControls.Add(CreateInfoPicture(labelControl.Controls(index + 1), xPosition))
                End If
            Next
            ' The offset grows only after a panel has been scanned, so icons in the first panel
            ' start at an offset of 0.
            xPosition += labelControl.Width
        Next

        Dim infoPicture As Windows.Forms.Control
        For Each infoPicture In listOfControls
            ' The icons are added to this control rather than to the split column and brought to
            ' front, so they draw over the table layout instead of taking a cell in it.
            Controls.Add(infoPicture)
            infoPicture.BringToFront()
        Next
    End Sub


    ''' <summary>
    ''' Works out the icon position from the column offset, the value control's X and width, and a
    ''' 10 px gap; Y is the value's Y plus 90. For example, an offset of 200, an X of 120, a width
    ''' of 40 and a Y of 30 give an icon at (370, 120).
    ''' </summary>
    Private Function CreateInfoPicture(riserDropValueControl As Windows.Forms.Control, xPosition As Integer) As Windows.Forms.Control
        Dim pointLocation As Point = riserDropValueControl.Location
        Dim riserDropPictureBox As PictureBox = New PictureBox()
        riserDropPictureBox.Anchor = AnchorStyles.Top Or AnchorStyles.Bottom
        riserDropPictureBox.Image = My.Resources.information
        riserDropPictureBox.Size = New Size(20, 20)
        riserDropPictureBox.SizeMode = PictureBoxSizeMode.Zoom
        riserDropPictureBox.TabStop = False
        riserDropPictureBox.Location = New Point(xPosition + riserDropValueControl.Width _
                                                 + pointLocation.X + 10, pointLocation.Y + 90)
        ToolTipRiserDrops.SetToolTip(riserDropPictureBox, RISER_DROPS_TOOLTIP)

        Return riserDropPictureBox

    End Function

    ''' <summary>
    ''' Replaces the seasonal results with a warning panel when there are no calculations or the
    ''' duct system is not specified. Missing calculations take priority, so if both checks fail,
    ''' only the auto-calculation warning is shown.
    ''' </summary>
    Private Sub AddNonCalcsWarningMsg()
        If Not CalculationsExist() Or Not DuctSystemIsSpecified() Then
            NonCalcsWarningPanel.Visible = True
            SeasonalResultsPanel.Visible = False
            If Not CalculationsExist() Then
                AutoCalcWarningPanel.Visible = True
                NoForcedAirWarning.Visible = False
            ElseIf Not DuctSystemIsSpecified() Then
                AutoCalcWarningPanel.Visible = False
                NoForcedAirWarning.Visible = True
            End If
        Else
            NonCalcsWarningPanel.Visible = False
            SeasonalResultsPanel.Visible = True
        End If
    End Sub

    ''' <summary>
    ''' Builds the label/value rows of the right-hand detail column. The attic construction row
    ''' appears only when either attic percentage is above zero, and its caption follows the attic
    ''' location. Each riser/drop row appears only when its count is above zero, so
    ''' CreateRiserDropsImage finds no such row otherwise.
    ''' </summary>
    Private Function FillDuctSystemDetailColumns() As List(Of EvenSplitColumn.LabelValuePair)
        Dim labelValuePairList As New List(Of EvenSplitColumn.LabelValuePair)

        Dim unitTemplates As Units.Templates.UnitTemplates = LoopCADAddOnBase.UnitTemplates

        With labelValuePairList
            .Add(New EvenSplitColumn.LabelValuePair("Duct Insulation:", unitTemplates.RValueTemplate.ValueUnitsText(ductSystemController.DuctInsulation)))
            .Add(New EvenSplitColumn.LabelValuePair("Duct Leakage:", ductSystemController.DuctLeakage.ToString))
            .Add(New EvenSplitColumn.LabelValuePair("Vent Configuration:", Belderio.EnumHelper.EnumHelper.GetDescription(ductSystemController.VentConfiguration)))

            If ductSystemController.SupplyPercent_Attic > 0 Or ductSystemController.ReturnPercent_Attic > 0 Then
                Dim stringAtticLocationConstruction As String = IIf(ductSystemController.AtticDuctLocation = DuctLocation.Attic, "Attic Construction", "On Roof Construction")
                .Add(New EvenSplitColumn.LabelValuePair(stringAtticLocationConstruction + ":", ductSystemController.AtticConstruction.Code))
            End If
            .Add(New EvenSplitColumn.LabelValuePair("Heating Discharge Temperature:", unitTemplates.TemperatureTemplate.ValueUnitsText(ductSystemController.HeatingDischargeTemperature)))
            .Add(New EvenSplitColumn.LabelValuePair("Target Return CFM:", ductSystemController.TargetReturnCFM))

            If ductSystemController.SupplyRisersDrops > 0 Then
                .Add(New EvenSplitColumn.LabelValuePair("Unconditioned Supply Risers/Drops:", ductSystemController.SupplyRisersDrops))
            End If
            If ductSystemController.ReturnRisersDrops > 0 Then
                .Add(New EvenSplitColumn.LabelValuePair("Unconditioned Return Risers/Drops:", ductSystemController.ReturnRisersDrops))
            End If

            .Add(New EvenSplitColumn.LabelValuePair("Supply Outlet Position:", Belderio.EnumHelper.EnumHelper.GetDescription(ductSystemController.SupplyOutletPosition)))
            .Add(New EvenSplitColumn.LabelValuePair("Return Grille Position:", Belderio.EnumHelper.EnumHelper.GetDescription(ductSystemController.ReturnGrillePosition)))

        End With
        Return labelValuePairList

    End Function


    ''' <summary>
    ''' Hides a duct location's caption and both of its values only when the supply and return
    ''' percentages are both zero. The conditioned space row is never hidden here.
    ''' </summary>
    Private Sub HideNonSpecifiedRoomTypes()

        'Attic
        If ductSystemController.SupplyPercent_Attic = 0 And ductSystemController.ReturnPercent_Attic = 0 Then
            AtticPercentageLabel.Visible = False
            AtticPercentageSupplyValueLabel.Visible = False
            AtticPercentageReturnValueLabel.Visible = False
        End If
        'Open Crawlspace
        If ductSystemController.SupplyPercent_OpenCrawlspace = 0 And ductSystemController.ReturnPercent_OpenCrawlspace = 0 Then
            OpenCrawlspaceLabel.Visible = False
            OpenCrawlspaceSupplyValueLabel.Visible = False
            OpenCrawlspaceReturnValueLabel.Visible = False
        End If
        'Closed Crawlspace
        If ductSystemController.SupplyPercent_ClosedCrawlspace = 0 And ductSystemController.ReturnPercent_ClosedCrawlspace = 0 Then
            ClosedCrawlspaceLabel.Visible = False
            ClosedCrawlspaceSupplyValueLabel.Visible = False
            ClosedCrawlspaceReturnValueLabel.Visible = False
        End If
        'Basement Closed Crawlspace
        If ductSystemController.SupplyPercent_BasementClosedCrawlspace = 0 And ductSystemController.ReturnPercent_BasementClosedCrawlspace = 0 Then
            BasementCrawlspaceLabel.Visible = False
            BasementCrawlspaceSupplyValueLabel.Visible = False
            BasementCrawlspaceReturnValueLabel.Visible = False
        End If
        'Supply Under Slab
        If ductSystemController.SupplyPercent_SupplyUnderSlab = 0 And ductSystemController.ReturnPercent_SupplyUnderSlab = 0 Then
            SupplyUnderSlabLabel.Visible = False
            SupplyUnderSlabSupplyValueLabel.Visible = False
            SupplyUnderSlabReturnValueLabel.Visible = False
        End If

    End Sub

    ''' <summary>
    ''' Refresh repaints the group box and its children at once, rather than waiting for a later
    ''' paint message.
    ''' </summary>
    Public Sub RedrawDuctLocationPercentages()
        DuctLocationPercentageGroupBox.Refresh()
    End Sub

    Public Event DuctSystemEditClicked(sender As Object, e As DuctLoadDisplayControlClickEventArgs)
    Private Sub EditDuctSystemLinkLabel_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles EditDuctSystemLinkLabel.LinkClicked
        ' The index is looked up in the current document's list at click time rather than stored,
        ' so it reflects any systems added or removed since this control was built.
        Dim vectorLoadIndex As Integer = CAD.Application.App.AW.CurrentDocument.DesignSettings.ManualJ.DuctSystems.IndexOf(mjductSystem)
        RaiseEvent DuctSystemEditClicked(Me, New DuctLoadDisplayControlClickEventArgs(mjductSystem, vectorLoadIndex))
    End Sub

    Public Event DuctSystemDeleteClicked(sender As Object, e As DuctLoadDisplayControlClickEventArgs)
    Private Sub OnDeleteDuctSystemLinkLabel_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles DeleteDuctSystemLinkLabel.LinkClicked
        Dim vectorLoadIndex As Integer = CAD.Application.App.AW.CurrentDocument.DesignSettings.ManualJ.DuctSystems.IndexOf(mjductSystem)
        RaiseEvent DuctSystemDeleteClicked(Me, New DuctLoadDisplayControlClickEventArgs(mjductSystem, vectorLoadIndex))
    End Sub

    ''' <summary>
    ''' Calculations count as present whenever the current document has a JBuilding, whatever its
    ''' contents.
    ''' </summary>
    Private Function CalculationsExist() As Boolean
        Dim jBuilding = CAD.Application.App.AW.CurrentDocument.JBuilding

        Return jBuilding IsNot Nothing
    End Function

    ''' <summary>
    ''' A duct system counts as specified when its rounded floorplan area is above zero square feet.
    ''' Comparing against 0 * Feet2 keeps the check in the unit-aware area type.
    ''' </summary>
    Private Function DuctSystemIsSpecified() As Boolean
        Dim isSpecifed As Boolean

        Try
            isSpecifed = ductSystemController.RoundedFloorplanArea > (0 * Units.UnitArea.Feet2)
        Catch
            ' If reading or comparing the area throws, the system is treated as specified, so the
            ' results stay visible and the no-forced-air warning is not shown.
            isSpecifed = True
        End Try

        Return isSpecifed
    End Function

    ''' <summary>
    ''' Creates a new command on each click and runs it. The values on this control are filled only
    ''' during Load, so this handler does not refresh them.
    ''' </summary>
    Private Sub OnUpdateLinkLabel_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles LinkLabelUpdate.LinkClicked
        Dim updateCommand As New UpdateRadiantCalculationsCommand

        updateCommand.Execute()
    End Sub

End Class
End Namespace
