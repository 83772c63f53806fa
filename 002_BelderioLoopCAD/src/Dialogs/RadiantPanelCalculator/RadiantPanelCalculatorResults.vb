' Packages the cooling and heating panel calculation results for the radiant panel calculator
' dialog as read-only measures and display text. The full constructor copies values from the
' cooling and heating model params and multiplies the loads by the circuit count from the input
' view. It then picks the circuit flow according to the calculation mode, derives the total flow
' and headloss, and finally appends validation messages. The other constructor carries only error
' strings and leaves every measure as Nothing. The validation functions compare against the stored
' temperature drops, so they give meaningful results only once the full constructor has filled
' those fields.
Imports Belderio.LoopCAD.LoopLayout
Imports Belderio.Radiant
Imports Belderio.UI
Imports Belderio.Units
Imports System.ComponentModel

Namespace Dialogs.RadiantPanelCalculator
    Public Class RadiantPanelCalculatorResults

        ''' <summary>
        ''' Error-only result: all measures stay Nothing and the KH texts stay empty, while the
        ''' given error strings are stored as passed.
        ''' </summary>
        Public Sub New(ByVal coolingError As String, ByVal heatingError As String)
            CoolingErrorString = String.Empty
            HeatingErrorString = String.Empty
            CoolingErrorString = coolingError
            HeatingErrorString = heatingError
        End Sub

        Public Sub New(ByVal CoolingCalculationResults As PanelCoolingModelParams,
                       ByVal HeatingCalculationResults As PanelHeatingModelParams,
                       ByVal inputs As RadiantPanelCalculatorInputView)

            ' Reset here so that the validation messages appended at the end of the constructor
            ' start from an empty string.
            CoolingErrorString = String.Empty
            HeatingErrorString = String.Empty

            CoolingResults = CoolingCalculationResults
            HeatingResults = HeatingCalculationResults

            If CoolingResults IsNot Nothing Then
                ' Unit load is a flux and is kept unscaled. Room, back and total loads are per
                ' circuit and are multiplied by NumberCircuits, so 500 W per circuit with 4
                ' circuits gives 2000 W. Temperatures and ΔT stay per circuit.
                _CoolingUnitLoad = CoolingResults.Qroom_unit
                _CoolingLoad = CoolingResults.Qroom * inputs.NumberCircuits
                _CoolingTout = CoolingResults.Tout
                _CoolingTempDrop = CoolingResults.DeltaT
                _CoolingBackLoss = CoolingResults.Qback * inputs.NumberCircuits
                _CoolingTotalLoad = CoolingResults.Qtotal * inputs.NumberCircuits
                _CoolingSurfaceTemp = CoolingResults.SurfaceTemperature

                _KH_Cooling = CoolingResults.KH
                ' Each text converts the same KH into the SI or imperial U-value unit and appends
                ' that unit's symbol.
                _KH_Cooling_SI_Text = CoolingResults.KH.ConvertTo(UnitUValue.USI) & " " & UnitUValue.USI.Symbol
                _KH_Cooling_IMP_Text = CoolingResults.KH.ConvertTo(UnitUValue.U) & " " & UnitUValue.U.Symbol

                ' Heating KH text is computed only while a debugger is attached and only inside
                ' the cooling branch. Without cooling results or a debugger, both heating KH texts
                ' stay empty.
                If Debugger.IsAttached Then
                    Dim iSO As New Belderio.Radiant.ISO11855.ISO11855PanelCalculations
                    Dim kh_h As Measure(Of UnitUValue) = iSO.FloorCalculations.KH_Heating(inputs.SelectedPanelStructure, inputs.SelectedTubeType, inputs.Spacing, inputs.CoveringRV.Rv)
                    _KH_Heating_SI_Text = kh_h.ConvertTo(UnitUValue.USI) & " " & UnitUValue.USI.Symbol
                End If

                If Debugger.IsAttached Then
                    Dim iSO As New Belderio.Radiant.ISO11855.ISO11855PanelCalculations
                    Dim kh_h As Measure(Of UnitUValue) = iSO.FloorCalculations.KH_Heating(inputs.SelectedPanelStructure, inputs.SelectedTubeType, inputs.Spacing, inputs.CoveringRV.Rv)
                    _KH_Heating_IMP_Text = kh_h.ConvertTo(UnitUValue.U) & " " & UnitUValue.U.Symbol
                End If

                ' The cooling values copied above are kept. Clearing CoolingResults makes the flow
                ' and headloss steps below treat cooling as absent for a panel that is not
                ' cooling-capable.
                If Not inputs.IsSelectedPanelCooling Then CoolingResults = Nothing
            End If

            If HeatingResults IsNot Nothing Then
                _HeatingUnitLoad = HeatingResults.Qroom_unit
                _HeatingLoad = HeatingResults.Qroom * inputs.NumberCircuits
                _HeatingTout = HeatingResults.Tout
                _HeatingTempDrop = HeatingResults.DeltaT
                _HeatingBackLoss = HeatingResults.Qback * inputs.NumberCircuits
                _HeatingTotalLoad = HeatingResults.Qtotal * inputs.NumberCircuits
                _HeatingSurfaceTemp = HeatingResults.SurfaceTemperature
            End If

            ' Circuit flow comes from the inputs when flow is specified; otherwise it comes from
            ' the results of the side whose ΔT was specified. In cooling ΔT mode with cleared or
            ' missing cooling results, it stays Nothing.
            Select Case inputs.SelectedCalculationMode
                Case RadiantPanelCalculationMode.SpecifyFlow
                    _CircuitFlow = inputs.CircuitFlow
                Case RadiantPanelCalculationMode.SpecifyCoolingDeltaT
                    If CoolingResults IsNot Nothing Then _CircuitFlow = CoolingResults.Flow
                Case RadiantPanelCalculationMode.SpecifyHeatingDeltaT
                    _CircuitFlow = HeatingResults.Flow
            End Select

            ' In ΔT modes total flow is circuit flow times circuits, e.g. 0.5 gpm × 6 circuits = 3
            ' gpm. It stays Nothing when circuit flow is unknown.
            Select Case inputs.SelectedCalculationMode
                Case RadiantPanelCalculationMode.SpecifyFlow
                    _TotalFlow = inputs.TotalFlow
                Case RadiantPanelCalculationMode.SpecifyCoolingDeltaT, RadiantPanelCalculationMode.SpecifyHeatingDeltaT
                    If _CircuitFlow IsNot Nothing Then _TotalFlow = _CircuitFlow * inputs.NumberCircuits
            End Select

            'HEADLOSS**********************************************************************
            If (CoolingResults IsNot Nothing Or HeatingResults IsNot Nothing) AndAlso CircuitFlow IsNot Nothing Then
                ' Headloss is for one circuit: pipe type, circuit length and circuit flow, with
                ' water at a fixed 40 °F. It is skipped, leaving Headloss as Nothing, unless at
                ' least one result set remains and a circuit flow exists.
                Dim hl As Measure(Of UnitPressure) = LoopCADAddOnBase.RadiantCalculations.PexPipeHeadloss(inputs.SelectedTubeType, inputs.CircuitLength, CircuitFlow, 40 * UnitTemperature.Fahernheit, Fluid.Water)
                _Headloss = hl
            End If
            '*******************************************************************************

            Me.CoolingErrorString += CoolingResultsValidation(inputs)
            ' Both validations run last because they read the temperature drops stored above.
            ' Their messages are appended to the error strings reset at the top.
            Me.HeatingErrorString += HeatingResultsValidation(inputs)
        End Sub

        ''' <summary>
        ''' Each measure field defaults to Nothing and is set only by the full constructor, so
        ''' callers must expect Nothing for a side that had no results.
        ''' </summary>
        Private _CoolingUnitLoad As Measure(Of UnitPowerFlux) = Nothing
        Public ReadOnly Property CoolingUnitLoad As Measure(Of UnitPowerFlux)
            Get
                Return _CoolingUnitLoad
            End Get
        End Property

        Private _CoolingLoad As Measure(Of UnitPower) = Nothing
        Public ReadOnly Property CoolingLoad As Measure(Of UnitPower)
            Get
                Return _CoolingLoad
            End Get
        End Property

        Private _CoolingTout As Measure(Of UnitTemperature) = Nothing
        Public ReadOnly Property CoolingTout As Measure(Of UnitTemperature)
            Get
                Return _CoolingTout
            End Get
        End Property

        Private _CoolingTempDrop As Measure(Of UnitTemperatureDiff) = Nothing
        Public ReadOnly Property CoolingTempDrop As Measure(Of UnitTemperatureDiff)
            Get
                Return _CoolingTempDrop
            End Get
        End Property

        Private _CoolingBackLoss As Measure(Of UnitPower) = Nothing
        Public ReadOnly Property CoolingBackLoss As Measure(Of UnitPower)
            Get
                Return _CoolingBackLoss
            End Get
        End Property

        Private _CoolingTotalLoad As Measure(Of UnitPower) = Nothing
        Public ReadOnly Property CoolingTotalLoad As Measure(Of UnitPower)
            Get
                Return _CoolingTotalLoad
            End Get
        End Property

        Private _CoolingSurfaceTemp As Measure(Of UnitTemperature) = Nothing
        Public ReadOnly Property CoolingSurfaceTemp As Measure(Of UnitTemperature)
            Get
                Return _CoolingSurfaceTemp
            End Get
        End Property

        Private _HeatingUnitLoad As Measure(Of UnitPowerFlux) = Nothing
        Public ReadOnly Property HeatingUnitLoad As Measure(Of UnitPowerFlux)
            Get
                Return _HeatingUnitLoad
            End Get
        End Property

        Private _HeatingLoad As Measure(Of UnitPower) = Nothing
        Public ReadOnly Property HeatingLoad As Measure(Of UnitPower)
            Get
                Return _HeatingLoad
            End Get
        End Property

        Private _HeatingTout As Measure(Of UnitTemperature) = Nothing
        Public ReadOnly Property HeatingTout As Measure(Of UnitTemperature)
            Get
                Return _HeatingTout
            End Get
        End Property

        Private _HeatingTempDrop As Measure(Of UnitTemperatureDiff) = Nothing
        Public ReadOnly Property HeatingTempDrop As Measure(Of UnitTemperatureDiff)
            Get
                Return _HeatingTempDrop
            End Get
        End Property

        Private _HeatingBackLoss As Measure(Of UnitPower) = Nothing
        Public ReadOnly Property HeatingBackLoss As Measure(Of UnitPower)
            Get
                Return _HeatingBackLoss
            End Get
        End Property

        Private _HeatingTotalLoad As Measure(Of UnitPower) = Nothing
        Public ReadOnly Property HeatingTotalLoad As Measure(Of UnitPower)
            Get
                Return _HeatingTotalLoad
            End Get
        End Property

        Private _HeatingSurfaceTemp As Measure(Of UnitTemperature) = Nothing
        Public ReadOnly Property HeatingSurfaceTemp As Measure(Of UnitTemperature)
            Get
                Return _HeatingSurfaceTemp
            End Get
        End Property

        ''' <summary>
        ''' Per-circuit flow, chosen by calculation mode in the constructor. Headloss and, in ΔT
        ''' modes, total flow both depend on it.
        ''' </summary>
        Private _CircuitFlow As Measure(Of UnitVolumetricFlowRate) = Nothing
        Public ReadOnly Property CircuitFlow As Measure(Of UnitVolumetricFlowRate)
            Get
                Return _CircuitFlow
            End Get
        End Property

        Private _TotalFlow As Measure(Of UnitVolumetricFlowRate) = Nothing
        Public ReadOnly Property TotalFlow As Measure(Of UnitVolumetricFlowRate)
            Get
                Return _TotalFlow
            End Get
        End Property

        ''' <summary>
        ''' Pressure loss through a single circuit, not the whole manifold.
        ''' </summary>
        Private _Headloss As Measure(Of UnitPressure) = Nothing
        Public ReadOnly Property Headloss As Measure(Of UnitPressure)
            Get
                Return _Headloss
            End Get
        End Property


#Region "Validation"

        ''' <summary>
        ''' Builds bullet-prefixed lines joined by CRLF, and Trim removes the leading line break.
        ''' Returns an empty string when cooling isn't included. An incompatible panel returns at
        ''' once, so the ΔT check is skipped.
        ''' </summary>
        Public Function CoolingResultsValidation(inputs As RadiantPanelCalculatorInputView) As String
            Dim msg As String = String.Empty
            Dim point As String = ChrW(&H2022) '•

            If inputs.IncludeCooling Then
                If Not inputs.IsSelectedPanelCooling Then
                    msg &= vbCrLf & point & "The selected panel is not compatible with cooling calcuations."
                    Return Trim(msg)
                End If

                ' The calculated drop must be smaller than room minus supply: with a 78 °F room
                ' and 60 °F supply the limit is 18 °F, so a ΔT of 18 °F or more is flagged.
                If inputs.CoolingRoomTemp - inputs.CoolingSupplyTemp <= _CoolingTempDrop Then
                    msg &= vbCrLf & point & "The calculated cooling ΔT is too high.  The ΔT must be less than the difference between the cooling room temperature and the cooling supply temperature."
                End If

            End If

            Return Trim(msg)

        End Function

        ''' <summary>
        ''' Same message format as the cooling validation, but there is no panel-compatibility check
        ''' on the heating side.
        ''' </summary>
        Public Function HeatingResultsValidation(inputs As RadiantPanelCalculatorInputView) As String
            Dim msg As String = String.Empty
            Dim point As String = ChrW(&H2022) '•

            If inputs.IncludeHeating Then
                ' Supply minus room bounds the drop: 120 °F supply and 68 °F room give 52 °F, so a
                ' ΔT of 52 °F or more is flagged.
                If inputs.HeatingSupplyTemp - inputs.HeatingRoomTemp <= _HeatingTempDrop Then
                    msg &= vbCrLf & point & "The heating ΔT is too high.  The ΔT must be less than the difference between the heating supply temperature and the heating room temperature."
                End If
            End If

            Return Trim(msg)
        End Function

