' Shows one floorplan drawing's settings together with its heat loss summary and, when cooling is
' enabled, a radiant cooling summary. ShowDialog stores the drawing, runs a document design update
' and then builds the tabs. The heat loss tab shows one of three views: a ManualJ zone load
' control in ManualJ mode, a heat loss summary control, or an HTML report in a web browser for the
' CSA2012 method. Apply and OK write the settings inside one transaction, run the design update
' again and rebuild the heat loss tab. Cooling totals come from a private binder class that sums
' the radiant-cooling rooms when it is constructed.
Imports DevComponents.DotNetBar.Controls
Imports DevComponents.Editors.DateTimeAdv
Imports DevComponents.DotNetBar
Imports Belderio.CAD.Document
Imports Belderio.CAD.Application
Imports Belderio.CAD.Document.DrawingEntities
Imports Belderio.Units
Imports Belderio.HeatLoss
Imports ASHRAEHeatloss = Belderio.HeatLoss.ASHRAE.Heatloss
Imports CSA2012Heatloss = Belderio.HeatLoss.CSA2012.Heatloss
Imports ManualHeatlossMethod = Belderio.HeatLoss.ManualHeatloss.Heatloss
Imports CSAHeatloss = Belderio.HeatLoss.CSA2001.Heatloss
Imports CSA2012
Imports Belderio.CAD.Document.ToolSettings
Imports Belderio.HeatLoss.ManualJ

