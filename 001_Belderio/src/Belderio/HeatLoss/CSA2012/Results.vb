Imports Belderio.Units

Namespace Belderio.HeatLoss.CSA2012
    ''' <summary>
    ''' Mechanical ventilation of the house.
    ''' </summary>
    Public Class CSAVentilation

#Region "Fields"
        Private m_VentilationMode As CSAVentilationMode = CSAVentilationMode.None
        Private m_HRVFlowRate As Measure(Of UnitVolumetricFlowRate) = UnitVolumetricFlowRate.Zero
        Private m_HRVSensibleEffectiveness As Double
        Private m_ATRE_Efficiency As Double
        Private m_SupplyOnly As Measure(Of UnitVolumetricFlowRate) = UnitVolumetricFlowRate.Zero
        Private m_ExhaustOnly As Measure(Of UnitVolumetricFlowRate) = UnitVolumetricFlowRate.Zero
        Private m_TotalLoad As Measure(Of UnitPower) = UnitPower.Zero
        Private m_AirChanges As Double
#End Region

#Region "Properties"
        ''' <summary>How the house is ventilated.</summary>
        Public Property VentilationMode As CSAVentilationMode
            Get
                Return m_VentilationMode
            End Get
            Set(value As CSAVentilationMode)
                m_VentilationMode = value
            End Set
        End Property

        ''' <summary>Balanced flow through the heat recovery ventilator.</summary>
        Public Property HRVFlowRate As Measure(Of UnitVolumetricFlowRate)
            Get
                Return m_HRVFlowRate
            End Get
            Set(value As Measure(Of UnitVolumetricFlowRate))
                m_HRVFlowRate = value
            End Set
        End Property

        ''' <summary>Sensible effectiveness of the ventilator, a fraction or a percent.</summary>
        Public Property HRVSensibleEffectiveness As Double
            Get
                Return m_HRVSensibleEffectiveness
            End Get
            Set(value As Double)
                m_HRVSensibleEffectiveness = value
            End Set
        End Property

        ''' <summary>Apparent total recovery efficiency for cooling, a fraction or a percent.</summary>
        Public Property ATRE_Efficiency As Double
            Get
                Return m_ATRE_Efficiency
            End Get
            Set(value As Double)
                m_ATRE_Efficiency = value
            End Set
        End Property

        ''' <summary>Outdoor air supplied with no recovery.</summary>
        Public Property SupplyOnly As Measure(Of UnitVolumetricFlowRate)
            Get
                Return m_SupplyOnly
            End Get
            Set(value As Measure(Of UnitVolumetricFlowRate))
                m_SupplyOnly = value
            End Set
        End Property

        ''' <summary>Air exhausted with no recovery (made up by outdoor air leaking in).</summary>
        Public Property ExhaustOnly As Measure(Of UnitVolumetricFlowRate)
            Get
                Return m_ExhaustOnly
            End Get
            Set(value As Measure(Of UnitVolumetricFlowRate))
                m_ExhaustOnly = value
            End Set
        End Property

        ''' <summary>Load of the ventilation air at the design condition (set by the calculation).</summary>
        Public Property TotalLoad As Measure(Of UnitPower)
            Get
                Return m_TotalLoad
            End Get
            Set(value As Measure(Of UnitPower))
                m_TotalLoad = value
            End Set
        End Property

