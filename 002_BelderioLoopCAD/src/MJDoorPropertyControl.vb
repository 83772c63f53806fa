' Property panel for one or more selected door entities: it edits size, construction and glazing
' shading settings and shows the doors' combined Manual J loads. Initialize gathers the doors and
' calls RefreshDisplay, which wraps each edited property path in a PropertyValue over the whole
' door collection, binds the inputs, fills the drop-downs and sums the loads into labels and a
' chart. Event handlers write user choices into those wrappers. DoUpdate opens the doors for
' writing, copies the percentage combos into their wrappers and pushes every wrapper back to the
' entities. bHasWindow decides whether the shading panel can be used.
Imports Belderio.Library
Imports Belderio.Heatloss
Imports Belderio.Heatloss.UI
Imports Belderio.HeatLoss.ManualJ
Imports Belderio.Units
Imports Belderio.CAD.Document
Imports Belderio.CAD.Document.DrawingEntities
Imports Belderio.CAD.Application
Imports Belderio.Radiant
Imports Belderio.EnumHelper


Public Class MJDoorPropertyControl
    Implements IEntityPropertyControl

    ''' <summary>
    ''' Holds only Door entities from Initialize; every PropertyValue is built over this collection,
    ''' so one edit applies to all selected doors at once.
    ''' </summary>
    Private doorEntities As New EntityCollection
    Private pName As PropertyValue(Of String)
    Private pWidth As PropertyValue(Of Measure(Of UnitLength))
    Private pHeight As PropertyValue(Of Measure(Of UnitLength))
    Private pConstruction As PropertyValue(Of JConstruction)
    Private pInsectScreen As PropertyValue(Of Fenestration.InsectScreen)
    ''' <summary>
    ''' Coverage wrappers hold fractions from 0 to 1, while the combos show whole percentages.
    ''' </summary>
    Private pInsectScreenCoverage As PropertyValue(Of Double)
    Private pInternalShading As PropertyValue(Of Fenestration.InternalShading)
    Private pInternalScreenCoverage As PropertyValue(Of Double)
    Private pExternalSunScreen As PropertyValue(Of Double)
    Private pExternalScreenCoverage As PropertyValue(Of Double)
    Private pForeground As PropertyValue(Of Fenestration.ForegroundSurfaceType)
    Private pOverhang As PropertyValue(Of Measure(Of UnitLength))
    Private pOverhangHeightAbove As PropertyValue(Of Measure(Of UnitLength))

    Private HeatLossLoadValue As Measure(Of UnitPower)
    Private AreaLoadValue As Measure(Of UnitArea)
    Private PeakLoadValue As Measure(Of UnitPower)
    ''' <summary>
    ''' True when a door's construction is a JWindowConstruction; it enables ShadingPanel.
    ''' </summary>
    Private bHasWindow As Boolean

    Private Sub MJDoorPropertyControl_Load(sender As Object, e As EventArgs) Handles MyBase.Load

    End Sub

    Public Sub DoUpdate() Implements IEntityPropertyControl.DoUpdate

        ' The doors must be open for writing before any UpdateObjects call below changes them.
        doorEntities.OpenAllForWrite()

        ' Turns combo text into a fraction, e.g. "30%" becomes Val("30") / 100 = 0.3. Empty text
        ' marks mixed values that were left alone, so the wrapper is not touched.
        If InsectCoverageCombo.Text <> String.Empty Then
            pInsectScreenCoverage.Value = Val(Replace(InsectCoverageCombo.Text, "%", "")) / 100
        End If
        If InternalShadingCoverageCombo.Text <> String.Empty Then
            pInternalScreenCoverage.Value = Val(Replace(InternalShadingCoverageCombo.Text, "%", "")) / 100
        End If
        If ExternalShadingCoverageCombo.Text <> String.Empty Then
            pExternalScreenCoverage.Value = Val(Replace(ExternalShadingCoverageCombo.Text, "%", "")) / 100
        End If

        ' Each wrapper writes its value back to the door collection opened above.
        pConstruction.UpdateObjects()
        pInsectScreen.UpdateObjects()
        pInsectScreenCoverage.UpdateObjects()
        pInternalShading.UpdateObjects()
        pInternalScreenCoverage.UpdateObjects()

        pWidth.UpdateObjects()
        pHeight.UpdateObjects()

        pExternalSunScreen.UpdateObjects()
        pExternalScreenCoverage.UpdateObjects()

        pForeground.UpdateObjects()
        pOverhang.UpdateObjects()
        pOverhangHeightAbove.UpdateObjects()

    End Sub

    ''' <summary>
    ''' Wraps a single entity in a collection so both overloads share one code path.
    ''' </summary>
    Public Sub Initialize(ByVal entity As Belderio.CAD.Document.DrawingEntities.CADEntity) Implements IEntityPropertyControl.Initialize
        Dim coll As New EntityCollection
        coll.Add(entity)
        Me.Initialize(coll)
    End Sub

    Public Sub Initialize(ByVal entities As EntityCollection) Implements IEntityPropertyControl.Initialize

        bHasWindow = False
        ' Entities that are not doors are skipped. One door with a window construction is enough
        ' to enable shading for the whole selection.
        For Each dentity As CADEntity In entities
            If TypeOf dentity Is DrawingEntities.Door Then
                doorEntities.Add(dentity)
                Dim door As DrawingEntities.Door = dentity
                If TypeOf door.Construction Is JWindowConstruction Then
                    'We have windows
                    bHasWindow = True
                End If
            End If
        Next

        RefreshDisplay()

    End Sub
    ''' <summary>
    ''' Fills the combo with 0%, 10%, ... 100% (11 items) and then sets the text. The text may be a
    ''' value not in the list, such as "25%", or empty for mixed values.
    ''' </summary>
    Private Sub SetPercentageDropDown(ByVal box As DevComponents.DotNetBar.Controls.ComboBoxEx, ByVal value As String)

        box.Items.Clear()
        For index As Integer = 0 To 100 Step 10
            box.Items.Add(index & "%")
        Next
        box.Text = value
    End Sub
    Private Sub SetControlState()
        ShadingPanel.Enabled = bHasWindow
    End Sub
    ''' <summary>
    ''' Rebuilds every wrapper on each call so they reflect the entities' current values. Dotted
    ''' paths reach into each door's GlazingAdjustments object.
    ''' </summary>
    Public Sub RefreshDisplay() Implements IEntityPropertyControl.RefreshDisplay
        SetControlState()
        pWidth = New PropertyValue(Of Measure(Of UnitLength))(doorEntities, "Width")
        pHeight = New PropertyValue(Of Measure(Of UnitLength))(doorEntities, "Height")
        pConstruction = New PropertyValue(Of JConstruction)(doorEntities, "Construction")
        pInsectScreen = New PropertyValue(Of Fenestration.InsectScreen)(doorEntities, "GlazingAdjustments.InsectScreen")
        pInsectScreenCoverage = New PropertyValue(Of Double)(doorEntities, "GlazingAdjustments.InsectScreenCoverage")
        pInternalShading = New PropertyValue(Of Fenestration.InternalShading)(doorEntities, "GlazingAdjustments.InternalShading")
        pInternalScreenCoverage = New PropertyValue(Of Double)(doorEntities, "GlazingAdjustments.InternalShadingCoverage")

        pForeground = New PropertyValue(Of Fenestration.ForegroundSurfaceType)(doorEntities, "GlazingAdjustments.Foreground")

        pOverhang = New PropertyValue(Of Measure(Of UnitLength))(doorEntities, "GlazingAdjustments.Overhang")
        pOverhangHeightAbove = New PropertyValue(Of Measure(Of UnitLength))(doorEntities, "GlazingAdjustments.OverhangHeightAbove")
        pExternalSunScreen = New PropertyValue(Of Double)(doorEntities, "GlazingAdjustments.ExternalSunScreenFactor")

        pExternalScreenCoverage = New PropertyValue(Of Double)(doorEntities, "GlazingAdjustments.ExternalScreenCoverage")

        ' Height uses the same input template as width.
        HeightTextBox.BindValue(pHeight, "value", App.AW.MeasureInputTemplates.DoorWidthInputTemplate)
        WidthTextBox.BindValue(pWidth, "value", App.AW.MeasureInputTemplates.DoorWidthInputTemplate)
        DoorConstructionInputBox.BindValue(pConstruction, "value", App.AW.MeasureInputTemplates.InsulationInputTemplate)

        DoorConstructionInputBox.StructureType = StructureConstructionTypes.Door
        ' After a construction is picked, afterOps re-checks whether it is a window and updates
        ' the shading panel.
        DoorConstructionInputBox.AfterConstructionSelectionOperations = New BuildingConstructionInputTextBox.AfterWorkOperations(AddressOf afterOps)
        OverhangInputBox.BindValue(pOverhang, "value", App.AW.MeasureInputTemplates.HeightAboveFloorInputTemplate)
        HeightAboveInputBox.BindValue(pOverhangHeightAbove, "value", App.AW.MeasureInputTemplates.HeightAboveFloorInputTemplate)


        ' When the doors differ, the shade factor field is left blank instead of showing one
        ' door's value.
        If Not pExternalSunScreen.HasMultipleValues Then
            ExternalShadeFactor.Value = pExternalSunScreen.Value
        Else
            ExternalShadeFactor.Text = Nothing
        End If


        If Not pInsectScreenCoverage.HasMultipleValues Then
            ' A single value of 0.3 shows as 0.3 * 100 & "%" = "30%".
            SetPercentageDropDown(InsectCoverageCombo, pInsectScreenCoverage.Value * 100 & "%")
        Else
            SetPercentageDropDown(InsectCoverageCombo, "")
        End If

        If Not pInternalScreenCoverage.HasMultipleValues Then
            SetPercentageDropDown(InternalShadingCoverageCombo, pInternalScreenCoverage.Value * 100 & "%")
        Else
            SetPercentageDropDown(InternalShadingCoverageCombo, "")
        End If
        If Not pExternalScreenCoverage.HasMultipleValues Then
            SetPercentageDropDown(ExternalShadingCoverageCombo, pExternalScreenCoverage.Value * 100 & "%")
        Else
            SetPercentageDropDown(ExternalShadingCoverageCombo, "")
        End If

        ' Enum combos get an extra blank first entry when the doors hold different values.
        SetEnumDropDown(InsectScreenCombo, pInsectScreen)
        SetEnumDropDown(InternalShadingCombo, pInternalShading)

        SetEnumDropDown(ForegroundCombo, pForeground)

        ' Sets the shade factor just before SetShadingUIState, which reads
        ' ExternalShadeFactor.Value to decide whether external coverage is visible.
        If Not pExternalSunScreen.HasMultipleValues Then
            ExternalShadeFactor.Value = pExternalSunScreen.Value
        Else
            ExternalShadeFactor.Text = ""
        End If
        SetShadingUIState()

        ' If any step of summing or charting throws, the load labels and chart are hidden rather
        ' than left partly filled.
        Try
            ' Starts from an empty result. Add returns the combined result, which is assigned
            ' back, and doors with no JLoad add nothing.
            Dim jLoadResult As New JLoadResult

            CoolingLoadLabel.Visible = True
            HeatLossLabel.Visible = True
            PeakLoadLabel.Visible = True
            MicroChart1.Visible = True

            For Each dentity As CADEntity In doorEntities
                ' The cast holds because doorEntities only ever receives Door entities.
                Dim swindow As DrawingEntities.Door = dentity
                If swindow.JLoad IsNot Nothing Then
                    jLoadResult = jLoadResult.Add(swindow.JLoad)
                End If
            Next
            Dim aedcurve As JAEDCurve = jLoadResult.Summer.AEDCurve
            CoolingLoadLabel.SetValue(jLoadResult.Summer.HeatGain, App.AW.MeasureInputTemplates.HeatLossTemplate)
            HeatLossLabel.SetValue(jLoadResult.Winter.Heatloss, App.AW.MeasureInputTemplates.HeatLossTemplate)
            PeakLoadLabel.SetValue(jLoadResult.Summer.HeatGain_Peak, App.AW.MeasureInputTemplates.HeatLossTemplate)

            Dim lst As New List(Of Double)

            ' One chart point per hour from MinHour to MaxHour, each converted to Btu/h.
            For index As Integer = JAEDCurve.MinHour To JAEDCurve.MaxHour
                lst.Add(aedcurve.HourlyLoad(index).ConvertTo(UnitPower.Btu_per_Hour))
            Next

            MicroChart1.DataPoints = lst
            ' Start and end values are equal, so both control lines are flat: one at the average
            ' load and one at the excursion limit.
            MicroChart1.LineChartStyle.ControlLine1StartValue = aedcurve.AverageLoad.ConvertTo(UnitPower.Btu_per_Hour)
            MicroChart1.LineChartStyle.ControlLine1EndValue = aedcurve.AverageLoad.ConvertTo(UnitPower.Btu_per_Hour)
            MicroChart1.LineChartStyle.ControlLine2StartValue = aedcurve.ExcursionLimit.ConvertTo(UnitPower.Btu_per_Hour)
            MicroChart1.LineChartStyle.ControlLine2EndValue = aedcurve.ExcursionLimit.ConvertTo(UnitPower.Btu_per_Hour)
        Catch
            CoolingLoadLabel.Visible = False
            HeatLossLabel.Visible = False
            PeakLoadLabel.Visible = False
            MicroChart1.Visible = False

        End Try
    End Sub

    ''' <summary>
    ''' Shows each coverage combo only where it applies. Insect coverage appears for coarse or fine
    ''' mesh, and internal coverage for any shading except None. External coverage appears when the
    ''' shade factor is at least 0.1 and below 1: for example 0.5 shows it, while 1 or 0.05 hide it.
    ''' </summary>
    Private Sub SetShadingUIState()

        If InsectScreenCombo.SelectedValue = Fenestration.InsectScreen.Coarse_Mesh Or InsectScreenCombo.SelectedValue = Fenestration.InsectScreen.Fine_Mesh Then
            InsectCoverageCombo.Visible = True
            InsectCoverageLabel.Visible = True
        Else
            InsectCoverageCombo.Visible = False
            InsectCoverageLabel.Visible = False
        End If

        If InternalShadingCombo.SelectedValue <> Fenestration.InternalShading.None Then
            InternalShadingCoverageCombo.Visible = True
            InternalShadingCoverageLabel.Visible = True
        Else
            InternalShadingCoverageCombo.Visible = False
            InternalShadingCoverageLabel.Visible = False
        End If

        If ExternalShadeFactor.Value < 1 And ExternalShadeFactor.Value >= 0.1 Then
            ExternalShadingCoverageLabel.Visible = True
            ExternalShadingCoverageCombo.Visible = True
        Else
            ExternalShadingCoverageLabel.Visible = False
            ExternalShadingCoverageCombo.Visible = False
        End If
    End Sub

    ''' <summary>
    ''' Binds a list of enum key/value pairs, using Key as the selected value and Value as the shown
    ''' text.
    ''' </summary>
    Private Sub SetEnumDropDown(ByVal box As DevComponents.DotNetBar.Controls.ComboBoxEx, ByVal itemp As IPropertyValue)

        Dim t As Type = itemp.DataType
        Dim enumList As IList = EnumHelper.EnumHelper.EnumToList(t)

        If itemp.HasMultipleValues Then
            ' The blank entry has a Nothing key, so choosing it gives SelectedValue Nothing in the
            ' change handlers.
            enumList.Insert(0, New KeyValuePair(Of [Enum], String)(Nothing, String.Empty))
        End If

        box.DataSource = enumList
        box.DisplayMember = "Value"
        box.ValueMember = "Key"
        box.SelectedValue = itemp.Value
        ' With mixed values the blank entry is selected, so the combo shows empty instead of one
        ' door's value.
        If itemp.HasMultipleValues Then
            box.SelectedItem = enumList.Item(0)
        Else
            box.SelectedValue = itemp.Value
        End If
    End Sub

    Private ReadOnly Property Title() As String Implements IEntityPropertyControl.Title
        Get
            Return "Door"
        End Get
    End Property


    ''' <summary>
    ''' A value other than Nothing is written to every door. Choosing the blank mixed entry clears
    ''' the changed flag instead of assigning a value.
    ''' </summary>
    Private Sub InsectScreenCombo_SelectionChangeCommitted(ByVal sender As Object, ByVal e As System.EventArgs) Handles InsectScreenCombo.SelectionChangeCommitted
        If InsectScreenCombo.SelectedValue IsNot Nothing Then
            pInsectScreen.Value = InsectScreenCombo.SelectedValue
        Else
            pInsectScreen.ClearIsChangedFlag()
        End If
        SetShadingUIState()
    End Sub

    ''' <summary>
    ''' Same pattern as the insect screen: a real choice is written, and the blank entry only clears
    ''' the changed flag.
    ''' </summary>
    Private Sub InternalShadingCombo_SelectionChangeCommitted(ByVal sender As Object, ByVal e As System.EventArgs) Handles InternalShadingCombo.SelectionChangeCommitted
        If InternalShadingCombo.SelectedValue IsNot Nothing Then
            pInternalShading.Value = InternalShadingCombo.SelectedValue
        Else
            pInternalShading.ClearIsChangedFlag()
        End If
        SetShadingUIState()
    End Sub

    ''' <summary>
    ''' Same pattern again, after which the visibility of the shading controls is re-evaluated.
    ''' </summary>
    Private Sub ForegroundCombo_SelectionChangeCommitted(ByVal sender As Object, ByVal e As System.EventArgs) Handles ForegroundCombo.SelectionChangeCommitted
        If ForegroundCombo.SelectedValue IsNot Nothing Then
            pForeground.Value = ForegroundCombo.SelectedValue
        Else
            pForeground.ClearIsChangedFlag()
        End If
        SetShadingUIState()
    End Sub

    ''' <summary>
    ''' Opens the construction picker with the selection controls of the heat loss method set in the
    ''' current document's design settings.
    ''' </summary>
    Private Sub DoorConstructionInputBox_ButtonClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles DoorConstructionInputBox.ButtonClick
        Dim box As BuildingConstructionInputTextBox = sender
        box.SelectConstruction(box, App.AW.MeasureDisplayTemplates, LoopCADAddOnBase.HeatlossMethods(True)(App.AW.CurrentDocument.DesignSettings.HeatlossMethodID).ConstructionSelectionControls, App.AW.MainAddOn.SettingsPath)
    End Sub
    ''' <summary>
    ''' Judges window state only from the chosen construction, replacing the per-door result found
    ''' in Initialize. A Nothing value counts as no window.
    ''' </summary>
    Private Sub afterOps()
        bHasWindow = pConstruction.Value IsNot Nothing AndAlso TypeOf pConstruction.Value Is JWindowConstruction
        SetControlState()

    End Sub
    ''' <summary>
    ''' Commits the shade factor when focus leaves the field. Empty text stands for mixed values and
    ''' only clears the changed flag.
    ''' </summary>
    Private Sub ExternalShadeFactor_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles ExternalShadeFactor.Validated
        If ExternalShadeFactor.Text <> String.Empty Then
            pExternalSunScreen.Value = ExternalShadeFactor.Value
        Else
            pExternalSunScreen.ClearIsChangedFlag()
        End If
        SetShadingUIState()
    End Sub
End Class