#End Region

        ''' <summary>
        ''' Cooling KH as a measure, set from the cooling results whenever those exist, regardless
        ''' of the debugger.
        ''' </summary>
        Private _KH_Cooling As Measure(Of UnitUValue) = Nothing
        Public ReadOnly Property KH_Cooling As Measure(Of UnitUValue)
            Get
                Return _KH_Cooling
            End Get
        End Property

        Private _KH_Cooling_SI_Text As String = String.Empty
        Public ReadOnly Property KH_Cooling_SI_Text As String
            Get
                Return _KH_Cooling_SI_Text
            End Get
        End Property

        Private _KH_Cooling_IMP_Text As String = String.Empty
        Public ReadOnly Property KH_Cooling_IMP_Text As String
            Get
                Return _KH_Cooling_IMP_Text
            End Get
        End Property

        ''' <summary>
        ''' Filled only in the debugger-attached path of the cooling branch; otherwise it remains
        ''' empty.
        ''' </summary>
        Private _KH_Heating_SI_Text As String = String.Empty
        Public ReadOnly Property KH_Heating_SI_Text As String
            Get
                Return _KH_Heating_SI_Text
            End Get
        End Property

        Private _KH_Heating_IMP_Text As String = String.Empty
        Public ReadOnly Property KH_Heating_IMP_Text As String
            Get
                Return _KH_Heating_IMP_Text
            End Get
        End Property

        ''' <summary>
        ''' Model params behind the values. CoolingResults is cleared for panels that cannot cool,
        ''' so it may differ from the constructor argument.
        ''' </summary>
        Private CoolingResults As PanelCoolingModelParams = Nothing

        Private HeatingResults As PanelHeatingModelParams = Nothing

        ''' <summary>
        ''' Holds either the error passed to the error-only constructor or the joined validation
        ''' messages. An empty string means no problem was found.
        ''' </summary>
        Public Property CoolingErrorString As String = String.Empty

        Public Property HeatingErrorString As String = String.Empty

    End Class


End Namespace
