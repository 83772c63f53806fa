' Holds the inputs of a radiant panel calculation dialog and raises PropertyChanged for each one
' so a bound view stays current. Setters cascade into one another. Toggling heating or cooling
' rebuilds the list of calculation modes and may reset the selected mode. Room temperature and
' humidity recompute the dew point. Area, spacing and circuit count derive the circuit length, and
' total flow and circuit count derive the per-circuit flow. Choosing a panel structure pulls the
' valid spacing, the spacing input template and the compatible tube types from that structure's
' attachment method. Cooling and heating getters hand back Nothing when that side is excluded.
Imports System.ComponentModel
Imports Belderio.Radiant
Imports Belderio.Units
Imports Belderio.HeatLoss
Imports Belderio.HeatLoss.ASHRAE
Imports Belderio.CAD.Application
Imports Belderio.LoopCAD.Dialogs.RadiantPanelCalculator

Namespace Dialogs.RadiantPanelCalculator
    Public Class RadiantPanelCalculatorInputView
        Implements INotifyPropertyChanged

        ' Fields
        Private d_coverv As BuildingConstruction
        ''' <summary>
        ''' Backing values for the back-loss percentages and the relative humidity; their getters
        ''' hide them when the matching side is excluded.
        ''' </summary>
        Private d_coolingbacklosspct, d_heatingbacklosspct, d_humidity As Double
        Private d_areaunits As Measure(Of UnitArea)
        ''' <summary>
        ''' Cooling back-loss choices, built lazily on first read of CoolingBacklossPercentValues
        ''' and then reused.
        ''' </summary>
        Private d_durations As ArrayList
        Private d_heatingdurations As ArrayList
        Private d_cooldt, d_heatdt As Measure(Of UnitTemperatureDiff)
        ''' <summary>
        ''' Stays Nothing until SelectedCalculationMode is first read or set; the getter then fills
        ''' it from GetDefaultCalculationMode.
        ''' </summary>
        Private d_calcmode_nullable As RadiantPanelCalculationMode?
        ''' <summary>
        ''' Replaced wholesale by OnCalculationModeChanged each time heating or cooling is toggled.
        ''' </summary>
        Private d_calculationmodes As ArrayList
        Private d_coolroomtemp, d_heatroomtemp As Measure(Of UnitTemperature)
        Private d_coolsupplytemp, d_heatsupplytemp As Measure(Of UnitTemperature)
        Private d_dewpoint As Measure(Of UnitTemperature)
        Private d_flowtotal As Measure(Of UnitVolumetricFlowRate)
        Private d_flowcircuit As Measure(Of UnitVolumetricFlowRate)
        Private d_length As Measure(Of UnitLength)
        Private d_tubeType As TubeType
        Private d_numcircuits As Integer
        Private d_panelStructure As RadiantPanelStructure
        Private d_panelSpacing As Measure(Of UnitLength)
        Private d_selectedPanelStructureType As FloorplanStructureType = FloorplanStructureType.Panel
        ''' <summary>
        ''' Assigned only in the SelectedPanelStructure setter, from the attachment method that
        ''' matches the current unit system.
        ''' </summary>
        Private d_imeasureinputtemplate As IMeasureInputTemplate

        Public Event PropertyChanged(ByVal sender As Object, _
            ByVal e As System.ComponentModel.PropertyChangedEventArgs) _
            Implements INotifyPropertyChanged.PropertyChanged


        ' Constructor
        Public Sub New(ByVal isRadiantCoolingAvailable As Boolean)
            ' Stored first because IncludeCooling and the checkbox enabled flags read it. The
            ' order of the assignments below matters. The panel structure is chosen while cooling
            ' is still False, so PanelStructures uses its non-cooling branch. Area and flow are
            ' set before NumberCircuits, so nothing is derived until the count becomes 5, which
            ' then yields 1 USGPM per circuit. Humidity is set before CoolingRoomTemp, so the dew
            ' point is first computed when the room temperature arrives (76 °F at 50 %).
            _isRadiantCoolingAvailable = isRadiantCoolingAvailable

            SelectedPanelStructure = PanelStructures(0)
            IncludeCooling = True
            IncludeHeating = True
            CoveringRV = DefaultCoveringRV()

            Area = 1000.0 * UnitArea.Feet2
            TotalFlow = 5.0 * UnitVolumetricFlowRate.USGPM
            NumberCircuits = 5

            ' Humidity is a plain percentage number, passed as is to MoistAirProperties.DewPoint.
            Humidity = 50
            CoolingRoomTemp = 76 * UnitTemperature.Fahernheit
            CoolingSupplyTemp = 58 * UnitTemperature.Fahernheit

            CoolingBackLossPercent = 10

            HeatingRoomTemp = 68 * UnitTemperature.Fahernheit
            HeatingSupplyTemp = 110 * UnitTemperature.Fahernheit
            HeatingBackLossPercent = 10
            CoolingDeltaT = 5 * UnitTemperatureDiff.Fahernheit
            HeatingDeltaT = 20 * UnitTemperatureDiff.Fahernheit
        End Sub


        ' Form target parameters
        Private d_includeheating, d_includecooling As Boolean
        ''' <summary>
        ''' Fixed for the lifetime of the instance; when False, cooling stays off whatever value
        ''' IncludeCooling is set to.
        ''' </summary>
        Private _isRadiantCoolingAvailable As Boolean

        Public Property IncludeHeating() As Boolean
            Get
                Return d_includeheating
            End Get
            Set(ByVal value As Boolean)
                d_includeheating = value
                ' Rebuilding the mode list here keeps the heating delta-T option in step with the
                ' checkbox.
                OnCalculationModeChanged()
                RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs("IncludeHeating"))
            End Set
        End Property

        Public Property IncludeCooling() As Boolean
            Get
                'Radiant Cooling is hidden when isRadiantCoolingAvailable = false (for HeatLoss purposes)
                If Not _isRadiantCoolingAvailable Then Return False
                ' The stored flag is kept as given even when cooling is unavailable, so it returns
                ' unchanged if the instance were built with cooling available.
                Return d_includecooling
            End Get
            Set(ByVal value As Boolean)
                d_includecooling = value
                OnCalculationModeChanged()
                ' Turning cooling on recomputes the dew point, because the cooling room
                ' temperature and humidity getters only yield values while cooling is included.
                OnCoolingHumidityChanged()

                RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs("IncludeCooling"))
            End Set
        End Property

        Public ReadOnly Property HeatingCheckboxVisible() As Boolean
            Get
                'Not sure that this is being used any more.
                Return Debugger.IsAttached
            End Get
        End Property

        Public ReadOnly Property CoolingCheckboxVisible() As Boolean
            Get
                'Not sure that this is being used any more.
                Return Debugger.IsAttached
            End Get
        End Property

        Public ReadOnly Property HeatingCheckboxEnabled() As Boolean
            Get
                ' Both checkboxes can be toggled only when radiant cooling is available; otherwise
                ' the view locks them at their current values.
                Return _isRadiantCoolingAvailable
            End Get
        End Property

        Public ReadOnly Property CoolingCheckboxEnabled() As Boolean
            Get
                Return _isRadiantCoolingAvailable
            End Get
        End Property


        ' Properties ("Pseudo Fields")
        Private d_panelStructures As PanelStructureCollection
        Public ReadOnly Property PanelStructures() As PanelStructureCollection
            Get
                ' The same collection instance is cleared and refilled on every read, so anything
                ' bound to it sees the same object with new contents.
                If d_panelStructures Is Nothing Then d_panelStructures = New PanelStructureCollection()
                d_panelStructures.Clear()
                If IncludeCooling Then
                    For Each [structure] As RadiantPanelStructure In LoopCADAddOnBase.RadiantProvider.PanelStructures
                        ' With cooling included, the list keeps only structures that the main
                        ' add-on accepts for radiant cooling.
                        If CType(App.AW.MainAddOn, LoopCADAddOnBase).CanPanelBeUsedForRadiantCooling([structure]) Then d_panelStructures.Add([structure])
                    Next
                Else
                    ' Without cooling, every structure is offered except those removed by
                    ' FilterExcludeSnowMelt.
                    For Each [structure] As RadiantPanelStructure In LoopCADAddOnBase.RadiantProvider.PanelStructures.FilterExcludeSnowMelt()
                        d_panelStructures.Add([structure])
                    Next
                End If
                Return d_panelStructures
            End Get
        End Property

        Public ReadOnly Property IsSelectedPanelCooling() As Boolean
            Get
                ' Asks the main add-on about the current structure, so the answer follows
                ' SelectedPanelStructure.
                If CType(App.AW.MainAddOn, LoopCADAddOnBase).CanPanelBeUsedForRadiantCooling(SelectedPanelStructure) Then Return True
                Return False
            End Get
        End Property

        Public ReadOnly Property AreAnyPanelsCooling() As Boolean
            Get
                ' Reading PanelStructures rebuilds the list first, so this checks the set of
                ' structures offered under the current cooling setting.
                For Each [structure] As RadiantPanelStructure In PanelStructures
                    If CType(App.AW.MainAddOn, LoopCADAddOnBase).CanPanelBeUsedForRadiantCooling([structure]) Then Return True
                Next
                Return False
            End Get
        End Property

        Private d_tubeTypes As TubeTypeCollection
        Public Property TubeTypes() As TubeTypeCollection
            Get
                ' Filled by the SelectedPanelStructure setter from the attachment method's
                ' compatible tube types.
                Return d_tubeTypes
            End Get
            Set(ByVal value As TubeTypeCollection)
                d_tubeTypes = value
                RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs("TubeTypes"))
            End Set
        End Property

        Public ReadOnly Property CalculationModes() As ArrayList
            Get
                Return d_calculationmodes
            End Get
        End Property

        Private Sub OnCalculationModeChanged()
            Dim modes As New ArrayList
            ' Order sets the display order: the cooling delta-T entry comes first and is offered
            ' only when cooling is on and the selected panel supports cooling. Heating delta-T
            ' follows when heating is on. Specify-flow is always offered, so the list is never
            ' empty.
            If (IncludeCooling AndAlso IsSelectedPanelCooling) Then modes.Add(New KeyValuePair(Of [Enum], String)(RadiantPanelCalculationMode.SpecifyCoolingDeltaT, EnumHelper.EnumHelper.GetDescription(RadiantPanelCalculationMode.SpecifyCoolingDeltaT)))
            If (IncludeHeating) Then modes.Add(New KeyValuePair(Of [Enum], String)(RadiantPanelCalculationMode.SpecifyHeatingDeltaT, EnumHelper.EnumHelper.GetDescription(RadiantPanelCalculationMode.SpecifyHeatingDeltaT)))
            modes.Add(New KeyValuePair(Of [Enum], String)(RadiantPanelCalculationMode.SpecifyFlow, EnumHelper.EnumHelper.GetDescription(RadiantPanelCalculationMode.SpecifyFlow)))
            d_calculationmodes = modes

            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs("CalculationModes"))

            ' Entries are KeyValuePair structures, so Contains matches on the enum value and its
            ' description. A selection no longer offered is replaced. For example, with cooling
            ' turned off and heating on, a stored SpecifyCoolingDeltaT is absent from the list,
            ' and GetDefaultCalculationMode returns SpecifyHeatingDeltaT.
            If Not (modes.Contains(New KeyValuePair(Of [Enum], String)(SelectedCalculationMode, EnumHelper.EnumHelper.GetDescription(SelectedCalculationMode)))) Then SelectedCalculationMode = GetDefaultCalculationMode()
        End Sub

        Private Function GetDefaultCalculationMode() As RadiantPanelCalculationMode
            ' When none of the conditions below match, the result is the enum's zero value.
            Dim default_calculation_mode As RadiantPanelCalculationMode
            If (Not IncludeCooling And Not IncludeHeating) Then default_calculation_mode = RadiantPanelCalculationMode.SpecifyFlow
            ' Comparing the nullable field while it holds Nothing gives Nothing, which the If
            ' treats as not true, so the two swap rules apply only once a mode has been stored.
            If (d_calcmode_nullable = RadiantPanelCalculationMode.SpecifyCoolingDeltaT And Not IncludeCooling And IncludeHeating) Then default_calculation_mode = RadiantPanelCalculationMode.SpecifyHeatingDeltaT
            If (d_calcmode_nullable = RadiantPanelCalculationMode.SpecifyHeatingDeltaT And Not IncludeHeating And IncludeCooling) Then default_calculation_mode = RadiantPanelCalculationMode.SpecifyCoolingDeltaT
            Return default_calculation_mode
        End Function

        Public Property SelectedCalculationMode() As RadiantPanelCalculationMode
            Get
                ' The default is resolved lazily on first read and then remembered.
                If Not d_calcmode_nullable.HasValue Then d_calcmode_nullable = GetDefaultCalculationMode()
                Return d_calcmode_nullable.Value
            End Get
            Set(ByVal value As RadiantPanelCalculationMode)
                d_calcmode_nullable = value

                RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs("SelectedCalculationMode"))
                ' The three visibility properties depend only on the selected mode, so all three
                ' are re-announced for the view to show the matching input group.
                RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs("CoolingDeltaTVisible"))
                RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs("HeatingDeltaTVisible"))
                RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs("SpecifyFlowControlsVisible"))
            End Set
        End Property

        Private Function DefaultCoveringRV() As BuildingConstruction
            ' Default covering of R 0.1 in SI units (RSI), tagged as the Concrete_30 structure
            ' type.
            Dim cov_rv As BuildingConstruction = New BuildingRv(0.1 * UnitRValue.RSI)
            cov_rv.StructureType = StructureConstructionTypes.Concrete_30
            Return cov_rv
        End Function

        Public Property Humidity() As Double
            Get
                If IncludeCooling Then Return d_humidity
                ' Nothing becomes 0 for a Double, so callers read 0 rather than an absent value
                ' while cooling is excluded.
                Return Nothing
            End Get
            Set(ByVal value As Double)
                d_humidity = value
                ' The new humidity goes straight into a dew point recalculation against the
                ' current cooling room temperature.
                OnCoolingHumidityChanged()
                RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs("Humidity"))
            End Set
        End Property

        Public Property DewPoint() As Measure(Of UnitTemperature)
            Get
                ' Hidden behind IncludeCooling like the other cooling inputs; the stored dew point
                ' is kept and reappears when cooling is turned back on.
                If IncludeCooling Then Return d_dewpoint
                Return Nothing
            End Get
            Set(ByVal value As Measure(Of UnitTemperature))
                d_dewpoint = value
                RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs("DewPoint"))
            End Set
        End Property

        Private Sub OnCoolingHumidityChanged()
            ' Reads through the public getters, so while cooling is excluded CoolingRoomTemp is
            ' Nothing and the dew point is left as it was.
            If Not (CoolingRoomTemp Is Nothing) Then DewPoint = MoistAirProperties.DewPoint(CoolingRoomTemp, Humidity)
        End Sub

        Public Property SelectedPanelStructure() As RadiantPanelStructure
            Get
                Return d_panelStructure
            End Get
            Set(ByVal value As RadiantPanelStructure)
                d_panelStructure = value
                ' The structure's attachment method decides the valid spacing, the spacing input
                ' template and the compatible tubes used below.
                Dim method As AttachmentMethod = LoopCADAddOnBase.RadiantProvider.SafeGetAttachmentMethod(d_panelStructure.AttachmentMethod)
                ' Goes through the Spacing property, so the circuit length is recomputed along
                ' with the new spacing.
                If Spacing Is Nothing Then Spacing = d_panelStructure.DefaultSpacing
                ' A spacing carried over from the previous structure is replaced by the new
                ' structure's default when the new attachment method rejects it.
                If Not (method.IsSpacingValid(d_panelSpacing)) Then Spacing = d_panelStructure.DefaultSpacing
                If App.AW.UnitSettings.UnitSystem = UnitSystem.BritishImperial Then
                    d_imeasureinputtemplate = method.IMPSpacingInputTemplate
                Else
                    d_imeasureinputtemplate = method.SISpacingInputTemplate
                End If
                ' Tube choices change only when the current tube is incompatible with the new
                ' method. In that case a 5/8 inch tube is preferred, and otherwise the first
                ' compatible one is taken.
                If Not method.CompatibleTubeTypes.Contains(SelectedTubeType) Then
                    TubeTypes = method.CompatibleTubeTypes
                    Dim type_by_pipe_size As TubeTypeCollection = method.CompatibleTubeTypes.QueryBySize(NominalPipeSize.PipeSizes.FiveEighthsInch)
                    If type_by_pipe_size.Count > 0 Then
                        SelectedTubeType = type_by_pipe_size(0)
                    Else
                        SelectedTubeType = TubeTypes(0)
                    End If
                End If
                RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs("SelectedPanelStructure"))
                ' The name is derived from the structure, so it is announced along with it.
                RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs("SelectedPanelStructureName"))
            End Set
        End Property

        Public ReadOnly Property SelectedPanelStructureName() As String
            Get
                Return d_panelStructure.Name
            End Get
        End Property

        'Spacing must be set here without being auto-limited
        Public Property Spacing() As Measure(Of UnitLength)
            Get
                Return d_panelSpacing
            End Get
            Set(ByVal value As Measure(Of UnitLength))
                d_panelSpacing = value
                ' Spacing feeds the circuit length, so a new spacing recomputes it right away.
                CalculateCircuitLength()
                RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs("Spacing"))
            End Set
        End Property

        Public Property CoolingRoomTemp() As Measure(Of UnitTemperature)
            Get
                If IncludeCooling Then Return d_coolroomtemp
                Return Nothing
            End Get
            Set(ByVal value As Measure(Of UnitTemperature))
                d_coolroomtemp = value
                ' Cooling room temperature is one input of the dew point, so it is recomputed on
                ' every change.
                OnCoolingHumidityChanged()
                RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs("CoolingRoomTemp"))
            End Set
        End Property


        Public Property Area() As Measure(Of UnitArea)
            Get
                Return d_areaunits
            End Get
            Set(ByVal value As Measure(Of UnitArea))
                d_areaunits = value
                ' Area is the first input to the circuit length; with 1000 ft², a 6 in spacing and
                ' 5 circuits, the length comes to 400 ft per circuit.
                CalculateCircuitLength()
                RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs("Area"))
            End Set
        End Property

        Public Property TotalFlow() As Measure(Of UnitVolumetricFlowRate)
            Get
                Return d_flowtotal
            End Get
            Set(ByVal value As Measure(Of UnitVolumetricFlowRate))
                d_flowtotal = value
                ' Only the per-circuit flow follows a new total; the circuit count is left
                ' unchanged.
                CalculateCircuitMeasures()
                RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs("TotalFlow"))
            End Set
        End Property

        Public Property CoolingDeltaT() As Measure(Of UnitTemperatureDiff)
            Get
                Return d_cooldt
            End Get
            Set(ByVal value As Measure(Of UnitTemperatureDiff))
                ' Used only by the SpecifyCoolingDeltaT mode; storing it does not trigger any
                ' recalculation here.
                d_cooldt = value
                RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs("CoolingDeltaT"))
            End Set
        End Property

        Public ReadOnly Property CoolingDeltaTVisible() As Boolean
            Get
                ' The three visibility properties read the same mode, so they are mutually
                ' exclusive.
                Return SelectedCalculationMode = RadiantPanelCalculationMode.SpecifyCoolingDeltaT
            End Get
        End Property

        Public ReadOnly Property HeatingDeltaTVisible() As Boolean
            Get
                Return SelectedCalculationMode = RadiantPanelCalculationMode.SpecifyHeatingDeltaT
            End Get
        End Property

        Public ReadOnly Property SpecifyFlowControlsVisible() As Boolean
            Get
                Return SelectedCalculationMode = RadiantPanelCalculationMode.SpecifyFlow
            End Get
        End Property

        Public Property HeatingDeltaT() As Measure(Of UnitTemperatureDiff)
            Get
                Return d_heatdt
            End Get
            Set(ByVal value As Measure(Of UnitTemperatureDiff))
                d_heatdt = value
                RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs("HeatingDeltaT"))
            End Set
        End Property

        Public Property CoolingSupplyTemp() As Measure(Of UnitTemperature)
            Get
                ' Returns Nothing while cooling is excluded, like the other cooling inputs.
                If IncludeCooling Then Return d_coolsupplytemp
                Return Nothing
            End Get
            Set(ByVal value As Measure(Of UnitTemperature))
                d_coolsupplytemp = value
                RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs("CoolingSupplyTemp"))
            End Set
        End Property

        Public Property NumberCircuits() As Integer
            Get
                Return d_numcircuits
            End Get
            Set(ByVal value As Integer)
                d_numcircuits = value
                ' Both derived measures divide by the circuit count. A count of zero or less skips
                ' the recalculation and keeps the old results.
                CalculateCircuitMeasures()
                CalculateCircuitLength() 'this will not autochange
                RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs("NumberCircuits"))
            End Set
        End Property

        Public Property CircuitLength() As Measure(Of UnitLength)
            Get
                Return d_length
            End Get
            Set(ByVal value As Measure(Of UnitLength))
                ' A value typed in here stands until the next change to area, spacing or circuit
                ' count overwrites it.
                d_length = value
                RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs("CircuitLength"))
            End Set
        End Property

        Private Sub CalculateCircuitLength()
            ' Dividing the area by the tube spacing gives the total tube length, which is then
            ' split evenly across circuits. The check skips the step until area, spacing and a
            ' positive count all exist, which is needed during construction. VB's And evaluates
            ' every operand.
            If Not (Area Is Nothing) And Not (Spacing Is Nothing) And NumberCircuits > 0 Then CircuitLength = Area / Spacing / NumberCircuits
        End Sub

        Public Property CircuitFlow() As Measure(Of UnitVolumetricFlowRate)
            Get
                Return d_flowcircuit
            End Get
            Set(ByVal value As Measure(Of UnitVolumetricFlowRate))
                ' Nothing flows back from here to TotalFlow; a manual value lasts until TotalFlow
                ' or NumberCircuits changes.
                d_flowcircuit = value
                RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs("CircuitFlow"))
            End Set
        End Property

        Private Sub CalculateCircuitMeasures()
            ' Splits the total evenly: 5 USGPM across 5 circuits gives 1 USGPM per circuit.
            If Not (TotalFlow Is Nothing) And NumberCircuits > 0 Then CircuitFlow = TotalFlow / NumberCircuits
        End Sub

        Public Property SelectedTubeType() As TubeType
            Get
                Return d_tubeType
            End Get
            Set(ByVal value As TubeType)
                ' Set either by the user or by the SelectedPanelStructure setter when the
                ' structure changes.
                d_tubeType = value
                RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs("SelectedTubeType"))
            End Set
        End Property

        Public Property CoveringRV() As BuildingConstruction
            Get
                Return d_coverv
            End Get
            Set(ByVal value As BuildingConstruction)
                ' A covering is stored as is; nothing here is recalculated from it.
                d_coverv = value
                RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs("CoveringRV"))
            End Set
        End Property

        Public ReadOnly Property CoolingBacklossPercentValues() As System.Collections.ArrayList
            Get
                If d_durations Is Nothing Then
                    d_durations = New ArrayList()
                    d_durations.Add(0.0) 'Must add 0.0 ("percent" of heatloss) to ensure that 0 always is an option
                    d_durations.Add(5.0) 'It doesn't make sense for the durations to change just because cooling or heating was sleected/deselected
                    d_durations.Add(10.0)
                    d_durations.Add(15.0)
                    d_durations.Add(20.0)
                    d_durations.Add(25.0)
                    d_durations.Add(30.0)
                    d_durations.Add(40.0)
                End If
                Return d_durations
            End Get
        End Property

        Public Property CoolingBackLossPercent() As Double
            Get
                ' Like Humidity, this reads as 0 instead of the stored percentage while cooling is
                ' excluded.
                If IncludeCooling Then Return d_coolingbacklosspct
                Return Nothing
            End Get
            Set(ByVal value As Double)
                d_coolingbacklosspct = value
                RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs("CoolingBackLossPercent"))
            End Set
        End Property

        Public Property HeatingRoomTemp() As Measure(Of UnitTemperature)
            Get
                ' Heating inputs follow IncludeHeating the same way the cooling ones follow
                ' IncludeCooling.
                If IncludeHeating Then Return d_heatroomtemp
                Return Nothing
            End Get
            Set(ByVal value As Measure(Of UnitTemperature))
                d_heatroomtemp = value
                RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs("HeatingRoomTemp"))
            End Set
        End Property
        Public Property HeatingSupplyTemp() As Measure(Of UnitTemperature)
            Get
                If IncludeHeating Then Return d_heatsupplytemp
                Return Nothing
            End Get
            Set(ByVal value As Measure(Of UnitTemperature))
                d_heatsupplytemp = value
                RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs("HeatingSupplyTemp"))
            End Set
        End Property


        Public ReadOnly Property HeatingBacklossPercentValues() As System.Collections.ArrayList
            Get
                ' Built once with the same fixed steps as the cooling list, kept as a separate
                ' list instance.
                If d_heatingdurations Is Nothing Then
                    d_heatingdurations = New ArrayList()
                    d_heatingdurations.Add(0.0) 'Must add 0.0 ("percent" of heatloss) to ensure that 0 always is an option
                    d_heatingdurations.Add(5.0) 'It doesn't make sense for the durations to change just because cooling or heating was sleected/deselected
                    d_heatingdurations.Add(10.0)
                    d_heatingdurations.Add(15.0)
                    d_heatingdurations.Add(20.0)
                    d_heatingdurations.Add(25.0)
                    d_heatingdurations.Add(30.0)
                    d_heatingdurations.Add(40.0)
                End If
                Return d_heatingdurations
            End Get
        End Property

        Public Property HeatingBackLossPercent() As Double
            Get
                If IncludeHeating Then Return d_heatingbacklosspct
                ' Reads as 0 while heating is excluded; the stored percentage returns when heating
                ' is included again.
                Return Nothing
            End Get
            Set(ByVal value As Double)
                d_heatingbacklosspct = value
                RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs("HeatingBackLossPercent"))
            End Set
        End Property


        Public ReadOnly Property SpacingTemplate() As IMeasureInputTemplate
            Get
                ' Stays Nothing until a panel structure is selected; the constructor selects one,
                ' so a new instance already has a template.
                Return d_imeasureinputtemplate
            End Get
        End Property

    End Class
End Namespace
