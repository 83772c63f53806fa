Imports Belderio.HeatLoss
Imports Belderio.Library
Imports Belderio.Units

Namespace Belderio.CAD.Document

    ''' <summary>
    ''' How a project's air handlers are sized by default, whether the project is residential or
    ''' commercial, and the soil its foundations lose heat to.
    ''' </summary>
    Partial Public Class DesignDefaults

        Private m_AirHandlerDefaultSettings As New AirHandlerSizingDefaultSettings

        ''' <summary>How new air handlers size their supply air: the mode and its flows or temperature differences.</summary>
        Public Property AirHandlerDefaultSettings As AirHandlerSizingDefaultSettings
            Get
                If m_AirHandlerDefaultSettings Is Nothing Then m_AirHandlerDefaultSettings = New AirHandlerSizingDefaultSettings
                Return m_AirHandlerDefaultSettings
            End Get
            Set(value As AirHandlerSizingDefaultSettings)
                m_AirHandlerDefaultSettings = value
            End Set
        End Property

        ''' <summary>Commercial in commercial mode, else residential.</summary>
        Public ReadOnly Property ProjectCategory As Radiant.ProjectCategoryEnum
            Get
                Return If(IsCommercialMode, Radiant.ProjectCategoryEnum.Commercial, Radiant.ProjectCategoryEnum.Residential)
            End Get
        End Property

        ''' <summary>The soil around the foundations, as set in the CSA settings.</summary>
        Public ReadOnly Property SoilType As FoundationSoil
            Get
                Return New FoundationSoil(CSASettings.SoilType)
            End Get
        End Property

        ' Gives a copy its own air handler settings.
        Private Sub CloneSystems(ByVal c As DesignDefaults)
            c.m_AirHandlerDefaultSettings = AirHandlerDefaultSettings.Clone()
        End Sub

        ''' <summary>
        ''' How an air handler's supply air is sized: from the flows entered (heating and
        ''' cooling), or from the loads and the supply air temperature differences entered.
        ''' </summary>
        <Serializable()>
        Public Class AirHandlerSizingDefaultSettings
            Implements IObjectState

            ''' <summary>The heating supply air temperature rise taken when none is entered.</summary>
            Public Shared ReadOnly DEFAULT_HEATING_DELTA_T As Measure(Of UnitTemperatureDiff) = 50 * UnitTemperatureDiff.Fahernheit
            ''' <summary>The cooling supply air temperature drop taken when none is entered.</summary>
            Public Shared ReadOnly DEFAULT_COOLING_DELTA_T As Measure(Of UnitTemperatureDiff) = 20 * UnitTemperatureDiff.Fahernheit

            ''' <summary>How the supply air is sized.</summary>
            Public Property SizingMode As AirHandlerSizingMode = AirHandlerSizingMode.EstimateSupplyAirDeltaT
            ''' <summary>The heating air flow entered.</summary>
            Public Property FlowRateHeating As Measure(Of UnitVolumetricFlowRate)
            ''' <summary>The cooling air flow entered.</summary>
            Public Property FlowRateCooling As Measure(Of UnitVolumetricFlowRate)
            ''' <summary>The heating supply air temperature rise entered.</summary>
            Public Property HeatingDeltaT As Measure(Of UnitTemperatureDiff)
            ''' <summary>The cooling supply air temperature drop entered.</summary>
            Public Property CoolingDeltaT As Measure(Of UnitTemperatureDiff)

            ''' <summary>A copy.</summary>
            Public Function Clone() As AirHandlerSizingDefaultSettings
                Return DirectCast(MemberwiseClone(), AirHandlerSizingDefaultSettings)
            End Function

            ''' <summary>The settings as stored values (flows in cfm, differences in °F; -1 for none).</summary>
            Public Function SaveState() As Storage Implements IObjectState.SaveState
                Dim st As New Storage
                st.WriteValue("SizingMode", CInt(SizingMode))
                st.WriteValue("FlowRateHeating", If(FlowRateHeating Is Nothing, -1.0, FlowRateHeating.ConvertTo(UnitVolumetricFlowRate.CFM)))
                st.WriteValue("FlowRateCooling", If(FlowRateCooling Is Nothing, -1.0, FlowRateCooling.ConvertTo(UnitVolumetricFlowRate.CFM)))
                st.WriteValue("HeatingDeltaT", If(HeatingDeltaT Is Nothing, -1.0, HeatingDeltaT.ConvertTo(UnitTemperatureDiff.Fahernheit)))
                st.WriteValue("CoolingDeltaT", If(CoolingDeltaT Is Nothing, -1.0, CoolingDeltaT.ConvertTo(UnitTemperatureDiff.Fahernheit)))
                Return st
            End Function

            ''' <summary>Takes the settings from stored values; a missing value reads as none.</summary>
            Public Sub RestoreState(ByVal storage As Storage) Implements IObjectState.RestoreState
                SizingMode = CType(storage.ReadInteger("SizingMode", CInt(AirHandlerSizingMode.EstimateSupplyAirDeltaT)), AirHandlerSizingMode)
                FlowRateHeating = Stored(storage.ReadDouble("FlowRateHeating", -1), UnitVolumetricFlowRate.CFM)
                FlowRateCooling = Stored(storage.ReadDouble("FlowRateCooling", -1), UnitVolumetricFlowRate.CFM)
                HeatingDeltaT = Stored(storage.ReadDouble("HeatingDeltaT", -1), UnitTemperatureDiff.Fahernheit)
                CoolingDeltaT = Stored(storage.ReadDouble("CoolingDeltaT", -1), UnitTemperatureDiff.Fahernheit)
            End Sub

            Private Shared Function Stored(Of T As Unit)(ByVal value As Double, ByVal unit As T) As Measure(Of T)
                If value < 0 Then Return Nothing
                Return New Measure(Of T)(value, unit)
            End Function
        End Class

    End Class

    ''' <summary>
    ''' The soil around the foundations and its factor: its thermal conductivity over that of
    ''' soil of normal conductivity (the CSA F280-12 values, so dry sand is 0.85 / 1.4).
    ''' </summary>
    Public Class FoundationSoil

        Private ReadOnly m_SoilType As HeatLoss.CSA2012.SoilType

        ''' <summary>The soil of the given kind.</summary>
        Public Sub New(ByVal soilType As HeatLoss.CSA2012.SoilType)
            m_SoilType = soilType
        End Sub

        ''' <summary>The kind of soil.</summary>
        Public ReadOnly Property SoilType As HeatLoss.CSA2012.SoilType
            Get
                Return m_SoilType
            End Get
        End Property

        ''' <summary>The soil's conductivity over that of normal soil.</summary>
        Public ReadOnly Property Factor As Double
            Get
                Return HeatLoss.CSA2012.Calculations.SoilConductivity(m_SoilType) / HeatLoss.CSA2012.Calculations.SoilConductivity(HeatLoss.CSA2012.SoilType.NormalConductivity)
            End Get
        End Property

    End Class

End Namespace
