' Wraps one Circuit as a row of read-only display strings formatted through the add-on's unit and
' measure templates. The actuator flag is the only editable value: it is copied at construction
' and kept in the row, and it reaches the circuit only when UpdateCircuit is called. The shared
' DeltaT text functions take any circuit, so they can be used without a row, and the row's DeltaT
' properties call them. The combined heating-and-cooling variants append a " / cooling" part only
' when cooling is enabled.
Imports System.ComponentModel
Imports Belderio.CAD.Document
Imports Belderio.CAD.Document.DrawingEntities
Imports Belderio.Library
Imports Belderio.Radiant
Imports Belderio.Units

Public Class CircuitRow
Private m_circuit As Circuit
''' <summary>
''' Holds the pending actuator value; edits through Actuator stay here until UpdateCircuit runs.
''' </summary>
Private m_bActuator As Boolean

Sub New(circuit As Circuit)
Me.m_circuit = circuit
Me.m_bActuator = Me.m_circuit.HasActuator
End Sub

Public ReadOnly Property Floorplan() As String
Get
Return m_circuit.Floorplan.Name
End Get
End Property

Public ReadOnly Property CircuitNumber As String
Get
Return m_circuit.FullNumber
End Get
End Property

Public ReadOnly Property Color As Color
Get
Return m_circuit.Color
End Get
End Property

Public ReadOnly Property Length() As String
Get
Return LoopCADAddOnBase.MeasureInputTemplates.CircuitLengthTemplate.ValueText(m_circuit.Length)
End Get
End Property

Public ReadOnly Property FlowRate() As String
Get
Return LoopCADAddOnBase.MeasureInputTemplates.CircuitFlowTemplate.ValueText(m_circuit.FlowRate)
End Get
End Property

Public ReadOnly Property Headloss() As String
Get
Return LoopCADAddOnBase.MeasureInputTemplates.PressureTemplate.ValueText(m_circuit.Headloss)
End Get
End Property

Public ReadOnly Property TotalLoad() As String
Get
Return LoopCADAddOnBase.UnitTemplates.HeatlossTemplate.ValueText(m_circuit.Heating_TotalActualDesignPower)
End Get
End Property


Public ReadOnly Property TotalLoad_CombinedHeatingAndCooling() As String
Get
' Heating is always shown. The cooling suffix is added only when some water temperature supply has
' cooling enabled, giving for example "heat / cool", or "heat / ??" when the cooling power is
' Nothing.
Dim strHeating As String = String.Empty
Dim strCooling As String = String.Empty
strHeating = LoopCADAddOnBase.UnitTemplates.HeatlossTemplate.ValueText(m_circuit.Heating_TotalActualDesignPower)
If m_circuit.Document.RadiantHeatingSystem.WaterTempSupplies.HasAnyCoolingEnabled Then
	If m_circuit.Cooling_TotalActualDesignPower IsNot Nothing Then
		strCooling = " / " + LoopCADAddOnBase.UnitTemplates.HeatlossTemplate.ValueText(m_circuit.Cooling_TotalActualDesignPower)
	Else
		strCooling = " / ??"
	End If
End If

Return strHeating + strCooling
End Get
End Property

Public Property Actuator() As Boolean
Get
Return Me.m_bActuator
End Get
Set(value As Boolean)
Me.m_bActuator = value
End Set
End Property

Public Sub UpdateCircuit()
' The circuit is opened for write even when the flag has not changed.
m_circuit.OpenForWrite()
' Assigns only on a real change, so an unedited row leaves HasActuator untouched.
If Me.m_bActuator <> m_circuit.HasActuator Then m_circuit.HasActuator = Me.m_bActuator
End Sub

Public ReadOnly Property RequiredWaterTemp() As String
Get
Return LoopCADAddOnBase.MeasureInputTemplates.WaterTemperatureTemplate.ValueText(m_circuit.Heating_SupplyTempRequired)
End Get
End Property


Public ReadOnly Property RequiredWaterTemp_CombinedHeatingAndCooling() As String
Get
Dim strHeating As String = String.Empty
Dim strCooling As String = String.Empty
' Shows "-" instead of a temperature for a circuit that is not radiant heating.
If m_circuit.IsRadiantHeating Then
	strHeating = LoopCADAddOnBase.MeasureInputTemplates.WaterTemperatureTemplate.ValueText(m_circuit.Heating_SupplyTempRequired)
Else
	strHeating = "-"
End If
' The cooling part here depends on the document's design defaults, not on the water temperature
' supplies that TotalLoad_CombinedHeatingAndCooling checks.
If m_circuit.Document.RadiantDesignDefaults.IsCoolingEnabled Then
	If m_circuit.IsRadiantCooling Then
		strCooling = " / " + LoopCADAddOnBase.MeasureInputTemplates.WaterTemperatureTemplate.ValueText(m_circuit.Cooling_SupplyTempRequired)
	Else
		strCooling = " / - "
	End If
End If

Return strHeating + strCooling
End Get
End Property

Public ReadOnly Property ZoneName As String
Get
' Gives an empty string when the circuit has no zone.
If Me.m_circuit.Zone IsNot Nothing Then
	Return Me.m_circuit.Zone.Name
Else
	Return String.Empty
End If
End Get
End Property

Public ReadOnly Property DesignDeltaT() As String
Get
Return LoopCADAddOnBase.MeasureInputTemplates.DesignDeltaTUnitTemplate.ValueText(m_circuit.Heating_DesignDeltaT)
End Get
End Property

Public ReadOnly Property ValveSetting As String
Get
Return m_circuit.ValveSetting
End Get
End Property

Public Shared Function CircuitDeltaTText(circ As Circuit) As String

' When the actual value is Nothing, the result is "?". The design value alone is shown when the
' actual value is within 0.1 °F of it or the mode is anything but FlowRate. Otherwise the actual
' value follows in parentheses: a FlowRate circuit with a design of 20 and an actual of 18.5 gives
' "20 (18.5)".
If circ.Heating_ActualDeltaT IsNot Nothing Then
If circ.Heating_ActualDeltaT.ApproxEqualTo(circ.Heating_DesignDeltaT, 0.1 * UnitTemperatureDiff.Fahernheit) Or circ.DeltaTMode <> CircuitDeltaTMode.FlowRate Then
	Return LoopCADAddOnBase.MeasureInputTemplates.DesignDeltaTUnitTemplate.ValueText(circ.Heating_DesignDeltaT)
Else
	Return LoopCADAddOnBase.MeasureInputTemplates.DesignDeltaTUnitTemplate.ValueText(circ.Heating_DesignDeltaT) & " (" & LoopCADAddOnBase.MeasureInputTemplates.DesignDeltaTUnitTemplate.ValueText(circ.Heating_ActualDeltaT) & ")"
End If
Else
Return "?"
End If
End Function

Public Shared Function CircuitDeltaTText_CombinedHeatingAndCooling(circ As Circuit) As String
Dim strHeating As String = String.Empty
Dim strCooling As String = String.Empty

' For the heating part, a circuit designed primarily for heating shows the design value if the
' actual value is within 0.1 °F or the mode is UseDesignDeltaT or UserSpecified, and the actual
' value otherwise. A circuit designed primarily for something else shows its actual value if it is
' radiant heating, or "-" if not.
If circ.Heating_ActualDeltaT IsNot Nothing Then
If circ.PrimaryDesignMode = RadiantDesignMode.Heating Then
	If circ.Heating_ActualDeltaT.ApproxEqualTo(circ.Heating_DesignDeltaT, 0.1 * UnitTemperatureDiff.Fahernheit) Or circ.DeltaTMode = CircuitDeltaTMode.UseDesignDeltaT Or circ.DeltaTMode = CircuitDeltaTMode.UserSpecified Then
		strHeating = LoopCADAddOnBase.MeasureInputTemplates.DesignDeltaTUnitTemplate.ValueText(circ.Heating_DesignDeltaT)
	Else
		strHeating = LoopCADAddOnBase.MeasureInputTemplates.DesignDeltaTUnitTemplate.ValueText(circ.Heating_ActualDeltaT)
	End If
Else
	If circ.IsRadiantHeating Then
		strHeating = LoopCADAddOnBase.MeasureInputTemplates.DesignDeltaTUnitTemplate.ValueText(circ.Heating_ActualDeltaT)
	Else
		strHeating = "-"
	End If
End If
Else
strHeating = "?"
End If

' The cooling part is added only when cooling is enabled on a supply: " / -" for a circuit that is
' not radiant cooling, the same design-or-actual rule when cooling is primary (" / ?" if the
' actual value is Nothing), and otherwise the actual cooling value.
If circ.Document.RadiantHeatingSystem.WaterTempSupplies.HasAnyCoolingEnabled Then
If circ.IsRadiantCooling Then
	If circ.PrimaryDesignMode = RadiantDesignMode.Cooling Then
		If circ.Cooling_ActualDeltaT IsNot Nothing Then

			If circ.Cooling_ActualDeltaT.ApproxEqualTo(circ.Cooling_DesignDeltaT, 0.1 * UnitTemperatureDiff.Fahernheit) Or circ.DeltaTMode = CircuitDeltaTMode.UseDesignDeltaT Or circ.DeltaTMode = CircuitDeltaTMode.UserSpecified Then
				strCooling = " / " + LoopCADAddOnBase.MeasureInputTemplates.DesignDeltaTUnitTemplate.ValueText(circ.Cooling_DesignDeltaT)
			Else
				strCooling = " / " + LoopCADAddOnBase.MeasureInputTemplates.DesignDeltaTUnitTemplate.ValueText(circ.Cooling_ActualDeltaT)
			End If
		Else
			strCooling = " / ?"
		End If
	Else
		strCooling = " / " + LoopCADAddOnBase.MeasureInputTemplates.DesignDeltaTUnitTemplate.ValueText(circ.Cooling_ActualDeltaT)
	End If
Else
	strCooling = " / -"
End If
End If

Return strHeating + strCooling
End Function

Public Shared Function CircuitDeltaTTextWithUnits_CombinedHeatingAndCooling(circ As Circuit, Optional includeCaptions As Boolean = False) As String
Dim strHeating As String = String.Empty
Dim strCooling As String = String.Empty

If circ.Heating_ActualDeltaT IsNot Nothing Then
If circ.PrimaryDesignMode = RadiantDesignMode.Heating Then
	If circ.Heating_ActualDeltaT.ApproxEqualTo(circ.Heating_DesignDeltaT, 0.1 * UnitTemperatureDiff.Fahernheit) Or circ.DeltaTMode = CircuitDeltaTMode.UseDesignDeltaT Or circ.DeltaTMode = CircuitDeltaTMode.UserSpecified Then
		strHeating = LoopCADAddOnBase.MeasureInputTemplates.DesignDeltaTUnitTemplate.ValueText(circ.Heating_DesignDeltaT)
	Else
		strHeating = LoopCADAddOnBase.MeasureInputTemplates.DesignDeltaTUnitTemplate.ValueText(circ.Heating_ActualDeltaT)
	End If
Else
	' Unlike the text-only variant, a circuit whose primary mode is not heating shows its actual
	' heating value without checking IsRadiantHeating.
	strHeating = LoopCADAddOnBase.MeasureInputTemplates.DesignDeltaTUnitTemplate.ValueText(circ.Heating_ActualDeltaT)
End If
Else
strHeating = "?"
End If


If circ.Document.RadiantHeatingSystem.WaterTempSupplies.HasAnyCoolingEnabled Then
If circ.IsRadiantCooling Then
	If circ.PrimaryDesignMode = RadiantDesignMode.Cooling Then
		If circ.Cooling_ActualDeltaT IsNot Nothing Then

			If circ.Cooling_ActualDeltaT.ApproxEqualTo(circ.Cooling_DesignDeltaT, 0.1 * UnitTemperatureDiff.Fahernheit) Or circ.DeltaTMode = CircuitDeltaTMode.UseDesignDeltaT Or circ.DeltaTMode = CircuitDeltaTMode.UserSpecified Then
				' The cooling parts carry no " / " prefix here, because the separator is added
				' when the two parts are joined below.
				strCooling = LoopCADAddOnBase.MeasureInputTemplates.DesignDeltaTUnitTemplate.ValueText(circ.Cooling_DesignDeltaT)
			Else
				strCooling = LoopCADAddOnBase.MeasureInputTemplates.DesignDeltaTUnitTemplate.ValueText(circ.Cooling_ActualDeltaT)
			End If
		Else
			strCooling = "?"
		End If
	Else
		strCooling = LoopCADAddOnBase.MeasureInputTemplates.DesignDeltaTUnitTemplate.ValueText(circ.Cooling_ActualDeltaT)
	End If
Else
	strCooling = "-"
End If
End If

' strCooling stays empty only when no supply has cooling enabled, so the heating text is then
' returned alone.
If Not String.IsNullOrEmpty(strCooling) Then
If includeCaptions Then
	Return "Heating: " & strHeating & " /  Cooling:" & strCooling
Else
	Return strHeating & " / " & strCooling
End If
Else
Return strHeating
End If

End Function

Public Shared Function CircuitDeltaTTextWithUnits(circ As Circuit) As String

If circ.Heating_ActualDeltaT IsNot Nothing Then
' Uses a 1 °F tolerance, wider than the 0.1 °F used above, and formats with units.
If circ.Heating_ActualDeltaT.ApproxEqualTo(circ.Heating_DesignDeltaT, 1 * UnitTemperatureDiff.Fahernheit) Then
	Return LoopCADAddOnBase.MeasureInputTemplates.DesignDeltaTUnitTemplate.ValueUnitsText(circ.Heating_DesignDeltaT)
Else
	Select Case circ.DeltaTMode
		' In PipeSpacing mode only the actual value is shown, marked "(~:"; in FlowRate mode the
		' design value is followed by the actual value as "(Max:".
		Case CircuitDeltaTMode.PipeSpacing
			Return " (~:" & LoopCADAddOnBase.MeasureInputTemplates.DesignDeltaTUnitTemplate.ValueUnitsText(circ.Heating_ActualDeltaT) & ")"
		Case CircuitDeltaTMode.FlowRate
			Return LoopCADAddOnBase.MeasureInputTemplates.DesignDeltaTUnitTemplate.ValueUnitsText(circ.Heating_DesignDeltaT) & " (Max:" & LoopCADAddOnBase.MeasureInputTemplates.DesignDeltaTUnitTemplate.ValueUnitsText(circ.Heating_ActualDeltaT) & ")"
		Case Else
			Return LoopCADAddOnBase.MeasureInputTemplates.DesignDeltaTUnitTemplate.ValueUnitsText(circ.Heating_DesignDeltaT)
	End Select
End If
Else
Return "?"
End If
End Function

Public ReadOnly Property DeltaT() As String
Get
Return CircuitDeltaTText(m_circuit)
End Get
End Property

Public ReadOnly Property DeltaT_CombinedHeatingAndCooling() As String
Get
Return CircuitDeltaTText_CombinedHeatingAndCooling(m_circuit)
End Get
End Property

Public ReadOnly Property ManifoldName() As String
Get
If m_circuit.Manifold IsNot Nothing Then
	Return m_circuit.Manifold.Name
Else
	Return String.Empty
End If
End Get
End Property

Public ReadOnly Property TubeSize() As String
Get
' An empty string is returned when the circuit has no manifold or the tube type lookup gives
' Nothing.
If m_circuit.Manifold IsNot Nothing Then
	Dim ttype As TubeType = LoopCADAddOnBase.RadiantProvider.SafeGetTubeType(m_circuit.TubeTypeID)
	If ttype IsNot Nothing Then
		Return ttype.NominalSize.Text
	Else
		Return String.Empty
	End If
Else
	Return String.Empty
End If
End Get
End Property

Public ReadOnly Property TubeTypeName() As String
Get
If m_circuit.Manifold IsNot Nothing Then
	Dim ttype As TubeType = LoopCADAddOnBase.RadiantProvider.SafeGetTubeType(m_circuit.TubeTypeID)
	If ttype IsNot Nothing Then
		Return ttype.Text
	Else
		Return String.Empty
	End If
Else
	Return String.Empty
End If
End Get
End Property

End Class
