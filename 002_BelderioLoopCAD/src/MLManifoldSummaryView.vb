' Turns either one manifold or all of a project's manifolds into display strings for a manifold
' summary row. Both constructors put their input into a collection and call init. init fills the
' string fields once, either with one manifold's details or with a "Total" row of aggregates and
' "-" placeholders. Most getters then just return those cached strings. The heating and cooling
' getters also check the current document's supply settings each time they are read, and their
' text is paired through ReportFunctions.PadValues. Two shared comparers order manifolds by the
' digits in their names, then by the full name.
Imports System.Text.RegularExpressions
Imports Belderio.Radiant.GenericMaterials.MLFramework
Imports Belderio.Units
Imports Belderio.CAD.Document
Imports Belderio.CAD.Application
Public Class MLManifoldSummaryView

    ''' <summary>
    ''' Holds the manifold's own name in single-manifold mode, or the literal "Total" for a totals
    ''' row; it is also the key used by CompareManifoldsForSort.
    ''' </summary>
    Dim _Name As String
    ''' <summary>
    ''' This and strNumCircuits are filled from the collection totals at the end of init in every
    ''' case, including an empty collection.
    ''' </summary>
    Dim strNumZones As String
    Dim strNumCircuits As String

    Dim strHeatingRequiredTemp As String
    Dim strCoolingRequiredTemp As String
    Dim strHeatingSuppliedTemp As String
    Dim strCoolingSuppliedTemp As String
    Dim strHeatingLoad As String
    Dim strCoolingLoad As String
    Dim strHeatingPeakCapacity As String
    Dim strCoolingPeakCapacity As String
    Dim strTotalFlowrate As String
    Dim strManifoldControlType As String
    Dim strManifoldTypeID As String
    Dim strManifoldType As String
    Dim strNumActuators As String
    Dim strHeatingMaxTempDrop As String
    Dim strCoolingMaxTempDrop As String
    Dim strHeatingMinDesignTempDrop As String
    Dim strCoolingMinDesignTempDrop As String
    Dim strManifoldBodyloss As String
    Dim strManifoldHeadLoss As String
    Dim strCircuitHeadloss As String
    Dim strSupplyReturnHeadLoss As String
    Dim strSupplyReturnLength As String
    Dim strSupplyReturnPipeName As String
    ''' <summary>
    ''' Set only in single-manifold mode, from IsPrimaryHeating; in totals mode it keeps the enum's
    ''' default value, which decides the branches in CoolingTempDropText and
    ''' HeatingTempDropText_CoolingReport.
    ''' </summary>
    Dim designMode As RadiantDesignMode
    Dim strFluidType As String

    ''' <summary>
    ''' These are Nothing for a totals row or an empty collection; a VB If on a Nothing Boolean?
    ''' takes the Else branch, so the required and supplied temperature getters then show "-".
    ''' </summary>
    Private Property IsSupplyCooled As Boolean?
    Private Property IsSupplyHeated As Boolean?

    Dim anyDesignDeltaTMode As Boolean
    ''' <summary>
    ''' Both flags are copied from the circuit collection at the end of init and choose between the
    ''' min and max temperature drop text in the combined temperature-drop getters.
    ''' </summary>
    Dim anyVariableModes As Boolean
    Dim allFixedModes As Boolean

#Region "Measure Templates"

    ''' <summary>
    ''' Each template is read once from the shared LoopCADAddOnBase templates when the instance is
    ''' built, and it formats the unit values stored in the string fields.
    ''' </summary>
    Dim _flowrateTemplate As MeasureInputTemplate(Of UnitVolumetricFlowRate) = LoopCADAddOnBase.MeasureInputTemplates.CircuitFlowTemplate
    Dim _headLossTemplate As MeasureInputTemplate(Of UnitPressure) = LoopCADAddOnBase.MeasureInputTemplates.PressureTemplate
    Dim _tempDropTemplate As MeasureInputTemplate(Of UnitTemperatureDiff) = LoopCADAddOnBase.MeasureInputTemplates.DesignDeltaTUnitTemplate
    Dim _waterTempTemplate As MeasureInputTemplate(Of UnitTemperature) = LoopCADAddOnBase.MeasureInputTemplates.WaterTemperatureTemplate
    Dim _powerTemplate As MeasureInputTemplate(Of UnitPower) = LoopCADAddOnBase.MeasureInputTemplates.HeatLossTemplate
    Dim _unitLoadTemplate As MeasureInputTemplate(Of UnitPowerFlux) = LoopCADAddOnBase.MeasureInputTemplates.UnitLoadTemplate

    Public ReadOnly Property FlowrateTemplate As MeasureInputTemplate(Of UnitVolumetricFlowRate)
        Get
            Return _flowrateTemplate
        End Get
    End Property

    Public ReadOnly Property HeadlossTemplate As MeasureInputTemplate(Of UnitPressure)
        Get
            Return _headLossTemplate
        End Get
    End Property

    Public ReadOnly Property TemperatureDropTemplate As MeasureInputTemplate(Of UnitTemperatureDiff)
        Get
            Return _tempDropTemplate
        End Get
    End Property

    Public ReadOnly Property WaterTemperatureTemplate As MeasureInputTemplate(Of UnitTemperature)
        Get
            Return _waterTempTemplate
        End Get
    End Property

#End Region

    Public ReadOnly Property Name As String
        Get
            Return _Name
        End Get
    End Property

    Public ReadOnly Property NumberOfZones As String
        Get
            Return strNumZones
        End Get
    End Property

    Public ReadOnly Property NumberOfCircuits As String
        Get
            Return strNumCircuits
        End Get
    End Property

    Public ReadOnly Property HeatingRequiredTempText As String
        Get
            ' Uses the flag of the manifold itself, not the document, so a manifold without
            ' heating shows "-" even when other manifolds heat.
            If IsSupplyHeated Then
                Return strHeatingRequiredTemp
            Else
                Return "-"
            End If
        End Get
    End Property

    Public ReadOnly Property CoolingRequiredTempText As String
        Get
            If IsSupplyCooled Then
                Return strCoolingRequiredTemp
            Else
                Return "-"
            End If
        End Get
    End Property

    Public ReadOnly Property HeatCoolReqTempText As String
        Get
            ' The heating text goes first and the cooling text second, so the combined column
            ' always keeps the same heat/cool order.
            Return ReportFunctions.PadValues(HeatingRequiredTempText, CoolingRequiredTempText, 3)
        End Get
    End Property

    Public ReadOnly Property HeatingSuppliedTempText As String
        Get
            If IsSupplyHeated Then
                Return strHeatingSuppliedTemp
            Else
                Return "-"
            End If
        End Get
    End Property

    Public ReadOnly Property CoolingSuppliedTempText As String
        Get
            If IsSupplyCooled Then
                Return strCoolingSuppliedTemp
            Else
                Return "-"
            End If
        End Get
    End Property

    Public ReadOnly Property HeatCoolSuppliedTempText As String
        Get
            Return ReportFunctions.PadValues(HeatingSuppliedTempText, CoolingSuppliedTempText, 4)
        End Get
    End Property

    Public ReadOnly Property HeatingLoadText As String
        Get
            ' Unlike the temperature getters, this checks the whole document's supplies at read
            ' time, so the result can change after construction even though strHeatingLoad itself
            ' is fixed.
            If App.AW.CurrentDocument.RadiantHeatingSystem.WaterTempSupplies.HasAnyHeatingEnabled Then
                Return strHeatingLoad
            Else
                Return "-"
            End If
        End Get
    End Property

    Public ReadOnly Property CoolingLoadText As String
        Get
            If App.AW.CurrentDocument.RadiantHeatingSystem.WaterTempSupplies.HasAnyCoolingEnabled Then
                Return strCoolingLoad
            Else
                Return "-"
            End If
        End Get
    End Property
    Public ReadOnly Property HeatingPeakCapacityText As String
        Get
            If App.AW.CurrentDocument.RadiantHeatingSystem.WaterTempSupplies.HasAnyHeatingEnabled Then
                Return strHeatingPeakCapacity
            Else
                Return "-"
            End If
        End Get
    End Property

    Public ReadOnly Property CoolingPeakCapacityText As String
        Get
            If App.AW.CurrentDocument.RadiantHeatingSystem.WaterTempSupplies.HasAnyCoolingEnabled Then
                Return strCoolingPeakCapacity
            Else
                Return "-"
            End If
        End Get
    End Property

    Public ReadOnly Property HeatCoolLoadText As String
        Get
            ' Loads are cached in both modes, so a totals row shows aggregate loads here whenever
            ' the document has heating or cooling enabled.
            Return ReportFunctions.PadValues(HeatingLoadText, CoolingLoadText, 6)
        End Get
    End Property

    Public ReadOnly Property HeatCoolPeakCapacityText As String
        Get
            ' Peak capacities are "-" in totals mode, so this column only carries numbers for a
            ' single manifold.
            Return ReportFunctions.PadValues(HeatingPeakCapacityText, CoolingPeakCapacityText, 6)
        End Get
    End Property

    Public ReadOnly Property TotalFlowrateText As String
        Get
            Return strTotalFlowrate
        End Get
    End Property

    Public ReadOnly Property FluidType As String
        Get
            Return strFluidType
        End Get
    End Property
    Public ReadOnly Property ManifoldTypeText As String
        Get
            Return strManifoldType
        End Get
    End Property

    Public ReadOnly Property HeadlossTotalText As String
        Get
            Return strManifoldHeadLoss
        End Get
    End Property

    Public ReadOnly Property ControlTypeText As String
        Get
            Return strManifoldControlType
        End Get
    End Property

    Public ReadOnly Property NumActuatorsText As String
        Get
            Return strNumActuators
        End Get
    End Property

    Public ReadOnly Property HeatingMaxTempDropText As String
        Get
            If App.AW.CurrentDocument.RadiantHeatingSystem.WaterTempSupplies.HasAnyHeatingEnabled = True Then
                ' A drop formatted as "0" counts as no value and shows "-", like an empty one. In
                ' totals mode the field holds "-" already and passes through unchanged.
                If String.IsNullOrEmpty(strHeatingMaxTempDrop) Or strHeatingMaxTempDrop = "0" Then
                    Return "-"
                Else
                    Return strHeatingMaxTempDrop
                End If
            Else
                Return "-"
            End If
        End Get
    End Property

    Public ReadOnly Property CoolingMaxTempDropText As String
        Get
            If App.AW.CurrentDocument.RadiantHeatingSystem.WaterTempSupplies.HasAnyCoolingEnabled Then
                If String.IsNullOrEmpty(strCoolingMaxTempDrop) Or strCoolingMaxTempDrop = "0" Then
                    Return "-"
                Else
                    Return strCoolingMaxTempDrop
                End If
            Else
                Return "-"
            End If

        End Get
    End Property

    Public ReadOnly Property HeatCoolMaxTempDropText As String
        Get
            Return ReportFunctions.PadValues(HeatingMaxTempDropText, CoolingMaxTempDropText, 2)
        End Get
    End Property

    Public ReadOnly Property HeatingMinDesignTempDropText As String
        Get
            If App.AW.CurrentDocument.RadiantHeatingSystem.WaterTempSupplies.HasAnyHeatingEnabled = True Then
                ' In totals mode init sets this field to String.Empty, so the IsNullOrEmpty test
                ' turns it into "-".
                If String.IsNullOrEmpty(strHeatingMinDesignTempDrop) Or strHeatingMinDesignTempDrop = "0" Then
                    Return "-"
                Else
                    Return strHeatingMinDesignTempDrop
                End If
            Else
                Return "-"
            End If
        End Get
    End Property

    Public ReadOnly Property CoolingMinDesignTempDropText As String
        Get
            If App.AW.CurrentDocument.RadiantHeatingSystem.WaterTempSupplies.HasAnyCoolingEnabled = True Then
                If String.IsNullOrEmpty(strCoolingMinDesignTempDrop) Or strCoolingMinDesignTempDrop = "0" Then
                    Return "-"
                Else
                    Return strCoolingMinDesignTempDrop
                End If
            Else
                Return "-"
            End If
        End Get
    End Property

    Public ReadOnly Property HeatCoolMinDesignTempDropText As String
        Get
            Return ReportFunctions.PadValues(HeatingMinDesignTempDropText, CoolingMinDesignTempDropText, 2)
        End Get
    End Property


    Public ReadOnly Property HeatingTempDropText As String
        Get
            If App.AW.CurrentDocument.RadiantHeatingSystem.WaterTempSupplies.HasAnyHeatingEnabled = True Then
                If HeatingMinDesignTempDropText Is Nothing Or HeatingMaxTempDropText Is Nothing Then
                    Return "-"
                Else
                    ' With any variable delta-T circuits, a differing max drop is shown in
                    ' brackets after the min, e.g. "10 (15)". With an equal, empty or "-" max the
                    ' min is shown alone.
                    If anyVariableModes Then
                        ' Example: with a min of "10" and a max of "15" this returns "10 (15)".
                        ' With a max of "10" or "-", it returns just "10".
                        If HeatingMinDesignTempDropText = HeatingMaxTempDropText Or HeatingMaxTempDropText = String.Empty Or HeatingMaxTempDropText = "-" Then
                            Return HeatingMinDesignTempDropText
                        Else
                            Return HeatingMinDesignTempDropText & " (" & HeatingMaxTempDropText & ")"
                        End If
                    Else 'AllfixedModes or Mixed mode
                        ' Without any variable delta-T circuits, only the minimum design drop is
                        ' reported.
                        Return HeatingMinDesignTempDropText
                    End If

                End If
            Else
                Return "-"
            End If
        End Get
    End Property

    Public ReadOnly Property CoolingTempDropText As String
        Get
            If App.AW.CurrentDocument.RadiantHeatingSystem.WaterTempSupplies.HasAnyCoolingEnabled = True Then
                If CoolingMinDesignTempDropText Is Nothing Or CoolingMaxTempDropText Is Nothing Then
                    Return "-"
                Else
                    ' Picks the min drop only for a cooling-primary manifold whose circuits are
                    ' all fixed or forced delta-T; every other case, including a heating-primary
                    ' manifold, shows the max drop.
                    If Me.designMode = RadiantDesignMode.Cooling Then
                        If allFixedModes Then
                            Return CoolingMinDesignTempDropText
                        Else
                            Return CoolingMaxTempDropText
                        End If
                    Else
                        Return CoolingMaxTempDropText
                    End If
                End If
            Else
                Return "-"
            End If
        End Get

    End Property

    Public ReadOnly Property HeatCoolTempDropText As String
        Get
            ' The heating side uses HeatingTempDropText_CoolingReport, not HeatingTempDropText, so
            ' this column follows the same min/max rule for both sides rather than the bracketed
            ' "min (max)" form.
            Return ReportFunctions.PadValues(HeatingTempDropText_CoolingReport, CoolingTempDropText, 2)
        End Get
    End Property

    'this one differs only in that it returnn maxtemp if cooling report and  
    'mintemp for fixed modes (fixed and Variable)
    Private ReadOnly Property HeatingTempDropText_CoolingReport() As String
        Get
            ' Mirrors CoolingTempDropText with heating and cooling swapped: the min drop is shown
            ' only for a heating-primary manifold whose circuits are all fixed-mode, and the max
            ' drop otherwise.
            If App.AW.CurrentDocument.RadiantHeatingSystem.WaterTempSupplies.HasAnyHeatingEnabled = True Then
                If HeatingMinDesignTempDropText Is Nothing Or HeatingMaxTempDropText Is Nothing Then
                    Return "-"
                Else
                    If Me.designMode = RadiantDesignMode.Heating Then
                        If allFixedModes Then
                            Return HeatingMinDesignTempDropText
                        Else
                            Return HeatingMaxTempDropText
                        End If
                    Else
                        Return HeatingMaxTempDropText
                    End If
                End If
            Else
                Return "-"
            End If

        End Get
    End Property

    Public ReadOnly Property ManifoldBodyLossText As String
        Get
            Return strManifoldBodyloss
        End Get
    End Property

    Public ReadOnly Property CircuitHeadlossText As String
        Get
            Return strCircuitHeadloss
        End Get
    End Property

    Public ReadOnly Property SupplyReturnLengthText As String
        Get
            Return strSupplyReturnLength
        End Get
    End Property

    Public ReadOnly Property SupplyReturnTubeTypeName As String
        Get
            Return strSupplyReturnPipeName
        End Get
    End Property

    Public ReadOnly Property SupplyReturnHeadlossText As String
        Get
            Return strSupplyReturnHeadLoss
        End Get
    End Property


    ''' <summary>
    ''' Wraps the single manifold in a new collection with gettotals False, so init takes the
    ''' detailed branch and the circuit-based min drops are computed.
    ''' </summary>
    Public Sub New(manifold As Belderio.Radiant.GenericMaterials.MLFramework.MLManifold)
        Dim mlist As New MLManifoldCollection
        mlist.Add(manifold)
        init(mlist, False)
    End Sub

    Public Sub New(document As MaterialsListProject)
        ' Always builds a totals row, even when the project holds exactly one manifold, because
        ' gettotals is True.
        init(document.ManifoldsAll, True)

    End Sub

    Private Sub init(manifolds As MLManifoldCollection, gettotals As Boolean)
        ' Both flags start as Nothing, so an empty collection, which skips the branch below,
        ' leaves the supply-dependent temperature text at "-".
        IsSupplyCooled = Nothing
        IsSupplyHeated = Nothing
        If manifolds.Count > 0 Then
            ' The detailed branch needs exactly one manifold and no totals request; any other
            ' non-empty input goes to the totals branch.
            If manifolds.Count = 1 And gettotals = False Then
                'show all the data for this manifold
                IsSupplyCooled = manifolds(0).WaterTemperature.IsCoolingEnabled
                IsSupplyHeated = manifolds(0).WaterTemperature.IsHeatingEnabled

                Me._Name = manifolds(0).Name

                ' A missing supply temperature is shown as "-" rather than being passed to the
                ' template.
                If manifolds(0).WaterTemperature.Heating_Temperature Is Nothing Then
                    strHeatingSuppliedTemp = "-"
                Else
                    strHeatingSuppliedTemp = _waterTempTemplate.ValueText(manifolds(0).WaterTemperature.Heating_Temperature)
                End If

                If manifolds(0).WaterTemperature.Cooling_Temperature Is Nothing Then
                    strCoolingSuppliedTemp = "-"
                Else
                    strCoolingSuppliedTemp = _waterTempTemplate.ValueText(manifolds(0).WaterTemperature.Cooling_Temperature)
                End If

                ' An empty fluid name leaves strFluidType unset, so FluidType returns Nothing
                ' rather than a placeholder.
                If Not String.IsNullOrEmpty(manifolds(0).WaterTemperature.Fluid.Name) Then
                    strFluidType = manifolds(0).WaterTemperature.Fluid.Name
                End If
                Me.strManifoldTypeID = manifolds(0).ManifoldSettings.TypeID
                Me.strManifoldType = manifolds(0).ManifoldSettings.TypeName
                Me.strHeatingMaxTempDrop = LoopCADAddOnBase.MeasureInputTemplates.DesignDeltaTUnitTemplate.ValueText(manifolds(0).Heating_MaxTempDrop)
                Me.strCoolingMaxTempDrop = LoopCADAddOnBase.MeasureInputTemplates.DesignDeltaTUnitTemplate.ValueText(manifolds(0).Cooling_MaxTempDrop)
                If manifolds(0).IsPrimaryHeating Then
                    Me.designMode = RadiantDesignMode.Heating
                Else
                    Me.designMode = RadiantDesignMode.Cooling
                End If
                ' The control is reported as "Circuit" when the collection has at least one
                ' actuator; with zero actuators it is "Manifold".
                Me.strManifoldControlType = If(manifolds.TotalNumberOfActuators > 0, "Circuit", "Manifold")

                ' A zero supply/return length shows "-"; any other length is formatted with the
                ' circuit leader length template.
                If manifolds(0).SRInfo.Length = UnitLength.Zero Then
                    strSupplyReturnLength = "-"
                Else
                    strSupplyReturnLength = LoopCADAddOnBase.MeasureInputTemplates.CircuitLeaderLengthTemplate.ValueText(manifolds(0).SRInfo.Length)
                End If

                strSupplyReturnHeadLoss = _headLossTemplate.ValueText(manifolds(0).SRInfo.TotalHeadloss)

                If manifolds(0).SRInfo.TubeType IsNot Nothing Then
                    ' Pipe-network supply/return runs are named by their tube type family, and the
                    ' others by the tube type's own text. Without a tube type the name is "-".
                    If manifolds(0).SRInfo.IsPipeNetworkSR Then
                        strSupplyReturnPipeName = manifolds(0).SRInfo.TubeType.TubeTypeFamily.Name
                    Else
                        strSupplyReturnPipeName = manifolds(0).SRInfo.TubeType.Text
                    End If
                Else
                    strSupplyReturnPipeName = "-"

                End If

                strManifoldBodyloss = _headLossTemplate.ValueText(manifolds(0).BodyLoss)
                ' This is the worst circuit head loss on the manifold, while strManifoldHeadLoss
                ' below holds the manifold's overall maximum.
                strCircuitHeadloss = _headLossTemplate.ValueText(manifolds(0).Circuits.MaxHeadLoss)
                strManifoldHeadLoss = _headLossTemplate.ValueText(manifolds(0).MaxHeadloss)
                strHeatingLoad = _powerTemplate.ValueText(manifolds(0).Heating_Load)
                strCoolingLoad = _powerTemplate.ValueText(manifolds(0).Cooling_Load)
                strHeatingPeakCapacity = _powerTemplate.ValueText(manifolds(0).Circuits.Heating_TotalPeakCapacity)
                strCoolingPeakCapacity = _powerTemplate.ValueText(manifolds(0).Circuits.Cooling_TotalPeakCapacity)
                strHeatingRequiredTemp = _waterTempTemplate.ValueText(manifolds(0).Heating_RequiredTemp)
                strCoolingRequiredTemp = _waterTempTemplate.ValueText(manifolds(0).Cooling_RequiredTemp)
            Else


                'show the totals for all manifolds (or all manifolds except the strip loop manifold
                IsSupplyCooled = Nothing
                IsSupplyHeated = Nothing
                ' Per-manifold details have no single value across manifolds and become "-". Only
                ' loads and maximum head losses are aggregated.
                Me._Name = "Total"
                Me.strManifoldTypeID = String.Empty
                Me.strManifoldType = "-"
                strHeatingRequiredTemp = "-"
                strCoolingRequiredTemp = "-"
                strHeatingSuppliedTemp = "-"
                strCoolingSuppliedTemp = "-"
                Me.strHeatingMaxTempDrop = "-"
                Me.strCoolingMaxTempDrop = "-"
                Me.strManifoldControlType = "-"
                strSupplyReturnLength = "-"
                strSupplyReturnPipeName = "-"
                strHeatingPeakCapacity = "-"
                strCoolingPeakCapacity = "-"
                strHeatingLoad = _powerTemplate.ValueText(manifolds.TotalHeatingLoad)
                strCoolingLoad = _powerTemplate.ValueText(manifolds.TotalCoolingLoad)
                ' A missing maximum shows "unknown", not "-", which keeps it apart from values
                ' that do not apply to a totals row.
                If manifolds.MaxBodyloss Is Nothing Then
                    strManifoldBodyloss = "unknown"
                Else
                    strManifoldBodyloss = _headLossTemplate.ValueText(manifolds.MaxBodyloss)
                End If
                If manifolds.MaxHeadloss Is Nothing Then
                    strManifoldHeadLoss = "unknown"
                Else
                    strManifoldHeadLoss = _headLossTemplate.ValueText(manifolds.MaxHeadloss)
                End If
                If (manifolds.Circuits.MaxHeadLoss Is Nothing) Then
                    strCircuitHeadloss = "unknown"
                Else
                    strCircuitHeadloss = _headLossTemplate.ValueText(manifolds.Circuits.MaxHeadLoss)
                End If
                ' Only manifolds that have some supply/return take part in this maximum, so
                ' manifolds without one do not affect it.
                strSupplyReturnHeadLoss = If(manifolds.ManifoldsWithAnySupplyReturn.MaxHeadloss Is Nothing, "unknown", _headLossTemplate.ValueText(manifolds.ManifoldsWithAnySupplyReturn.MaxHeadloss))
            End If
        End If

        ' Minimum design drops come from the circuits only in single-manifold mode. The empty
        ' strings set for totals show as "-" through the IsNullOrEmpty checks in the getters.
        If Not gettotals Then
            strHeatingMinDesignTempDrop = LoopCADAddOnBase.MeasureInputTemplates.DesignDeltaTUnitTemplate.ValueText(manifolds.Circuits.Heating_MinDesignDeltaT)
            strCoolingMinDesignTempDrop = LoopCADAddOnBase.MeasureInputTemplates.DesignDeltaTUnitTemplate.ValueText(manifolds.Circuits.Cooling_MinDesignDeltaT)
        Else
            strHeatingMinDesignTempDrop = String.Empty
            strCoolingMinDesignTempDrop = String.Empty
        End If

        ' The counts are taken in every mode, so they hold even for an empty collection where the
        ' branch above was skipped.
        Me.strNumZones = manifolds.TotalNumberOfZones
        Me.strNumCircuits = manifolds.TotalNumberOfCircuits
        Me.strNumActuators = manifolds.TotalNumberOfActuators
        ' A total flow equal to zero (written as 0 gpm, so it matches whatever the display unit)
        ' shows "-" instead of a formatted zero.
        strTotalFlowrate = If(manifolds.TotalFlow = (0 * UnitVolumetricFlowRate.GallonsUS_Per_Minute), "-", _flowrateTemplate.ValueText(manifolds.TotalFlow))
        ' The flags are taken from all circuits in the collection, so a totals row reflects every
        ' manifold's circuit modes.
        anyVariableModes = manifolds.Circuits.AnyVariableDeltaTMode
        anyDesignDeltaTMode = manifolds.Circuits.AnyVariableDeltaT_OR_FixedFlow_Mode
        allFixedModes = manifolds.Circuits.All_FixedDeltaT_OR_ForceDeltaT_Mode
    End Sub

    ''' <summary>
    ''' Gives a sort order for summary rows: first by the number formed from all the digits in each
    ''' name, then by ordinary string comparison.
    ''' </summary>
    Public Shared Function CompareManifoldsForSort(manifold1 As MLManifoldSummaryView, manifold2 As MLManifoldSummaryView) As Integer
        Try
            Dim x As String = manifold1.Name
            Dim y As String = manifold2.Name
            ' The pattern \D deletes every non-digit, so "A1-B3" becomes "13". A name with no
            ' digits yields an empty string, and Val turns that into 0.
            Dim i As Double = Val(Regex.Replace(x, "\D", ""))
            Dim j As Double = Val(Regex.Replace(y, "\D", ""))
            Dim result As Integer
            ' The numeric comparison is weighted by 10 so it outweighs the String.Compare term
            ' whenever that term is between -9 and 9. For example, "M2" against "M10" gives -1 *
            ' 10 = -10, plus a positive text result, so M2 still sorts first.
            result = i.CompareTo(j) * 10
            ' Example: "A1-B3" against "A12" compares 13 with 12, giving 10, plus a small text
            ' term, so "A12" sorts first even though its text is greater.
            result = result + String.Compare(x, y)
            Return result 'compare...

        Catch ex As Exception
            ' Any failure, such as a Nothing row or a Nothing name passed to Regex.Replace, makes
            ' the two items compare as equal rather than stopping the sort.
            Return 0
        End Try
    End Function

    ''' <summary>
    ''' Applies the same digits-then-text ordering directly to MLManifold objects, so raw manifolds
    ''' and summary rows sort alike.
    ''' </summary>
    Public Shared Function CompareManifoldForSort2(man1 As Belderio.Radiant.GenericMaterials.MLFramework.MLManifold, man2 As Belderio.Radiant.GenericMaterials.MLFramework.MLManifold) As Integer
        Try
            Dim x As String = man1.Name
            Dim y As String = man2.Name

            Dim i As Double = Val(Regex.Replace(x, "\D", "")) 'break up the alpha numeric
            Dim j As Double = Val(Regex.Replace(y, "\D", ""))
            Dim result As Integer
            ' As in CompareManifoldsForSort, the factor of 10 lets the digit comparison decide
            ' unless the two numbers are equal.
            result = i.CompareTo(j) * 10
            result = result + String.Compare(x, y)
            Return result 'compare...
        Catch ex As Exception
            ' Errors here also give 0, so manifolds whose names cannot be processed keep an
            ' undefined relative order.
            Return 0
        End Try
    End Function

End Class