Public Class FloorplanPropertiesDialog
    ''' <summary>
    ''' Set only by ShowDialog and read by every other method, so ShowDialog must run before any of
    ''' them; those methods assign it to FloorplanDrawing variables.
    ''' </summary>
    Private _drawing As CADDrawing
    ''' <summary>
    ''' Shows the dialog.
    ''' </summary>
    ''' <param name="owner">The dialog owner.</param>
    ''' <param name="drawing">The drawing.</param>
    ''' <returns></returns>
    Public Overloads Function ShowDialog(ByVal owner As System.Windows.Forms.IWin32Window, drawing As CADDrawing) As System.Windows.Forms.DialogResult
        _drawing = drawing

        ' The design update runs before any tab is filled; ApplyChanges keeps the same order of
        ' update first, then rebuild.
        App.AW.UpdateDocumentDesign()

        FloorplanSettingsControl1.Init(drawing)
        SetHeatlossTabContent()
        ' The circuit settings tab is removed every time the dialog is shown.
        HideCircuitSettingsTab()

        If App.AW.CurrentDocument.RadiantDesignDefaults.IsCoolingEnabled Then
            SetCoolingTabContent()
        Else
            ' With cooling disabled, the cooling tab is dropped and SetCoolingTabContent is never
            ' called.
            TabControl1.TabPages.Remove(CoolingSummaryTab)
        End If

        Return MyBase.ShowDialog(owner)
    End Function
    ''' <summary>
    ''' Sets the content for the heat loss tab.
    ''' </summary>
    Private Sub SetHeatlossTabContent()
        Dim drawFloorPlane As FloorplanDrawing = _drawing
        Dim heatlossSummary = drawFloorPlane.GetHeatlossSummary

        ' Disposing a WinForms control removes it from its parent's Controls collection, so the
        ' loop walks backwards to avoid skipping entries; Clear then empties whatever remains.
        For i As Integer = HeatlossTabPage.Controls.Count - 1 To 0 Step -1
            HeatlossTabPage.Controls(i).Dispose()
        Next
        HeatlossTabPage.Controls.Clear()
        ' ManualJ mode replaces the whole method-based choice below with a zone load view.
        If Not LoopCADAddOnBase.Instance().IsManualJ Then
            Dim isSurfaceInputMethod As Boolean
            ' Every listed method except CSA2012 sets surface input to True; an ID not listed
            ' leaves the Boolean at its default False and falls into the CSA2012 web report
            ' branch. Only ASHRAE with the ManualJ foundation model and CSA2001 rename the tab.
            Select Case App.AW.CurrentDocument.DesignSettings.HeatlossMethodID

                Case ASHRAEHeatloss.MethodID
                    If App.AW.CurrentDocument.DesignSettings.FoundationLossModel = FoundationLossModel.ManualJ Then
                        isSurfaceInputMethod = True
                        HeatlossTabPage.Text = "Heat Loss Summary"
                    Else
                        isSurfaceInputMethod = True
                    End If

                Case CSA2012Heatloss.MethodID
                    isSurfaceInputMethod = False

                Case ManualHeatlossMethod.MethodID
                    isSurfaceInputMethod = True

                Case CSAHeatloss.MethodID
                    isSurfaceInputMethod = True
                    HeatlossTabPage.Text = "Heat Loss Summary"
            End Select

            If isSurfaceInputMethod Then
                TabControl1.TabPages.Remove(CSA2012HLTabPage)
                Dim ctrl As New HeatlossSummaryControl
                HeatlossTabPage.Controls.Add(ctrl)
                ctrl.Location = New Point(0, 20)
                ctrl.Size = New Size(515, 468)
                ' The control is placed 20 pixels down in a fixed 515 by 468 area and receives the
                ' floorplan's summary fetched above.
                ctrl.Initialize(heatlossSummary, Nothing, Nothing, Nothing, True)

            Else
                TabControl1.TabPages.Remove(HeatlossTabPage)

                CSA2012HeatLossWebBrowser.SuspendLayout()

                Dim cCollection As New Belderio.HeatLoss.CSA2012.RoomCollection
                Dim missingCalcs As Boolean = False
                ' Only heated or cooled rooms count. If any of them has no cached CSA room, a
                ' single missing one sets the flag, and the whole report is replaced by the update
                ' message rather than showing partial totals.
                For Each cRoom In drawFloorPlane.Rooms
                    If (cRoom.IsHeated Or cRoom.IsCooled) Then
                        If cRoom.Cached_CSARoom Is Nothing = False Then
                            cCollection.Add(cRoom.Cached_CSARoom)
                        Else
                            missingCalcs = True
                        End If
                    End If
                Next

                If missingCalcs = False Then
                    ' The report is built from the combined load result of the collected rooms and
                    ' uses the application's heat loss and area display templates for units.
                    CSA2012HeatLossWebBrowser.DocumentText = BuildText(cCollection.LoadResult, App.AW.MeasureDisplayTemplates.HeatlossTemplate, App.AW.MeasureDisplayTemplates.AreaTemplate)
                Else
                    CSA2012HeatLossWebBrowser.DocumentText = "The heat loss calculations need to be updated.  Please update the calculations to see the heat loss summary."
                End If
                CSA2012HeatLossWebBrowser.ResumeLayout()
            End If
        Else
            TabControl1.TabPages.Remove(CSA2012HLTabPage)
            Dim zoneSummaryControl As New ManualJLoadSummaryControl
            HeatlossTabPage.Controls.Add(zoneSummaryControl)
            zoneSummaryControl.Location = New Point(0, 0)
            ' The control fills the tab's width and leaves 40 pixels free at the bottom.
            zoneSummaryControl.Size = New Size(HeatlossTabPage.Width, HeatlossTabPage.Height - 40)

            Dim zoneLoad As New JZoneLoad
            ' A lone room's zone load is used directly, whatever its heated or cooled flags. With
            ' several rooms, only heated or cooled ones are summed into a fresh JZoneLoad: for
            ' rooms A heated, B neither and C cooled, the result is new.Add(A).Add(C). With no
            ' rooms, the empty new load is shown.
            If drawFloorPlane.Rooms.Count = 1 Then
                Dim singleRoom = drawFloorPlane.Rooms()(0)
                zoneLoad = singleRoom.JZoneLoad
            Else
                For Each zoneRoom In drawFloorPlane.Rooms
                    If zoneRoom.IsHeated Or zoneRoom.IsCooled Then
                        zoneLoad = zoneLoad.Add(zoneRoom.JZoneLoad)
                    End If
                Next
            End If
            zoneSummaryControl.ZoneLoad = zoneLoad
            zoneSummaryControl.RefreshView()
        End If
    End Sub


    ''' <summary>
    ''' Sets the UI content for the cooling summary panel
    ''' </summary>
    Private Sub SetCoolingTabContent()
        If App.AW.CurrentDocument.RadiantDesignDefaults.IsCoolingEnabled Then
            ' All totals are computed in the binder's constructor, so the labels reflect the
            ' drawing as it stood when the dialog opened; ApplyChanges does not rebuild this tab.
            Dim coolingBinder As New CoolingTabBinder(_drawing)

            ' Power values use the heat loss template, per-area values use the unit load template,
            ' and area and volume use the room input templates.
            Dim rtHL = LoopCADAddOnBase.MeasureInputTemplates.HeatLossTemplate
            Dim rtULoad = LoopCADAddOnBase.MeasureInputTemplates.UnitLoadTemplate
            Dim rtArea = LoopCADAddOnBase.MeasureInputTemplates.RoomAreaInputTemplate
            Dim rtVol = LoopCADAddOnBase.MeasureInputTemplates.RoomVolumeInputTemplate

            ' The property name strings must match CoolingTabBinder's property names exactly, so
            ' renaming either side means updating both.
            RCInteriorRoomAreaMeasureLabel.BindValue(coolingBinder, "AreaInt", rtArea)
            RCGrossRoomAreaMeasureLabel.BindValue(coolingBinder, "AreaGross", rtArea)
            RCRoomVolumeMeasureLabel.BindValue(coolingBinder, "Volume", rtVol)

            'Cooling Loads
            RCRoomLoadMeasureLabel.BindValue(coolingBinder, "RoomLoad", rtHL)
            RCRoomLoadUnitMeasurelabel.BindValue(coolingBinder, "RoomLoadUnit", rtULoad)
            RCPanelOutputMeasureLabel.BindValue(coolingBinder, "PanelOutput", rtHL)
            RCPanelOutputUnitMeasureLabel.BindValue(coolingBinder, "PanelOutputUnit", rtULoad)
            RCSupplementalLoadMeasureLabel.BindValue(coolingBinder, "Supplemental", rtHL)
            RCSupplementalUnitLoadMeasureLabel.BindValue(coolingBinder, "SupplementalUnit", rtULoad)
            RCPanelBackLossMeasureLabel.BindValue(coolingBinder, "PanelBackloss", rtHL)
            RCPanelBackUnitLossMeasureLabel.BindValue(coolingBinder, "PanelBacklossUnit", rtULoad)
            RCTotalCoolingLoadMeasureLabel.BindValue(coolingBinder, "TotalRadiantCoolingLoad", rtHL)
            RCTotalCoolingUnitLoadMeasureLabel.BindValue(coolingBinder, "TotalRadiantCoolingLoadUnit", rtULoad)
            RCRecoveredPanelLossMeasureLabel.BindValue(coolingBinder, "RecoveredPanelLoss", rtHL)
            RCRecoveredPanelUnitLossMeasureLabel.BindValue(coolingBinder, "RecoveredPanelLossUnit", rtULoad)
            RCNetCoolingLoadMeasureLabel.BindValue(coolingBinder, "NetRadiantCoolingLoad", rtHL)
            RCNetCoolingUnitLoadMeasureLabel.BindValue(coolingBinder, "NetRadiantCoolingLoadUnit", rtULoad)

            CoolingSummaryTab.Visible = True
        Else
            TableLayoutPanel2.Visible = False
        End If
    End Sub

    ''' <summary>
    ''' A floorplan without its own offset inherits the document's default circuit layout offset.
    ''' </summary>
    Private Function GetDefaultCircuitOffset(ByVal floorplan As FloorplanDrawing) As Measure(Of UnitLength)
        If floorplan.Settings.DefaultCircuitOffset Is Nothing Then
            Return Me._drawing.Document.RadiantDesignDefaults.DefaultCircuitLayoutSettings.OffsetFromWalls
        End If
        Return floorplan.Settings.DefaultCircuitOffset
    End Function

    ''' <summary>
    ''' A null or empty pattern ID on the floorplan falls back to the document's default pattern.
    ''' </summary>
    Private Function GetDefaultCircuitLayoutPatternID(ByVal floorplan As FloorplanDrawing) As String
        If String.IsNullOrEmpty(floorplan.Settings.DefaultCircuitLayoutPatternID) Then
            Return Me._drawing.Document.RadiantDesignDefaults.DefaultCircuitLayoutSettings.LayoutPatternID
        End If
        Return floorplan.Settings.DefaultCircuitLayoutPatternID
    End Function
    Private Sub HideCircuitSettingsTab()
        TabControl1.TabPages.Remove(Me.CircuitSettingsTab)
    End Sub

    Private Sub ApplyCircuitSettings(ByVal floorplan As FloorplanDrawing)
        ' The offset is written only when a binder exists and its value differs from the effective
        ' one, own or inherited, so an unchanged value leaves a floorplan that has no offset still
        ' inheriting the document default.
        If _circuitBinder IsNot Nothing AndAlso Not GetDefaultCircuitOffset(floorplan).Equals(Me._circuitBinder.DefaultCircuitOffset) Then
            floorplan.Settings.DefaultCircuitOffset = Me._circuitBinder.DefaultCircuitOffset
        End If
        ' The comparison uses the binder's layout, but the value stored is the combo box's
        ' SelectedValue.
        If Me.DefaultCircuitPatternComboBox.SelectedItem IsNot Nothing AndAlso Not Me.GetDefaultCircuitLayoutPatternID(floorplan).Equals(Me._circuitBinder.DefaultCircuitLayout) Then
            floorplan.Settings.DefaultCircuitLayoutPatternID = CStr(Me.DefaultCircuitPatternComboBox.SelectedValue)
        End If
        Try
            ' Only rooms without a circuit entry receive the floorplan defaults. In VB, comparing
            ' Nothing with String.Empty gives equal, so a null pattern ID is skipped too.
            For Each room As Room In floorplan.Rooms
                If room.CircuitEntry Is Nothing Then
                    If floorplan.Settings.DefaultCircuitLayoutPatternID <> String.Empty Then
                        room.LayoutSettings.LayoutPatternID = floorplan.Settings.DefaultCircuitLayoutPatternID
                    End If
                    If floorplan.Settings.DefaultCircuitOffset IsNot Nothing Then
                        room.LayoutSettings.OffsetFromWalls = floorplan.Settings.DefaultCircuitOffset
                    End If
                End If
            Next
        Catch
        End Try
    End Sub

    Private Sub ApplyChanges()
        Dim fPlane As FloorplanDrawing = _drawing

        ' The order is begin transaction, open the floorplan for write, apply both sets of
        ' settings, then commit without raising events. The design update and heat loss rebuild
        ' run only after the commit.
        App.AW.BeginTransaction("Edit Floorplan Settings")
        fPlane.OpenForWrite()
        Me.FloorplanSettingsControl1.ApplyChanges()
        Me.ApplyCircuitSettings(fPlane)
        App.AW.CurrentDocument.CommitTransactionNoEvents()

        App.AW.UpdateDocumentDesign()
        SetHeatlossTabContent()
    End Sub


    Private Sub ApplyCommandButton_Click(sender As Object, e As System.EventArgs) Handles ApplyCommandButton.Click
        ApplyChanges()
        ' After applying, the settings control is reinitialised from the drawing so it shows the
        ' stored values.
        FloorplanSettingsControl1.Init(_drawing)
    End Sub

    Private Sub DialogOkButton_Click(sender As Object, e As System.EventArgs) Handles DialogOkButton.Click
        ApplyChanges()
        ' OK applies first and then hides the dialog.
        Me.Hide()
    End Sub
    ''' <summary>
    ''' Refreshes the settings control and rebuilds the heat loss tab without the design update or
    ''' transaction that ApplyChanges performs.
    ''' </summary>
    Private Sub RefreshCommandButton_Click(sender As Object, e As System.EventArgs)
        FloorplanSettingsControl1.RefreshUI()
        SetHeatlossTabContent()
    End Sub

    Private Sub HeatlossSummaryControl1_Load(sender As Object, e As System.EventArgs) Handles HeatlossSummaryControl1.Load

    End Sub

    ''' <summary>
    ''' Each property starts at zero in fixed imperial units and is read-only to callers. The
    ''' constructor writes the backing fields directly.
    ''' </summary>
    Private Class CoolingTabBinder
        ReadOnly Property Volume As Measure(Of UnitVolume) = 0 * UnitVolume.Feet3
        ReadOnly Property AreaInt As Measure(Of UnitArea) = 0 * UnitArea.Feet2
        ReadOnly Property AreaGross As Measure(Of UnitArea) = 0 * UnitArea.Feet2

        'Cooling Loads 
        ReadOnly Property RoomLoad As Measure(Of UnitPower) = 0 * UnitPower.Btu_per_Hour
        ReadOnly Property RoomLoadUnit As Measure(Of UnitPowerFlux) = 0 * UnitPowerFlux.Btu_per_Hour_per_ft2

        ReadOnly Property PanelOutput As Measure(Of UnitPower) = 0 * UnitPower.Btu_per_Hour
        ReadOnly Property PanelOutputUnit As Measure(Of UnitPowerFlux) = 0 * UnitPowerFlux.Btu_per_Hour_per_ft2

        ReadOnly Property Supplemental As Measure(Of UnitPower) = 0 * UnitPower.Btu_per_Hour
        ReadOnly Property SupplementalUnit As Measure(Of UnitPowerFlux) = 0 * UnitPowerFlux.Btu_per_Hour_per_ft2

        ReadOnly Property PanelBackloss As Measure(Of UnitPower) = 0 * UnitPower.Btu_per_Hour
        ReadOnly Property PanelBacklossUnit As Measure(Of UnitPowerFlux) = 0 * UnitPowerFlux.Btu_per_Hour_per_ft2

        ReadOnly Property TotalRadiantCoolingLoad As Measure(Of UnitPower) = 0 * UnitPower.Btu_per_Hour
        ReadOnly Property TotalRadiantCoolingLoadUnit As Measure(Of UnitPowerFlux) = 0 * UnitPowerFlux.Btu_per_Hour_per_ft2

        ReadOnly Property RecoveredPanelLoss As Measure(Of UnitPower) = 0 * UnitPower.Btu_per_Hour
        ReadOnly Property RecoveredPanelLossUnit As Measure(Of UnitPowerFlux) = 0 * UnitPowerFlux.Btu_per_Hour_per_ft2

        ReadOnly Property NetRadiantCoolingLoad As Measure(Of UnitPower) = 0 * UnitPower.Btu_per_Hour
        ReadOnly Property NetRadiantCoolingLoadUnit As Measure(Of UnitPowerFlux) = 0 * UnitPowerFlux.Btu_per_Hour_per_ft2

        Public Sub New(floorplan As FloorplanDrawing)

            ' Only rooms flagged for radiant cooling contribute. Room load uses the room's manual
            ' cooling total, and panel values come from its floor radiant panel.
            For Each loadRoom In floorplan.Rooms
                If loadRoom.IsRadiantCooling Then

                    _Volume += loadRoom.Volume
                    _AreaInt += loadRoom.InteriorArea
                    _AreaGross += loadRoom.GrossArea

                    'Cooling Loads
                    _RoomLoad += loadRoom.ManualCoolingLossTotal

                    _PanelOutput += loadRoom.FloorRadiantPanel.Cooling_ActualOutput

                    _Supplemental += loadRoom.Cooling_Supplemental

                    _PanelBackloss += loadRoom.FloorRadiantPanel.Cooling_TotalBackloss
                    _RecoveredPanelLoss += loadRoom.FloorRadiantPanel.Cooling_RecoveredBackloss

                End If
            Next

            ' Per-area values divide by interior area, not gross area, and stay at zero when no
            ' area was summed, which avoids dividing by zero. Example: rooms of 100 and 50 ft²
            ' with loads of 1500 and 750 Btu/h give 2250 / 150 = 15 Btu/h/ft².
            Dim hasArea As Boolean = Not AreaInt.Equals(0 * UnitArea.Feet2)

            If hasArea Then _RoomLoadUnit = RoomLoad / AreaInt
            If hasArea Then _PanelOutputUnit = PanelOutput / AreaInt

            If hasArea Then _SupplementalUnit = Supplemental / AreaInt

            If hasArea Then _PanelBacklossUnit = PanelBackloss / AreaInt

            'Recovered cooling unit output
            If hasArea Then _RecoveredPanelLossUnit = RecoveredPanelLoss / AreaInt

            'Total cooling output
            _TotalRadiantCoolingLoad = PanelOutput + PanelBackloss
            ' The total adds panel output and backloss but leaves out the supplemental load.
            ' Output 2000 and backloss 300 give 2300 Btu/h.
            If hasArea Then _TotalRadiantCoolingLoadUnit = TotalRadiantCoolingLoad / AreaInt

            'Net Cooling Load
            _NetRadiantCoolingLoad = PanelOutput + PanelBackloss + RecoveredPanelLoss
            ' The net load adds the recovered loss on top of the total. With a recovered loss of
            ' 100, the example above gives 2400 Btu/h.
            If hasArea Then _NetRadiantCoolingLoadUnit = NetRadiantCoolingLoad / AreaInt


        End Sub


    End Class

    ''' <summary>
    ''' Holds the circuit offset and layout pattern that ApplyCircuitSettings compares against the
    ''' floorplan's effective values.
    ''' </summary>
    Private Class Binder
        Public Property DefaultCircuitOffset As Measure(Of UnitLength)

        Public Property DefaultCircuitLayout As String

        Public Sub New(circOffset As Measure(Of UnitLength), startLayout As String)
            DefaultCircuitOffset = circOffset
            DefaultCircuitLayout = startLayout
        End Sub

    End Class

    ''' <summary>
    ''' While this is Nothing, ApplyCircuitSettings never writes the offset.
    ''' </summary>
    Dim _circuitBinder As Binder
End Class
