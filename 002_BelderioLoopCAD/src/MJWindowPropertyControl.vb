' Provides an editing panel for one or more Window entities at once, reading and writing their
' properties through Library.PropertyValue wrappers that are keyed by property-path strings.
' Initialize collects the windows and calls RefreshDisplay, which rebuilds every wrapper, binds
' the input controls and shows the summed cooling and heating loads with an hourly chart. The
' combo and shade-factor handlers store the user's choices in the wrappers as they are made.
' DoUpdate then opens the windows for write and commits every wrapper. The entities collection and
' the wrapper fields are the state shared by all of these steps.
Imports System.Collections.Generic
Imports Belderio.CAD.Document
Imports Belderio.LoopCAD.LoopLayout
Imports Belderio.CAD.Document.DrawingEntities
Imports Belderio.CAD.Application
Imports Belderio.Units
Imports Belderio.HeatLoss
Imports Belderio.HeatLoss.ManualJ
Imports Belderio.HeatLoss.ManualJ.Fenestration
Imports System

Public Class MJWindowPropertyControl
    Implements IEntityPropertyControl

    ''' <summary>
    ''' Holds only Window entities, because Initialize filters by type; every wrapper built in
    ''' RefreshDisplay reads and writes through this collection.
    ''' </summary>
    Private entities As New EntityCollection
    Private NameProp As Library.PropertyValue(Of String)
    Private windowWidthProp As Library.PropertyValue(Of Measure(Of UnitLength))
    Private windowHeightProp As Library.PropertyValue(Of Measure(Of UnitLength))
    ''' <summary>
    ''' Despite its name, RefreshDisplay binds this wrapper to the window's HeightAboveFloor path,
    ''' edited through HeightAboveFLTextBox.
    ''' </summary>
    Private windowOverhangProp As Library.PropertyValue(Of Measure(Of UnitLength))
    Private windowConstructionProp As Library.PropertyValue(Of JWindowConstruction)
    Private StyleProperty As Library.PropertyValue(Of WindowStyle)
    Private InsectScreenProp As Library.PropertyValue(Of InsectScreen)
    Private InsectCoverageProp As Library.PropertyValue(Of Double)
    Private InternalShadingProp As Library.PropertyValue(Of InternalShading)
    Private InternalShadingCoverageProp As Library.PropertyValue(Of Double)
    Private ExternalSunScreenFactorProp As Library.PropertyValue(Of Double)
    Private ExternalScreenCoverageProp As Library.PropertyValue(Of Double)
    Private ForegroundProp As Library.PropertyValue(Of ForegroundSurfaceType)
    ''' <summary>
    ''' Bound to GlazingAdjustments.Overhang and edited through OverhangInputBox.
    ''' </summary>
    Private OverhangHeightAboveProp As Library.PropertyValue(Of Measure(Of UnitLength))
    ''' <summary>
    ''' Bound to GlazingAdjustments.OverhangHeightAbove and edited through HeightAboveInputBox.
    ''' </summary>
    Private WindowHeightAboveProp As Library.PropertyValue(Of Measure(Of UnitLength))

    Private mCoolLoad As Measure(Of UnitPower)
    Private mExposedArea As Measure(Of UnitArea)
    Private mHeatLoss As Measure(Of UnitPower)


    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub

    Private Sub MJWindowPropertyControl_Load(sender As Object, e As System.EventArgs) Handles Me.Load
    End Sub

    ''' <summary>
    ''' Entities are opened for write before any wrapper commits, and the three coverage combos are
    ''' parsed only here rather than in change handlers.
    ''' </summary>
    Public Sub DoUpdate() Implements IEntityPropertyControl.DoUpdate

        entities.OpenAllForWrite()

        ' For example, "30%" becomes "30" after Replace, Val gives 30, and the stored fraction is
        ' 0.3. Blank text, which is shown when windows disagree, leaves that wrapper's value
        ' untouched.
        If InsectCoverageCombo.Text <> String.Empty Then
            'string has the format "## %"
            InsectCoverageProp.Value = Val(Replace(InsectCoverageCombo.Text, "%", "")) / 100.0
        End If
        If InternalShadingCoverageCombo.Text <> String.Empty Then
            InternalShadingCoverageProp.Value = Val(Replace(InternalShadingCoverageCombo.Text, "%", "")) / 100.0
        End If
        If ExternalShadingCoverageCombo.Text <> String.Empty Then
            ExternalScreenCoverageProp.Value = Val(Replace(ExternalShadingCoverageCombo.Text, "%", "")) / 100.0
        End If


        ' Each wrapper now pushes its value out to the windows in the collection.
        InsectScreenProp.UpdateObjects()
        InternalShadingProp.UpdateObjects()
        windowWidthProp.UpdateObjects()
        windowHeightProp.UpdateObjects()
        windowOverhangProp.UpdateObjects()
        windowConstructionProp.UpdateObjects()
        InsectCoverageProp.UpdateObjects()
        InternalShadingCoverageProp.UpdateObjects()
        ExternalSunScreenFactorProp.UpdateObjects()
        ExternalScreenCoverageProp.UpdateObjects()
        ForegroundProp.UpdateObjects()
        OverhangHeightAboveProp.UpdateObjects()
        WindowHeightAboveProp.UpdateObjects()
        StyleProperty.UpdateObjects()
    End Sub

    ''' <summary>
    ''' Wraps the single entity in a new collection and delegates, so both overloads share the same
    ''' Window filtering and refresh.
    ''' </summary>
    Public Sub Initialize(ByVal entity As Belderio.CAD.Document.DrawingEntities.CADEntity) Implements IEntityPropertyControl.Initialize
        Dim coll As New Belderio.CAD.Document.EntityCollection
        coll.Add(entity)
        Initialize(coll)
    End Sub
    Public Sub Initialize(ByVal entities As Belderio.CAD.Document.EntityCollection) Implements IEntityPropertyControl.Initialize
        ' Non-Window entities are skipped without error, so a mixed selection edits only its
        ' windows.
        For Each ent As CADEntity In entities
            If TypeOf ent Is Belderio.CAD.Document.DrawingEntities.Window Then
                Me.entities.Add(ent)
            End If
        Next
        RefreshDisplay()
    End Sub

    ''' <summary>
    ''' Fills the list with 0% to 100% in steps of 10 (11 entries). The text is set afterwards, so
    ''' the text can be a value not in the list, such as "35%", or blank for mixed values.
    ''' </summary>
    Private Sub UpdateCoverageCombo(ByVal combo As DevComponents.DotNetBar.Controls.ComboBoxEx, ByVal displayValue As String)
        combo.Items.Clear()
        For i = 0 To 100 Step 10
            combo.Items.Add(i & "%")
        Next
        combo.Text = displayValue
    End Sub

    ''' <summary>
    ''' Compares each window's parent-wall Exposure with the first window's and returns "Multiple"
    ''' on any mismatch, otherwise the enum's name. With no windows, no Return runs and the function
    ''' yields Nothing.
    ''' </summary>
    Private Function GetWindowType() As String
        Dim w As Window
        Dim Type As Exposure
        Dim Mult As Boolean
        If entities.Count > 0 Then
            ' The cast to Window holds because Initialize adds only Window entities.
            w = entities.Item(0)
            Type = w.ParentWall.Exposure
            For Each w In entities
                If w.ParentWall.Exposure <> Type Then
                    Mult = True
                End If
            Next
            If Mult Then
                Return "Multiple"
            Else
                Return Type.ToString
            End If
        End If
    End Function

    ''' <summary>
    ''' All wrappers are recreated from the current entities on every call, so values held in the
    ''' previous wrappers but not yet committed by DoUpdate are replaced.
    ''' </summary>
    Public Sub RefreshDisplay() Implements IEntityPropertyControl.RefreshDisplay

        'setup properties to display
        windowWidthProp = New Library.PropertyValue(Of Measure(Of UnitLength))(entities, "Width")
        ' Paths without a dot name properties of the window itself; the dotted paths below name
        ' properties under its GlazingAdjustments.
        windowHeightProp = New Library.PropertyValue(Of Measure(Of UnitLength))(entities, "Height")
        windowOverhangProp = New Library.PropertyValue(Of Measure(Of UnitLength))(entities, "HeightAboveFloor")
        windowConstructionProp = New Library.PropertyValue(Of JWindowConstruction)(entities, "Construction")

        StyleProperty = New Library.PropertyValue(Of WindowStyle)(entities, "GlazingAdjustments.Style")
        InsectScreenProp = New Library.PropertyValue(Of InsectScreen)(entities, "GlazingAdjustments.InsectScreen")
        InsectCoverageProp = New Library.PropertyValue(Of Double)(entities, "GlazingAdjustments.InsectScreenCoverage")
        InternalShadingProp = New Library.PropertyValue(Of InternalShading)(entities, "GlazingAdjustments.InternalShading")
        InternalShadingCoverageProp = New Library.PropertyValue(Of Double)(entities, "GlazingAdjustments.InternalShadingCoverage")
        ForegroundProp = New Library.PropertyValue(Of ForegroundSurfaceType)(entities, "GlazingAdjustments.Foreground")
        OverhangHeightAboveProp = New Library.PropertyValue(Of Measure(Of UnitLength))(entities, "GlazingAdjustments.Overhang")

        WindowHeightAboveProp = New Library.PropertyValue(Of Measure(Of UnitLength))(entities, "GlazingAdjustments.OverhangHeightAbove")

        ExternalSunScreenFactorProp = New Library.PropertyValue(Of Double)(entities, "GlazingAdjustments.ExternalSunScreenFactor")
        ExternalScreenCoverageProp = New Library.PropertyValue(Of Double)(entities, "GlazingAdjustments.ExternalScreenCoverage")

        'setup key input devices
        HeightTextBox.BindValue(windowHeightProp, "value", App.AW.MeasureInputTemplates.DoorWidthInputTemplate)
        WidthTextBox.BindValue(windowWidthProp, "value", App.AW.MeasureInputTemplates.DoorWidthInputTemplate)
        HeightAboveFLTextBox.BindValue(windowOverhangProp, "value", App.AW.MeasureInputTemplates.HeightAboveFloorInputTemplate)
        WindowContructionInputBox.BindValue(windowConstructionProp, "value", App.AW.MeasureInputTemplates.InsulationInputTemplate)
        WindowContructionInputBox.StructureType = StructureConstructionTypes.Window

        OverhangInputBox.BindValue(OverhangHeightAboveProp, "value", App.AW.MeasureInputTemplates.HeightAboveFloorInputTemplate)
        HeightAboveInputBox.BindValue(WindowHeightAboveProp, "value", App.AW.MeasureInputTemplates.HeightAboveFloorInputTemplate)

        ExposureLabel.Text = GetWindowType()

        ' When all windows share one factor, the input shows it and may not be blank. When they
        ' differ, the input is allowed empty and cleared, so no single value is implied, and
        ' ExternalShadeFactor_Validated treats that empty text as no change.
        If Not ExternalSunScreenFactorProp.HasMultipleValues Then
            ExternalShadeFactor.Value = ExternalSunScreenFactorProp.Value
            ExternalShadeFactor.AllowEmptyState = False
        Else
            ExternalShadeFactor.AllowEmptyState = True
            ExternalShadeFactor.IsEmpty = True
            ExternalShadeFactor.ValueObject = Nothing
        End If
        ' Coverage is stored as a fraction and shown as a percentage, so 0.3 appears as "30%".
        ' Mixed values show blank, which DoUpdate skips.
        If Not InsectCoverageProp.HasMultipleValues Then
            UpdateCoverageCombo(InsectCoverageCombo, (InsectCoverageProp.Value * 100.0) & "%")
        Else
            UpdateCoverageCombo(InsectCoverageCombo, "")
        End If

        If Not InternalShadingCoverageProp.HasMultipleValues Then
            UpdateCoverageCombo(InternalShadingCoverageCombo, (InternalShadingCoverageProp.Value * 100.0) & "%")
        Else
            UpdateCoverageCombo(InternalShadingCoverageCombo, "")
        End If

        If Not ExternalScreenCoverageProp.HasMultipleValues Then
            UpdateCoverageCombo(ExternalShadingCoverageCombo, (ExternalScreenCoverageProp.Value * 100.0) & "%")
        Else
            UpdateCoverageCombo(ExternalShadingCoverageCombo, "")
        End If

        ' BindEnumeration adds a blank first entry for any property whose values differ across the
        ' windows.
        BindEnumeration(WindowStyleCombo, StyleProperty)
        BindEnumeration(InsectScreenCombo, InsectScreenProp)
        BindEnumeration(InternalShadingCombo, InternalShadingProp)
        BindEnumeration(ForegroundCombo, ForegroundProp)

        ' Runs after the enum combos and the shade factor are set, because visibility is decided
        ' from those controls' current values.
        UpdateCoverageControlsState()

        ' Any exception while summing or charting hides all four result controls instead of
        ' leaving partial figures on screen.
        Dim result As JLoadResult
        Try
            result = New JLoadResult
            For Each win As Window In entities
                ' Add returns a combined result that is assigned back, so the total accumulates
                ' over every window.
                result = result.Add(win.JLoad)
            Next
            CoolingLoadLabel.Visible = True
            HeatLossLabel.Visible = True
            PeakLoadLabel.Visible = True
            MicroChart1.Visible = True


            Dim AED As JAEDCurve = result.Summer.AEDCurve

            CoolingLoadLabel.SetValue(result.Summer.HeatGain, App.AW.MeasureInputTemplates.HeatLossTemplate)
            HeatLossLabel.SetValue(result.Winter.Heatloss, App.AW.MeasureInputTemplates.HeatLossTemplate)
            PeakLoadLabel.SetValue(result.Summer.HeatGain_Peak, App.AW.MeasureInputTemplates.HeatLossTemplate)

            'Microchart
            Dim seriesData As New List(Of Double)
            ' One chart point is plotted per hour from MinHour to MaxHour, converted to Btu per
            ' hour.
            For hour As Integer = JAEDCurve.MinHour To JAEDCurve.MaxHour
                seriesData.Add(AED.HourlyLoad(hour).ConvertTo(UnitPower.Btu_per_Hour))
            Next
            MicroChart1.DataPoints = seriesData

            'Average line
            MicroChart1.LineChartStyle.ControlLine1StartValue = AED.AverageLoad.ConvertTo(UnitPower.Btu_per_Hour)
            MicroChart1.LineChartStyle.ControlLine1EndValue = AED.AverageLoad.ConvertTo(UnitPower.Btu_per_Hour)
            MicroChart1.LineChartStyle.ControlLine2StartValue = AED.ExcursionLimit.ConvertTo(UnitPower.Btu_per_Hour)
            MicroChart1.LineChartStyle.ControlLine2EndValue = AED.ExcursionLimit.ConvertTo(UnitPower.Btu_per_Hour)
        Catch ex As Exception
            CoolingLoadLabel.Visible = False
            HeatLossLabel.Visible = False
            PeakLoadLabel.Visible = False
            MicroChart1.Visible = False
        End Try
    End Sub

    ''' <summary>
    ''' Hides or shows each coverage input together with its label, based on the current selections,
    ''' so coverage is only offered where a screen or shade applies.
    ''' </summary>
    Private Sub UpdateCoverageControlsState()
        'Insect screen coverage
        If InsectScreenCombo.SelectedValue = InsectScreen.FullCoverage Or InsectScreenCombo.SelectedValue = InsectScreen.PartialCoverage Then
            InsectCoverageCombo.Visible = True
            InsectCoverageLabel.Visible = True
        Else
            InsectCoverageCombo.Visible = False
            InsectCoverageLabel.Visible = False
        End If
        'Internal Shading coverage
        If InternalShadingCombo.SelectedValue <> InternalShading.None Then
            InternalShadingCoverageCombo.Visible = True
            InternalShadingCoverageLabel.Visible = True
        Else
            InternalShadingCoverageCombo.Visible = False
            InternalShadingCoverageLabel.Visible = False
        End If
        'External Shading coverage
        If ExternalShadeFactor.Value < 1.0 And ExternalShadeFactor.Value >= 0.1 Then
            ExternalShadingCoverageLabel.Visible = True
            ExternalShadingCoverageCombo.Visible = True
        Else
            ExternalShadingCoverageLabel.Visible = False
            ExternalShadingCoverageCombo.Visible = False
        End If
    End Sub


    ''' <summary>
    ''' Sets up a combo box to display arbitrary Enum, and bind to a property value object
    ''' </summary>
    Private Sub BindEnumeration(ByVal combo As DevComponents.DotNetBar.Controls.ComboBoxEx, ByVal ipv As Library.IPropertyValue)
        ' The enum type comes from the wrapper's DataType, so this one method serves all four enum
        ' combos.
        Dim enumType As System.Type = ipv.DataType

        Dim lst As IList = EnumHelper.EnumHelper.EnumToList(enumType)
        ' The blank entry has a Nothing key, which the SelectionChangeCommitted handlers read as
        ' "keep the existing mixed values".
        If ipv.HasMultipleValues Then
            'add a blank entry to the first item in the list of enum values
            lst.Insert(0, New KeyValuePair(Of System.Enum, String)(Nothing, String.Empty))
        End If
        ' Items are key/value pairs: "Value" supplies the shown text and "Key" supplies the enum
        ' that SelectedValue returns.
        combo.DataSource = lst
        combo.DisplayMember = "Value"
        combo.ValueMember = "Key"
        'Set the current selection to the current combo value

        combo.SelectedValue = ipv.Value
        ' For mixed values the blank row is selected explicitly; otherwise the wrappers' common
        ' value is selected.
        If ipv.HasMultipleValues Then
            combo.SelectedItem = lst(0)
        Else
            combo.SelectedValue = ipv.Value
        End If

    End Sub

    Private ReadOnly Property Title() As String Implements IEntityPropertyControl.Title
        Get
            Return "Window"
        End Get

    End Property

    ''' <summary>
    ''' A real selection is stored in the wrapper. The blank row yields Nothing, so the changed flag
    ''' is cleared instead of assigning Nothing. Visibility is then recomputed, because the insect
    ''' coverage input depends on this choice.
    ''' </summary>
    Private Sub InsectScreenCombo_SelectionChangeCommitted(ByVal sender As Object, ByVal e As System.EventArgs) Handles InsectScreenCombo.SelectionChangeCommitted
        If InsectScreenCombo.SelectedValue IsNot Nothing Then
            InsectScreenProp.Value = InsectScreenCombo.SelectedValue
        Else
            InsectScreenProp.ClearIsChangedFlag()
        End If
        UpdateCoverageControlsState()
    End Sub

    ''' <summary>
    ''' Same pattern as the insect screen; choosing None here hides the internal shading coverage
    ''' input.
    ''' </summary>
    Private Sub InternalShadingCombo_SelectionChangeCommitted(ByVal sender As Object, ByVal e As System.EventArgs) Handles InternalShadingCombo.SelectionChangeCommitted
        If InternalShadingCombo.SelectedValue IsNot Nothing Then
            InternalShadingProp.Value = InternalShadingCombo.SelectedValue
        Else
            InternalShadingProp.ClearIsChangedFlag()
        End If
        UpdateCoverageControlsState()
    End Sub

    ''' <summary>
    ''' Follows the same store-or-clear pattern for the window style.
    ''' </summary>
    Private Sub WindowStyleCombo_SelectionChangeCommitted(ByVal sender As Object, ByVal e As System.EventArgs) Handles WindowStyleCombo.SelectionChangeCommitted
        If WindowStyleCombo.SelectedValue IsNot Nothing Then
            StyleProperty.Value = WindowStyleCombo.SelectedValue
        Else
            StyleProperty.ClearIsChangedFlag()
        End If
        UpdateCoverageControlsState()
    End Sub

    ''' <summary>
    ''' Follows the same store-or-clear pattern for the foreground surface type.
    ''' </summary>
    Private Sub ForegroundCombo_SelectionChangeCommitted(ByVal sender As Object, ByVal e As System.EventArgs) Handles ForegroundCombo.SelectionChangeCommitted
        If ForegroundCombo.SelectedValue IsNot Nothing Then
            ForegroundProp.Value = ForegroundCombo.SelectedValue
        Else
            ForegroundProp.ClearIsChangedFlag()
        End If
        UpdateCoverageControlsState()
    End Sub

    ''' <summary>
    ''' Looks up the active heat-loss method by the document's design-settings ID, then opens the
    ''' construction picker on the clicked box with that method's selection controls, the display
    ''' templates and the add-on settings path.
    ''' </summary>
    Private Sub WindowContructionInputBox_ButtonClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles WindowContructionInputBox.ButtonClick
        Dim ctrl As Heatloss.UI.BuildingConstructionInputTextBox = sender
        Dim method As IHeatlossMethod = LoopCADAddOnBase.HeatlossMethods(True)(App.AW.CurrentDocument.DesignSettings.HeatlossMethodID)
        ctrl.SelectConstruction(ctrl, App.AW.MeasureDisplayTemplates, method.ConstructionSelectionControls, App.AW.MainAddOn.SettingsPath)
    End Sub


    ''' <summary>
    ''' Commits the factor once the input validates. Empty text, the mixed state set by
    ''' RefreshDisplay, clears the changed flag instead. Visibility is then recomputed, because the
    ''' external coverage input depends on this factor's range.
    ''' </summary>
    Private Sub ExternalShadeFactor_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles ExternalShadeFactor.Validated
        If ExternalShadeFactor.Text <> String.Empty Then
            ExternalSunScreenFactorProp.Value = ExternalShadeFactor.Value
        Else
            ExternalSunScreenFactorProp.ClearIsChangedFlag()
        End If
        UpdateCoverageControlsState()
    End Sub

End Class