#End Region

        ''' <summary>Air changes per hour of the ventilation air over the house volume (set by the calculation).</summary>
        Public Property AirChanges As Double
            Get
                Return m_AirChanges
            End Get
            Set(value As Double)
                m_AirChanges = value
            End Set
        End Property

        ''' <summary>Whether any supply-only or exhaust-only air is given.</summary>
        Public ReadOnly Property HasAnySupplyOrExhaust As Boolean
            Get
                Return (m_SupplyOnly IsNot Nothing AndAlso m_SupplyOnly > UnitVolumetricFlowRate.Zero) OrElse
                    (m_ExhaustOnly IsNot Nothing AndAlso m_ExhaustOnly > UnitVolumetricFlowRate.Zero)
            End Get
        End Property

        ''' <summary>Ventilation air flow: the ventilator's (when one is set) plus supply-only and exhaust-only air.</summary>
        Public Function TotalFlowRate() As Measure(Of UnitVolumetricFlowRate)
            Dim ls As Double = 0
            If m_VentilationMode <> CSAVentilationMode.None AndAlso m_HRVFlowRate IsNot Nothing Then ls += m_HRVFlowRate.ConvertTo(UnitVolumetricFlowRate.Liters_Per_s)
            If m_SupplyOnly IsNot Nothing Then ls += m_SupplyOnly.ConvertTo(UnitVolumetricFlowRate.Liters_Per_s)
            If m_ExhaustOnly IsNot Nothing Then ls += m_ExhaustOnly.ConvertTo(UnitVolumetricFlowRate.Liters_Per_s)
            Return ls * UnitVolumetricFlowRate.Liters_Per_s
        End Function

        ''' <summary>
        ''' Sensible load of the ventilation air for a temperature difference: the ventilator's
        ''' flow at (1 − effectiveness), plus supply-only and exhaust-only air at full ΔT.
        ''' </summary>
        Public Function SensibleLoad(deltaT As Measure(Of UnitTemperatureDiff)) As Measure(Of UnitPower)
            Dim watts As Double = 0
            If m_VentilationMode <> CSAVentilationMode.None Then
                Dim eff As Double = If(m_HRVSensibleEffectiveness > 1.0, m_HRVSensibleEffectiveness / 100.0, m_HRVSensibleEffectiveness)
                If eff < 0 OrElse eff > 1 Then Throw New InvalidOperationException("Ventilator effectiveness must lie between 0 and 100 percent.")
                watts += SI.W(HeatTransfer.AirSensible(If(m_HRVFlowRate, UnitVolumetricFlowRate.Zero), deltaT)) * (1.0 - eff)
            End If
            watts += SI.W(HeatTransfer.AirSensible(If(m_SupplyOnly, UnitVolumetricFlowRate.Zero), deltaT))
            watts += SI.W(HeatTransfer.AirSensible(If(m_ExhaustOnly, UnitVolumetricFlowRate.Zero), deltaT))
            Return SI.Power(watts)
        End Function

        ''' <summary>A copy of the settings.</summary>
        Public Function Clone() As CSAVentilation
            Return DirectCast(MemberwiseClone(), CSAVentilation)
        End Function
    End Class

    ''' <summary>
    ''' A room's or the house's load at one design condition, by part.
    ''' </summary>
    Public Class CSALoad

#Region "Fields"
        Private m_AboveGradeWalls As Measure(Of UnitPower) = UnitPower.Zero
        Private m_Windows As Measure(Of UnitPower) = UnitPower.Zero
        Private m_Doors As Measure(Of UnitPower) = UnitPower.Zero
        Private m_Skylights As Measure(Of UnitPower) = UnitPower.Zero
        Private m_Ceiling As Measure(Of UnitPower) = UnitPower.Zero
        Private m_ExposedFloors As Measure(Of UnitPower) = UnitPower.Zero
        Private m_Foundation As Measure(Of UnitPower) = UnitPower.Zero
        Private m_Infiltration As Measure(Of UnitPower) = UnitPower.Zero
        Private m_Ventilation As Measure(Of UnitPower) = UnitPower.Zero
        Private m_InternalLoad As Measure(Of UnitPower) = UnitPower.Zero
        Private m_OtherLoad As Measure(Of UnitPower) = UnitPower.Zero
        Private m_DuctLoad As Measure(Of UnitPower) = UnitPower.Zero
        Private m_FloorRadiantPanelLossInternal As Measure(Of UnitPower) = UnitPower.Zero
        Private m_FloorRadiantPanelLossExternal As Measure(Of UnitPower) = UnitPower.Zero
        Private m_LatentGain As Measure(Of UnitPower) = UnitPower.Zero
        Private m_FloorArea As Measure(Of UnitArea) = UnitArea.Zero
        Private m_ManualLoad As Measure(Of UnitPower)
        Private m_LatentGainMultiplier As Double
        Private m_IsGain As Boolean
#End Region

#Region "Properties"
        ''' <summary>Walls above grade.</summary>
        Public Property AboveGradeWalls As Measure(Of UnitPower)
            Get
                Return m_AboveGradeWalls
            End Get
            Set(value As Measure(Of UnitPower))
                m_AboveGradeWalls = value
            End Set
        End Property

        ''' <summary>Windows.</summary>
        Public Property Windows As Measure(Of UnitPower)
            Get
                Return m_Windows
            End Get
            Set(value As Measure(Of UnitPower))
                m_Windows = value
            End Set
        End Property

        ''' <summary>Doors.</summary>
        Public Property Doors As Measure(Of UnitPower)
            Get
                Return m_Doors
            End Get
            Set(value As Measure(Of UnitPower))
                m_Doors = value
            End Set
        End Property

        ''' <summary>Skylights.</summary>
        Public Property Skylights As Measure(Of UnitPower)
            Get
                Return m_Skylights
            End Get
            Set(value As Measure(Of UnitPower))
                m_Skylights = value
            End Set
        End Property

        ''' <summary>Ceilings.</summary>
        Public Property Ceiling As Measure(Of UnitPower)
            Get
                Return m_Ceiling
            End Get
            Set(value As Measure(Of UnitPower))
                m_Ceiling = value
            End Set
        End Property

        ''' <summary>Floors over spaces below, with no tubing.</summary>
        Public Property ExposedFloors As Measure(Of UnitPower)
            Get
                Return m_ExposedFloors
            End Get
            Set(value As Measure(Of UnitPower))
                m_ExposedFloors = value
            End Set
        End Property

        ''' <summary>Slab and basement floors, parts with no tubing, and basement walls.</summary>
        Public Property Foundation As Measure(Of UnitPower)
            Get
                Return m_Foundation
            End Get
            Set(value As Measure(Of UnitPower))
                m_Foundation = value
            End Set
        End Property


        ''' <summary>Air leakage.</summary>
        Public Property Infiltration As Measure(Of UnitPower)
            Get
                Return m_Infiltration
            End Get
            Set(value As Measure(Of UnitPower))
                m_Infiltration = value
            End Set
        End Property

        ''' <summary>Mechanical ventilation.</summary>
        Public Property Ventilation As Measure(Of UnitPower)
            Get
                Return m_Ventilation
            End Get
            Set(value As Measure(Of UnitPower))
                m_Ventilation = value
            End Set
        End Property

        ''' <summary>People and appliances (a gain; zero for heating).</summary>
        Public Property InternalLoad As Measure(Of UnitPower)
            Get
                Return m_InternalLoad
            End Get
            Set(value As Measure(Of UnitPower))
                m_InternalLoad = value
            End Set
        End Property

        ''' <summary>Load added by the user.</summary>
        Public Property OtherLoad As Measure(Of UnitPower)
            Get
                Return m_OtherLoad
            End Get
            Set(value As Measure(Of UnitPower))
                m_OtherLoad = value
            End Set
        End Property

        ''' <summary>Ducts in unconditioned space.</summary>
        Public Property DuctLoad As Measure(Of UnitPower)
            Get
                Return m_DuctLoad
            End Get
            Set(value As Measure(Of UnitPower))
                m_DuctLoad = value
            End Set
        End Property

        ''' <summary>Back loss of radiant floors into rooms below.</summary>
        Public Property FloorRadiantPanelLossInternal As Measure(Of UnitPower)
            Get
                Return m_FloorRadiantPanelLossInternal
            End Get
            Set(value As Measure(Of UnitPower))
                m_FloorRadiantPanelLossInternal = value
            End Set
        End Property

        ''' <summary>Back loss of radiant floors out of the house.</summary>
        Public Property FloorRadiantPanelLossExternal As Measure(Of UnitPower)
            Get
                Return m_FloorRadiantPanelLossExternal
            End Get
            Set(value As Measure(Of UnitPower))
                m_FloorRadiantPanelLossExternal = value
            End Set
        End Property

        ''' <summary>Latent load (cooling).</summary>
        Public Property LatentGain As Measure(Of UnitPower)
            Get
                Return m_LatentGain
            End Get
            Set(value As Measure(Of UnitPower))
                m_LatentGain = value
            End Set
        End Property

        ''' <summary>Floor area the load serves.</summary>
        Public Property FloorArea As Measure(Of UnitArea)
            Get
                Return m_FloorArea
            End Get
            Set(value As Measure(Of UnitArea))
                m_FloorArea = value
            End Set
        End Property

        ''' <summary>Load entered by hand for the room, replacing the conduction parts; Nothing where computed.</summary>
        Public Property ManualLoad As Measure(Of UnitPower)
            Get
                Return m_ManualLoad
            End Get
            Set(value As Measure(Of UnitPower))
                m_ManualLoad = value
            End Set
        End Property

        ''' <summary>Ratio of total to sensible cooling load the latent gain was worked out with (0 where none).</summary>
        Public Property LatentGainMultiplier As Double
            Get
                Return m_LatentGainMultiplier
            End Get
            Set(value As Double)
                m_LatentGainMultiplier = value
            End Set
        End Property

        ''' <summary>True for a cooling result: internal gains add to the load instead of lowering it.</summary>
        Public Property IsGain As Boolean
            Get
                Return m_IsGain
            End Get
            Set(value As Boolean)
                m_IsGain = value
            End Set
        End Property

