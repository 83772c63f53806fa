' Opens a modal room-properties editor for a QuickDesignArea, binds its inputs straight to the
' area, its construction defaults and a copy of its radiant panel structure, and then keeps or
' rolls back the edits when the dialog closes. ShowDialog snapshots the area with Save and clones
' the panel structure before calling Initialize. Initialize picks a CSA 2012 or legacy layout from
' the document's foundation loss model and then binds the inputs both layouts share. The summary
' area shows either an HTML CSA summary or the HeatlossSummaryControl; ShowCSASummary and
' ShowLegacyHeatLoss swap them so only one is visible. On OK, pending insulation and panel changes
' are written back; on any other result the snapshot is loaded again.
Imports Belderio.Heatloss
Imports Belderio.Heatloss.Method
Imports Belderio.HeatLoss.CSA2012
Imports Belderio.HeatLoss.ASHRAE62
Imports Belderio.UI
Imports Belderio.Radiant
Imports Belderio.Heatloss.UI
Imports Belderio.Heatloss.UI.CSA2012
Imports Belderio.CAD.Document
Imports Belderio.CAD.Application
Imports Belderio.Units
Imports Belderio.Heatloss.UI.ASHRAE62
Imports Belderio.Library

Partial Public Class QuickDesignAreaForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Reads the method ID from the area's own document settings, whereas InitializeForCSA2012
    ''' reads it from App.AW.CurrentDocument.
    ''' </summary>
    Private Function HeatlossMethodID() As String
        Return quickDesignArea.Document.DesignSettings.HeatlossMethodID
    End Function

    ''' <summary>
    ''' Shadows hides the base ShowDialog for callers typed as this form. The fields must be set
    ''' before Initialize runs, because Initialize binds controls to quickDesignArea and to
    ''' radiantPanelStructure.
    ''' </summary>
    Public Shadows Function ShowDialog(ByVal roomArea As QuickDesignArea) As DialogResult
        Me.quickDesignArea = roomArea
        ' This snapshot is the only means of undoing bound edits, which reach the area as they are
        ' made; it is reloaded whenever the dialog is not closed with OK.
        storage = roomArea.Save
        ' The suspended-panel insulation input edits this clone, so the live panel structure
        ' changes only when OK is pressed and the clone's state differs.
        radiantPanelStructure = quickDesignArea.FloorHeatingPanel.RadiantPanel.PanelStructure.Clone
        isApplied = False
        Initialize()
        Dim result As DialogResult = MyBase.ShowDialog()
        If result = DialogResult.OK Then
            ' The pending value was seeded from the current insulation in Initialize. The
            ' Constructions object is cloned before the new insulation is set, so the instance
            ' held before is replaced rather than changed.
            If Me._measureBasementWallInsulationDirty IsNot Nothing AndAlso Me._measureBasementWallInsulationDirty <> quickDesignArea.Constructions.CSABasement.WallInsulation Then
                quickDesignArea.Constructions.CSABasement = quickDesignArea.Constructions.CSABasement.Clone
                quickDesignArea.Constructions.CSABasement.WallInsulation = Me._measureBasementWallInsulationDirty
            End If
            If Me._measureSlabOnGradeInsulationDirty IsNot Nothing AndAlso Me._measureSlabOnGradeInsulationDirty <> quickDesignArea.Constructions.CSASlab.Insulation Then
                quickDesignArea.Constructions.CSASlab = quickDesignArea.Constructions.CSASlab.Clone
                quickDesignArea.Constructions.CSASlab.Insulation = Me._measureSlabOnGradeInsulationDirty
            End If
            If Not radiantPanelStructure Is Nothing Then
                ' Save states are compared instead of references, since the clone is always a
                ' different object. If they match, the original structure is kept.
                If Not radiantPanelStructure.SaveState.IsEqualTo(quickDesignArea.FloorHeatingPanel.RadiantPanel.PanelStructure.SaveState) Then
                    quickDesignArea.FloorHeatingPanel.RadiantPanel.PanelStructure = radiantPanelStructure
                    Return result
                End If
            End If

        Else
            ' Any result other than OK, including Cancel and closing the window, restores the
            ' snapshot.
            quickDesignArea.Load(storage)
        End If
        Return result
    End Function


    ''' <summary>
    ''' Order matters: the layout-specific setup runs first, then structure-type visibility, then
    ''' the shared bindings. Later blocks override earlier visibility; for example, a manual
    ''' heatloss basement still hides DepthBelowGradePanel at the manual check.
    ''' </summary>
    Private Sub Initialize()
        Text = "Room Properties - " & quickDesignArea.Floorplan.Name & " \ " & quickDesignArea.Name
        Select Case quickDesignArea.Document.DesignSettings.FoundationLossModel
            Case FoundationLossModel.CSA2012
                InitializeForCSA2012()
            Case FoundationLossModel.Legacy
                InitializeForLegacy()
        End Select
        ' Basement and slab rooms show ground-contact settings instead of suspended-panel
        ' insulation. For every other type, the CSA basement control is hidden even after
        ' InitializeForCSA2012 has shown it.
        If quickDesignArea.StructureType = HeatLoss.FloorplanStructureType.BasementFloor Or quickDesignArea.StructureType = HeatLoss.FloorplanStructureType.SlabOnGrade Then
            HideGroundContact()
            SuspendedPanelInsulationPanel.Visible = False
        Else
            BasementPanel.Visible = False
            SlabOnGradePanel.Visible = False
            CsABasementSettingsControl.Visible = False
            SuspendedPanelInsulationPanel.Visible = True
            ' The binding path reaches into the cloned structure, so without a primary insulation
            ' layer there is nothing to bind and the panel stays hidden.
            If Not radiantPanelStructure.PrimaryInsulationLayer Is Nothing Then
                SuspendedPanelInsMeasureInputTextBox.BindValue(radiantPanelStructure, "PrimaryInsulationLayer.RV", LoopCADInputTemplates.GetTemplateForPanelInsulation(radiantPanelStructure))
            Else
                SuspendedPanelInsulationPanel.Visible = False
            End If

        End If
        Dim _constructions As Belderio.CAD.Document.Building.ConstructionDefaults
        _constructions = quickDesignArea.Constructions
        WallConstructionInput.BindValue(_constructions, "Wall", App.AW.MeasureInputTemplates.InsulationInputTemplate)
        WallConstructionInput.StructureType = Heatloss.StructureConstructionTypes.Wall
        WindowConstructionInput.BindValue(_constructions, "Window", App.AW.MeasureInputTemplates.InsulationInputTemplate)
        WindowConstructionInput.StructureType = StructureConstructionTypes.Window
        DoorConstructionInput.BindValue(_constructions, "Door", App.AW.MeasureInputTemplates.InsulationInputTemplate)
        DoorConstructionInput.StructureType = StructureConstructionTypes.Door
        RoofConstructionInput.BindValue(_constructions, "Roof", App.AW.MeasureInputTemplates.InsulationInputTemplate)
        RoofConstructionInput.StructureType = StructureConstructionTypes.Roof
        SkylightConstructionInput.BindValue(_constructions, "Skylight", App.AW.MeasureInputTemplates.InsulationInputTemplate)
        SkylightConstructionInput.StructureType = StructureConstructionTypes.Skylight
        UnheatedFloorConstructionInput.BindValue(_constructions, "UnheatedFloor", App.AW.MeasureInputTemplates.InsulationInputTemplate)
        UnheatedFloorConstructionInput.StructureType = StructureConstructionTypes.Floor


        ' The browser is laid over the summary control so the two occupy the same area when they
        ' are swapped.
        CSASummaryWebBrowser.Location = New Point(HeatlossSummaryControl1.Location.X, HeatlossSummaryControl1.Location.Y)
        CSASummaryWebBrowser.Width = HeatlossSummaryControl1.Width
        CSASummaryWebBrowser.Height = HeatlossSummaryControl1.Height

        DepthBelowGradeInputBox.BindValue(quickDesignArea, "AverageDepthBelowGrade", App.AW.MeasureInputTemplates.DepthBelowGradeInputTemplate)
        BasementHeightAboveGradeTextBox.BindValue(quickDesignArea, "BasementHeightAboveGrade", App.AW.MeasureInputTemplates.DepthBelowGradeInputTemplate)
        If quickDesignArea.StructureType = HeatLoss.FloorplanStructureType.BasementFloor Then
            DepthBelowGradePanel.Visible = True
            BasementHeightAboveGradePanel.Visible = True
            ' Seeds the pending value with the current insulation so ShowDialog writes back only
            ' if it differs. Any non-basement type, heated spaces included, seeds the slab value
            ' instead.
            _measureBasementWallInsulationDirty = quickDesignArea.Constructions.CSABasement.WallInsulation
        Else
            DepthBelowGradePanel.Visible = False
            BasementHeightAboveGradePanel.Visible = False
            _measureSlabOnGradeInsulationDirty = quickDesignArea.Constructions.CSASlab.Insulation
        End If
        RoomAreaInputBox.BindValue(quickDesignArea, "Area", App.AW.MeasureInputTemplates.RoomAreaInputTemplate)
        RoomHeightInputBox.BindValue(quickDesignArea, "Height", App.AW.MeasureInputTemplates.CeilingHeightInputTemplate)
        SkylightAreaInputBox.BindValue(quickDesignArea, "SkylightArea", App.AW.MeasureInputTemplates.AreaInputTemplateAllowZero)
        CeilingAreaInputBox.BindValue(quickDesignArea, "NetCeilingArea", App.AW.MeasureInputTemplates.RoomAreaInputTemplate)

        listenCSAUpdates()
        RoomNameTextBox.DataBindings.Clear()
        ' Existing bindings are cleared first, because adding a second binding for Text throws.
        ' OnValidation pushes the name to the area only when the box validates, not on each
        ' keystroke.
        RoomNameTextBox.DataBindings.Add("Text", quickDesignArea, "Name", False, DataSourceUpdateMode.OnValidation)
        FloorCoveringInputBox.BindValue(quickDesignArea, "FloorCovering", LoopCADAddOnBase.MeasureInputTemplates.InsulationInputTemplate)
        FloorCoveringInputBox.StructureType = StructureConstructionTypes.FloorCovering
        MaxSurfaceTempTextBox.BindValue(quickDesignArea.FloorHeatingPanel, "TargetSurfaceTemp", LoopCADAddOnBase.MeasureInputTemplates.SurfaceTemperatureTemplate)
        HeatingDesignTempTextBox.BindValue(quickDesignArea, "HeatingDesignTemperature", LoopCADAddOnBase.MeasureInputTemplates.RoomHeatingTemperatureInputTemplate)

        ' Index 0 means heated and index 1 not heated, mapped from SpaceAboveHeated.
        SpaceAboveCombo.Items.Clear()
        SpaceAboveCombo.Items.Add("Heated")
        SpaceAboveCombo.Items.Add("Not Heated")
        If quickDesignArea.SpaceAboveHeated Then
            SpaceAboveCombo.SelectedIndex = 0
        Else
            SpaceAboveCombo.SelectedIndex = 1
        End If
        SpaceBelowCombo.DataSource = SpaceBelowType.SpaceBelowList
        SpaceBelowCombo.SelectedItem = quickDesignArea.ExposedSpaceBelow

        ' Shown only when the room is manual, spreadsheet heatloss is enabled, and the document as
        ' a whole is not set to manual heatloss. All three operands are evaluated because And does
        ' not short-circuit.
        ManualHeatLossPanel.Visible = quickDesignArea.IsManualHeatloss And LoopCADAddOnBase.Instance.IsSpreadsheetHeatlossEnabled And Not quickDesignArea.Floorplan.Document.DesignSettings.IsManualHeatloss
        ManualHeatLossInputBox.BindValue(quickDesignArea, "ManualUnitHeatLoss", App.AW.MeasureInputTemplates.UnitLoadTemplate)
        ' Heated area is bound only for radiant rooms; for any other heating type it is hidden and
        ' disabled and left unbound.
        If quickDesignArea.HeatingType <> Heatloss.HeatingType.Radiant Then
            HeatedAreaPanel.Visible = False
            HeatedAreaInputBox.Enabled = False
        Else
            HeatedAreaInputBox.BindValue(quickDesignArea.FloorHeatingPanel, "TubingArea", App.AW.MeasureInputTemplates.RoomAreaInputTemplate)
        End If
        ' Manual rooms hide the geometry inputs. The else branch leaves SpaceBelowPanel and
        ' DepthBelowGradePanel as set elsewhere.
        If quickDesignArea.IsManualHeatloss Then
            SpaceAbovePanel.Visible = False
            SpaceBelowPanel.Visible = False
            HeightPanel.Visible = False
            DepthBelowGradePanel.Visible = False
            SkylightPanel.Visible = False
        Else
            SpaceAbovePanel.Visible = True
            HeightPanel.Visible = True
            SkylightPanel.Visible = True
            FloorCoveringPanel.Visible = True
        End If
        ' This has the final say on SpaceBelowPanel: it is visible only for heated spaces with
        ' auto backloss enabled, whatever the manual check set.
        If quickDesignArea.Document.DesignSettings.IsAutoBacklossEnabled And quickDesignArea.StructureType = HeatLoss.FloorplanStructureType.HeatedSpace Then
            SpaceBelowPanel.Visible = True
        Else
            SpaceBelowPanel.Visible = False
        End If

    End Sub
    ''' <summary>
    ''' Hides the legacy basement and slab panels in favour of the CSA settings control. Only the
    ''' CSA 2012 method gets the HTML summary; ASHRAE, manual and any other method ID all fall
    ''' through to the legacy summary.
    ''' </summary>
    Private Sub InitializeForCSA2012()
        BasementPanel.Visible = False
        SlabOnGradePanel.Visible = False
        CsABasementSettingsControl.Visible = True
        If App.AW.CurrentDocument.DesignSettings.HeatlossMethodID = CSA2012Heatloss.MethodID Then
            ShowCSASummary()
        ElseIf App.AW.CurrentDocument.DesignSettings.HeatlossMethodID = ASHRAEHeatloss.MethodID Then
            ShowLegacyHeatLoss()
        ElseIf App.AW.CurrentDocument.DesignSettings.HeatlossMethodID = ManualHeatlossMethod.MethodID Then

            ShowLegacyHeatLoss()
        Else
            ShowLegacyHeatLoss()
        End If

    End Sub
    Private Sub InitializeForLegacy()
        ' The slab panel is moved to the basement panel's position so either one fills the same
        ' slot; the structure type then decides which is visible.
        SlabOnGradePanel.Top = BasementPanel.Top
        SlabOnGradePanel.Visible = True
        CsABasementSettingsControl.Visible = False
        Select Case quickDesignArea.StructureType
            Case Heatloss.FloorplanStructureType.HeatedSpace
                SlabOnGradePanel.Visible = False
                BasementPanel.Visible = False
            Case Heatloss.FloorplanStructureType.SlabOnGrade
                SlabOnGradePanel.Visible = True
                BasementPanel.Visible = False
            Case Heatloss.FloorplanStructureType.BasementFloor
                SlabOnGradePanel.Visible = False
                BasementPanel.Visible = True
        End Select
        ' ASHRAE listeners are attached only on this path, while Initialize attaches CSA listeners
        ' for both models.
        listenASHRAEUpdates()
        ShowLegacyHeatLoss()


    End Sub


    Public Sub ShowCSASummary()
        ' The room is looked up in the document's cached CSA building; if it is not there, the
        ' legacy summary control is shown instead.
        Dim room As Belderio.HeatLoss.CSA2012.Room = quickDesignArea.Document.Cached_CSABuilding.Rooms.FindRoom(quickDesignArea)
        If Not room Is Nothing Then
            ' Layout is suspended while the browser is repositioned and its HTML is replaced, and
            ' resumed once the swap is done.
            CSASummaryWebBrowser.SuspendLayout()
            CSASummaryWebBrowser.Location = HeatlossSummaryControl1.Location
            CSASummaryWebBrowser.Width = HeatlossSummaryControl1.Width
            CSASummaryWebBrowser.Height = HeatlossSummaryControl1.Height
            ' The HTML is built from the room's load result, with the application's heat loss and
            ' area display templates.
            CSASummaryWebBrowser.DocumentText = CSASummaryHtmlBuilder.BuildText(room.LoadResult, App.AW.MeasureDisplayTemplates.HeatlossTemplate, App.AW.MeasureDisplayTemplates.AreaTemplate)
            CSASummaryWebBrowser.Visible = True
            HeatlossSummaryControl1.Visible = False
            CSASummaryWebBrowser.ResumeLayout()
        Else
            ShowLegacyHeatLoss()
        End If
    End Sub
    Public Sub ShowLegacyHeatLoss()
        HeatlossSummaryControl1.Mode = HeatlossSummaryControl.HLSummaryMode.FloorplanMode

        HeatlossSummaryControl1.ShowInteriorArea = False
        ' The width is fixed at 505 before initialization, and ShowCSASummary copies this width to
        ' the browser.
        HeatlossSummaryControl1.Width = 505
        HeatlossSummaryControl1.SuspendLayout()
        ' Non-manual rooms pass only the computed summary. Manual rooms wrap the single area in a
        ' list so PropertyValue can address ManualUnitHeatLoss and IsManualHeatLoss on it by name;
        ' these are passed as the third and fourth arguments.
        If Not quickDesignArea.IsManualHeatloss Then
            HeatlossSummaryControl1.Initialize(quickDesignArea.GetHeatlossSummary, Nothing, Nothing, Nothing, False)
        Else
            Dim tmpList As New List(Of QuickDesignArea)
            tmpList.Add(quickDesignArea)
            Dim heatloadProperty As New Belderio.Library.PropertyValue(Of Belderio.Units.Measure(Of Belderio.Units.UnitPowerFlux))(tmpList, "ManualUnitHeatLoss")
            Dim isManualHeatlossProperty As New PropertyValue(Of Boolean)(tmpList, "IsManualHeatLoss")
            HeatlossSummaryControl1.Initialize(quickDesignArea.GetHeatlossSummary, Nothing, heatloadProperty, isManualHeatlossProperty, False)
        End If
        HeatlossSummaryControl1.ResumeLayout(True)
        HeatlossSummaryControl1.Visible = True
        ' Hiding the browser ensures only the summary control is shown in the shared area.
        CSASummaryWebBrowser.Visible = False

    End Sub

End Class