#End Region

        ''' <summary>Conduction out through the envelope (the entered load where there is one) and the load added to the room (OtherLoad), radiant back losses not included: the room's conductive loss.</summary>
        Public ReadOnly Property TotalConductiveLessRadiantBackloss As Measure(Of UnitPower)
            Get
                If m_ManualLoad IsNot Nothing Then Return Sum(m_ManualLoad, m_OtherLoad)
                Return Sum(m_AboveGradeWalls, m_Windows, m_Doors, m_Skylights, m_Ceiling, m_ExposedFloors, m_Foundation, m_OtherLoad)
            End Get
        End Property

        ''' <summary>Back losses of the radiant floors, out and into rooms below.</summary>
        Public ReadOnly Property TotalRadiantLoss As Measure(Of UnitPower)
            Get
                Return Sum(m_FloorRadiantPanelLossInternal, m_FloorRadiantPanelLossExternal)
            End Get
        End Property

        ''' <summary>What the room's heating (or cooling) must make up: conduction, air, ducts and added load, less (for cooling, plus) internal gains.</summary>
        Public ReadOnly Property TotalSensibleForRadiantDesign As Measure(Of UnitPower)
            Get
                Return SI.Power(SI.W(TotalConductiveLessRadiantBackloss) + SI.W(Sum(m_Infiltration, m_Ventilation, m_DuctLoad)) + If(m_IsGain, 1, -1) * SI.W(m_InternalLoad))
            End Get
        End Property

        ''' <summary>Sensible load of the room including the radiant back loss out of the house.</summary>
        Public ReadOnly Property TotalSensible As Measure(Of UnitPower)
            Get
                Return SI.Power(SI.W(TotalSensibleForRadiantDesign) + SI.W(m_FloorRadiantPanelLossExternal))
            End Get
        End Property

        ''' <summary>Sensible plus latent.</summary>
        Public ReadOnly Property TotalLoad As Measure(Of UnitPower)
            Get
                Return SI.Power(SI.W(TotalSensible) + SI.W(m_LatentGain))
            End Get
        End Property

        ''' <summary>Adds another result's parts to this one.</summary>
        Public Sub Add(other As CSALoad)
            Dim conduction = SI.W(TotalConductiveLessRadiantBackloss) + SI.W(other.TotalConductiveLessRadiantBackloss)
            Dim anyManual = m_ManualLoad IsNot Nothing OrElse other.m_ManualLoad IsNot Nothing
            m_AboveGradeWalls = Sum(m_AboveGradeWalls, other.m_AboveGradeWalls)
            m_Windows = Sum(m_Windows, other.m_Windows)
            m_Doors = Sum(m_Doors, other.m_Doors)
            m_Skylights = Sum(m_Skylights, other.m_Skylights)
            m_Ceiling = Sum(m_Ceiling, other.m_Ceiling)
            m_ExposedFloors = Sum(m_ExposedFloors, other.m_ExposedFloors)
            m_Foundation = Sum(m_Foundation, other.m_Foundation)
            m_Infiltration = Sum(m_Infiltration, other.m_Infiltration)
            m_Ventilation = Sum(m_Ventilation, other.m_Ventilation)
            m_InternalLoad = Sum(m_InternalLoad, other.m_InternalLoad)
            m_OtherLoad = Sum(m_OtherLoad, other.m_OtherLoad)
            m_DuctLoad = Sum(m_DuctLoad, other.m_DuctLoad)
            m_FloorRadiantPanelLossInternal = Sum(m_FloorRadiantPanelLossInternal, other.m_FloorRadiantPanelLossInternal)
            m_FloorRadiantPanelLossExternal = Sum(m_FloorRadiantPanelLossExternal, other.m_FloorRadiantPanelLossExternal)
            m_LatentGain = Sum(m_LatentGain, other.m_LatentGain)
            m_FloorArea = (SI.M2(m_FloorArea) + SI.M2(other.m_FloorArea)) * UnitArea.Meters2
            ' Where any room's load was entered by hand, the sum keeps the total conduction.
            If anyManual Then m_ManualLoad = SI.Power(conduction - SI.W(m_OtherLoad))
        End Sub

        Private Shared Function Sum(ParamArray parts As Measure(Of UnitPower)()) As Measure(Of UnitPower)
            Dim w As Double = 0
            For Each p In parts
                w += SI.W(p)
            Next
            Return SI.Power(w)
        End Function
    End Class

End Namespace
