Imports Belderio.HeatLoss
Imports Belderio.HeatLoss.ManualJ
Imports Belderio.HeatLoss.ManualJ.DuctLoads
Imports Belderio.Library
Imports Belderio.Units

Namespace Belderio.CAD.Document

#Region "Manual J"
    ''' <summary>
    ''' The project's Manual J settings: ventilation, internal loads, hot water pipes, fresh air,
    ''' the heating and cooling systems' options and the duct systems.
    ''' </summary>
    <Serializable()>
    Public Class ManualJDesignSettings
        Implements IObjectState

#Region "Fields"
        Private m_JHeatingVentilation As New JHeatingVentilation
        Private m_JCoolingVentilation As New JCoolingVentilation
        Private m_FreshAirRequirements As New JCodeFreshAirRequirements
        Private m_HotWaterPipes As New JHotWaterPipingCollection
        Private m_InternalLoadsBlock As New JInternalLoadsBlockSettings
        Private m_InternalLoadMode As JLoadScope = JLoadScope.Block
        Private m_SoilType As JSoilType = JSoilType.Average
        Private m_CoolingSystemType As CoolingSystemType
        Private m_AtmosphericCombustion As Boolean
        Private m_AtmosphericCombustionLoad As Measure(Of UnitPower) = UnitPower.Zero
        Private m_IncludeBlowerLoad As Boolean
        Private m_BlowerLoad As Measure(Of UnitPower) = UnitPower.Zero
        Private m_IncludeHumidification As Boolean
        Private m_AutomaticCoolingDeltaTEnabled As Boolean = True
        Private m_DuctSystems As New MJDuctSystemsCollection
#End Region

#Region "Ventilation and internal loads"
        ''' <summary>Mechanical ventilation at the heating condition.</summary>
        Public Property JHeatingVentilation As JHeatingVentilation
            Get
                Return m_JHeatingVentilation
            End Get
            Set(value As JHeatingVentilation)
                m_JHeatingVentilation = value
            End Set
        End Property

        ''' <summary>Mechanical ventilation at the cooling condition.</summary>
        Public Property JCoolingVentilation As JCoolingVentilation
            Get
                Return m_JCoolingVentilation
            End Get
            Set(value As JCoolingVentilation)
                m_JCoolingVentilation = value
            End Set
        End Property

        ''' <summary>The fresh air the code asks for.</summary>
        Public Property FreshAirRequirements As JCodeFreshAirRequirements
            Get
                Return m_FreshAirRequirements
            End Get
            Set(value As JCodeFreshAirRequirements)
                m_FreshAirRequirements = value
            End Set
        End Property

        ''' <summary>The hot water pipes that run through unconditioned space.</summary>
        Public Property HotWaterPipes As JHotWaterPipingCollection
            Get
                Return m_HotWaterPipes
            End Get
            Set(value As JHotWaterPipingCollection)
                m_HotWaterPipes = value
            End Set
        End Property

        ''' <summary>The internal loads of the whole building, used when the mode is Block.</summary>
        Public Property InternalLoadsBlock As JInternalLoadsBlockSettings
            Get
                Return m_InternalLoadsBlock
            End Get
            Set(value As JInternalLoadsBlockSettings)
                m_InternalLoadsBlock = value
            End Set
        End Property

        ''' <summary>Whether internal loads are given for the block or room by room.</summary>
        Public Property InternalLoadMode As JLoadScope
            Get
                Return m_InternalLoadMode
            End Get
            Set(value As JLoadScope)
                m_InternalLoadMode = value
            End Set
        End Property

        ''' <summary>The soil around the foundation.</summary>
        Public Property SoilType As JSoilType
            Get
                Return m_SoilType
            End Get
            Set(value As JSoilType)
                m_SoilType = value
            End Set
        End Property
#End Region

#Region "Systems"
        ''' <summary>The kind of cooling equipment.</summary>
        Public Property CoolingSystemType As CoolingSystemType
            Get
                Return m_CoolingSystemType
            End Get
            Set(value As CoolingSystemType)
                m_CoolingSystemType = value
            End Set
        End Property

        ''' <summary>Whether the heating equipment burns room air (atmospheric combustion).</summary>
        Public Property AtmosphericCombustion As Boolean
            Get
                Return m_AtmosphericCombustion
            End Get
            Set(value As Boolean)
                m_AtmosphericCombustion = value
            End Set
        End Property

        ''' <summary>The load of the combustion air, when AtmosphericCombustion is set.</summary>
        Public Property AtmosphericCombustionLoad As Measure(Of UnitPower)
            Get
                Return m_AtmosphericCombustionLoad
            End Get
            Set(value As Measure(Of UnitPower))
                m_AtmosphericCombustionLoad = value
            End Set
        End Property

        ''' <summary>Whether the blower's heat is added to the cooling load.</summary>
        Public Property IncludeBlowerLoad As Boolean
            Get
                Return m_IncludeBlowerLoad
            End Get
            Set(value As Boolean)
                m_IncludeBlowerLoad = value
            End Set
        End Property

        ''' <summary>The blower's heat.</summary>
        Public Property BlowerLoad As Measure(Of UnitPower)
            Get
                Return m_BlowerLoad
            End Get
            Set(value As Measure(Of UnitPower))
                m_BlowerLoad = value
            End Set
        End Property

        ''' <summary>Whether winter humidification is included.</summary>
        Public Property IncludeHumidification As Boolean
            Get
                Return m_IncludeHumidification
            End Get
            Set(value As Boolean)
                m_IncludeHumidification = value
            End Set
        End Property

        ''' <summary>Whether the cooling supply air temperature difference is worked out.</summary>
        Public Property AutomaticCoolingDeltaTEnabled As Boolean
            Get
                Return m_AutomaticCoolingDeltaTEnabled
            End Get
            Set(value As Boolean)
                m_AutomaticCoolingDeltaTEnabled = value
            End Set
        End Property

        ''' <summary>The project's duct systems.</summary>
        Public Property DuctSystems As MJDuctSystemsCollection
            Get
                Return m_DuctSystems
            End Get
            Set(value As MJDuctSystemsCollection)
                m_DuctSystems = value
            End Set
        End Property
#End Region

#Region "State"
        ''' <summary>A copy of these settings and of everything they hold.</summary>
        Public Function Clone() As ManualJDesignSettings
            Return FromBytes(ToBytes())
        End Function

        ''' <summary>The settings' state: them, serialized.</summary>
        Public Function SaveState() As Storage Implements IObjectState.SaveState
            Dim s As New Storage
            s.WriteValue("Settings", ToBytes())
            Return s
        End Function

        ''' <summary>Takes the values held in a state written by SaveState.</summary>
        Public Sub RestoreState(ByVal storage As Storage) Implements IObjectState.RestoreState
            Dim bytes = If(storage Is Nothing, Nothing, TryCast(storage.ReadValue("Settings"), Byte()))
            If bytes Is Nothing Then Return
            Dim v = FromBytes(bytes)
            For Each f In GetType(ManualJDesignSettings).GetFields(Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic)
                f.SetValue(Me, f.GetValue(v))
            Next
        End Sub

        Private Function ToBytes() As Byte()
            Using ms As New IO.MemoryStream
                Formatter().Serialize(ms, Me)
                Return ms.ToArray()
            End Using
        End Function

        Private Shared Function FromBytes(ByVal bytes As Byte()) As ManualJDesignSettings
            Using ms As New IO.MemoryStream(bytes)
                Return DirectCast(Formatter().Deserialize(ms), ManualJDesignSettings)
            End Using
        End Function

        ' Writes the settings as the project file does (classes not marked serializable as their fields).
        Private Shared Function Formatter() As Runtime.Serialization.IFormatter
            Return New Runtime.Serialization.Formatters.Binary.BinaryFormatter(New FieldSurrogateSelector(), New Runtime.Serialization.StreamingContext(Runtime.Serialization.StreamingContextStates.Clone))
        End Function
#End Region

    End Class

    ''' <summary>
    ''' A duct system of the project: the levels (floorplans) it serves, how its ducts run and its
    ''' duct loads as last worked out.
    ''' </summary>
    <Serializable()>
    Public Class MJDuctSystem

#Region "Fields"
        Private m_Name As String = ""
        Private m_PrimaryFloorplanID As Guid?
        Private m_SecondaryFloorplanID As Guid?
        Private m_Scenario As JFloorplanScenario = JFloorplanScenario.OneLevel
        Private m_DuctSettings As JDuctLossSettings = JDuctLossSettings.Defaults.Clone()
        Private m_WinterResults As New JDuctResults
        Private m_SummerResults As New JDuctResults
        Private m_FallResults As New JDuctResults
        Private m_CalculatedFloorplanLookupArea As Measure(Of UnitArea) = UnitArea.Zero
#End Region

        ''' <summary>The system's name.</summary>
        Public Property Name As String
            Get
                Return m_Name
            End Get
            Set(value As String)
                m_Name = value
            End Set
        End Property

        ''' <summary>The level the air handler serves first, or none.</summary>
        Public Property PrimaryFloorplanID As Guid?
            Get
                Return m_PrimaryFloorplanID
            End Get
            Set(value As Guid?)
                m_PrimaryFloorplanID = value
            End Set
        End Property

        ''' <summary>The second level served, or none.</summary>
        Public Property SecondaryFloorplanID As Guid?
            Get
                Return m_SecondaryFloorplanID
            End Get
            Set(value As Guid?)
                m_SecondaryFloorplanID = value
            End Set
        End Property

        ''' <summary>How many levels are set (0, 1 or 2; the same level twice counts once).</summary>
        Public ReadOnly Property FloorplanCount As Integer
            Get
                Dim n As Integer = 0
                If m_PrimaryFloorplanID.HasValue Then n += 1
                If m_SecondaryFloorplanID.HasValue AndAlso Not Nullable.Equals(m_SecondaryFloorplanID, m_PrimaryFloorplanID) Then n += 1
                Return n
            End Get
        End Property

        ''' <summary>The levels served.</summary>
        Public Property Scenario As JFloorplanScenario
            Get
                Return m_Scenario
            End Get
            Set(value As JFloorplanScenario)
                m_Scenario = value
            End Set
        End Property

        ''' <summary>Where the ducts run and how they are built.</summary>
        Public Property DuctSettings As JDuctLossSettings
            Get
                Return m_DuctSettings
            End Get
            Set(value As JDuctLossSettings)
                m_DuctSettings = value
            End Set
        End Property

        ''' <summary>Heating duct loads, as last worked out.</summary>
        Public Property WinterResults As JDuctResults
            Get
                Return m_WinterResults
            End Get
            Set(value As JDuctResults)
                m_WinterResults = value
            End Set
        End Property

        ''' <summary>Summer cooling duct loads, as last worked out.</summary>
        Public Property SummerResults As JDuctResults
            Get
                Return m_SummerResults
            End Get
            Set(value As JDuctResults)
                m_SummerResults = value
            End Set
        End Property

        ''' <summary>Fall cooling duct loads, as last worked out.</summary>
        Public Property FallResults As JDuctResults
            Get
                Return m_FallResults
            End Get
            Set(value As JDuctResults)
                m_FallResults = value
            End Set
        End Property

        ''' <summary>The floor area of the levels served, as last worked out (duct surface defaults come from it).</summary>
        Public Property CalculatedFloorplanLookupArea As Measure(Of UnitArea)
            Get
                Return m_CalculatedFloorplanLookupArea
            End Get
            Set(value As Measure(Of UnitArea))
                m_CalculatedFloorplanLookupArea = value
            End Set
        End Property

        ''' <summary>A copy to edit: its duct settings are copied, results are shared until worked out again.</summary>
        Public Function Clone() As MJDuctSystem
            Dim c = DirectCast(Me.MemberwiseClone(), MJDuctSystem)
            If m_DuctSettings IsNot Nothing Then c.m_DuctSettings = m_DuctSettings.Clone()
            Return c
        End Function

    End Class

    ''' <summary>The project's duct systems.</summary>
    <Serializable()>
    Public Class MJDuctSystemsCollection
        Inherits System.Collections.ObjectModel.Collection(Of MJDuctSystem)

        ''' <summary>Forgets the levels that are no longer floorplans of the document; a second level equal to the first is dropped.</summary>
        Public Sub ValidateFloorplanRefs(ByVal document As CADDocument)
            For Each ds In Me
                If ds.PrimaryFloorplanID.HasValue AndAlso Not document.Floorplans.Contains(ds.PrimaryFloorplanID.Value) Then ds.PrimaryFloorplanID = Nothing
                If ds.SecondaryFloorplanID.HasValue AndAlso Not document.Floorplans.Contains(ds.SecondaryFloorplanID.Value) Then ds.SecondaryFloorplanID = Nothing
                If Nullable.Equals(ds.SecondaryFloorplanID, ds.PrimaryFloorplanID) Then ds.SecondaryFloorplanID = Nothing
            Next
        End Sub

    End Class
#End Region

#Region "CSA"
    ''' <summary>How the internal loads of a CSA project are shared among rooms.</summary>
    Public Enum InternalLoadAttributionMode
        ''' <summary>In proportion to floor area.</summary>
        ByArea = 0
        ''' <summary>To the rooms marked occupied.</summary>
        ByRoom = 1
    End Enum

    ''' <summary>The project's CSA settings: soil, water table, occupants and the summary sheet's fields.</summary>
    <Serializable()>
    Public Class CSASettings

#Region "Fields"
        Private m_SoilType As HeatLoss.CSA2012.SoilType
        Private m_WaterTable As HeatLoss.CSA2012.WaterTableType
        Private m_NumOccupants As Integer
        Private m_InternalLoadAttributionMode As InternalLoadAttributionMode = InternalLoadAttributionMode.ByArea
        Private m_CSASummarySheetReportFieldInfo As CSASummarySheetFieldInfo
#End Region

        ''' <summary>The soil around the foundation.</summary>
        Public Property SoilType As HeatLoss.CSA2012.SoilType
            Get
                Return m_SoilType
            End Get
            Set(value As HeatLoss.CSA2012.SoilType)
                m_SoilType = value
            End Set
        End Property

        ''' <summary>The depth of the water table.</summary>
        Public Property WaterTable As HeatLoss.CSA2012.WaterTableType
            Get
                Return m_WaterTable
            End Get
            Set(value As HeatLoss.CSA2012.WaterTableType)
                m_WaterTable = value
            End Set
        End Property

        ''' <summary>The number of occupants.</summary>
        Public Property NumOccupants As Integer
            Get
                Return m_NumOccupants
            End Get
            Set(value As Integer)
                m_NumOccupants = value
            End Set
        End Property

        ''' <summary>How internal loads are shared among rooms.</summary>
        Public Property InternalLoadAttributionMode As InternalLoadAttributionMode
            Get
                Return m_InternalLoadAttributionMode
            End Get
            Set(value As InternalLoadAttributionMode)
                m_InternalLoadAttributionMode = value
            End Set
        End Property

        ''' <summary>The fields of the CSA summary sheet, or Nothing until entered.</summary>
        Public Property CSASummarySheetReportFieldInfo As CSASummarySheetFieldInfo
            Get
                Return m_CSASummarySheetReportFieldInfo
            End Get
            Set(value As CSASummarySheetFieldInfo)
                m_CSASummarySheetReportFieldInfo = value
            End Set
        End Property

    End Class
#End Region

#Region "Infiltration"
    ''' <summary>The ASHRAE infiltration inputs: the envelope's tightness and the fireplaces.</summary>
    <Serializable()>
    Public Class ASHRAEInfiltrationSettings

        Private m_NumFirePlaces As Integer
        Private m_ConstructionCategory As HeatLoss.ASHRAE.UnitLeakage.UnitLeakageAreaItem

        ''' <summary>The number of fireplaces.</summary>
        Public Property NumFirePlaces As Integer
            Get
                Return m_NumFirePlaces
            End Get
            Set(value As Integer)
                m_NumFirePlaces = value
            End Set
        End Property

        ''' <summary>The envelope's leakage class; Average unless set.</summary>
        Public Property ConstructionCategory As HeatLoss.ASHRAE.UnitLeakage.UnitLeakageAreaItem
            Get
                If m_ConstructionCategory Is Nothing Then m_ConstructionCategory = HeatLoss.ASHRAE.UnitLeakage.UnitLeakageAreaItem.Items.First(Function(i) i.Name = "Average")
                Return m_ConstructionCategory
            End Get
            Set(value As HeatLoss.ASHRAE.UnitLeakage.UnitLeakageAreaItem)
                m_ConstructionCategory = value
            End Set
        End Property

        ''' <summary>A copy.</summary>
        Public Function Clone() As ASHRAEInfiltrationSettings
            Return DirectCast(Me.MemberwiseClone(), ASHRAEInfiltrationSettings)
        End Function

    End Class

    ''' <summary>
    ''' The project's infiltration and ventilation inputs for each heat loss method: Manual J,
    ''' CSA (F280 and the 2012 AIM-2 model), ASHRAE, and the mechanical ventilation.
    ''' </summary>
    <Serializable()>
    Public Class InfiltrationSettings
        Implements IObjectState

#Region "Fields"
        Private m_ManualJ As New JInfiltration
        Private m_CSA As HeatLoss.CSA.CSAInfiltrationSettings
        Private m_AIM2 As New HeatLoss.CSA2012.AIM2.AIM2Settings
        Private m_ASHRAE As New ASHRAEInfiltrationSettings
        Private m_HeatingVentilation As New MechanicalVentilationData
        Private m_CoolingVentilation As New MechanicalVentilationData
#End Region

#Region "Properties"
        ''' <summary>The Manual J infiltration inputs.</summary>
        Public Property ManualJ As JInfiltration
            Get
                Return m_ManualJ
            End Get
            Set(value As JInfiltration)
                m_ManualJ = value
            End Set
        End Property

        ''' <summary>The CSA F280 (legacy) infiltration inputs, or Nothing once converted to AIM-2.</summary>
        Public Property CSA As HeatLoss.CSA.CSAInfiltrationSettings
            Get
                Return m_CSA
            End Get
            Set(value As HeatLoss.CSA.CSAInfiltrationSettings)
                m_CSA = value
            End Set
        End Property

        ''' <summary>The CSA 2012 (AIM-2) infiltration inputs.</summary>
        Public Property AIM2 As HeatLoss.CSA2012.AIM2.AIM2Settings
            Get
                Return m_AIM2
            End Get
            Set(value As HeatLoss.CSA2012.AIM2.AIM2Settings)
                m_AIM2 = value
            End Set
        End Property

        ''' <summary>The ASHRAE infiltration inputs.</summary>
        Public Property ASHRAE As ASHRAEInfiltrationSettings
            Get
                Return m_ASHRAE
            End Get
            Set(value As ASHRAEInfiltrationSettings)
                m_ASHRAE = value
            End Set
        End Property

        ''' <summary>Mechanical ventilation while heating.</summary>
        Public Property HeatingVentilation As MechanicalVentilationData
            Get
                Return m_HeatingVentilation
            End Get
            Set(value As MechanicalVentilationData)
                m_HeatingVentilation = value
            End Set
        End Property

        ''' <summary>Mechanical ventilation while cooling.</summary>
        Public Property CoolingVentilation As MechanicalVentilationData
            Get
                Return m_CoolingVentilation
            End Get
            Set(value As MechanicalVentilationData)
                m_CoolingVentilation = value
            End Set
        End Property
#End Region

#Region "State"
        ''' <summary>The settings' state: copies of each method's inputs.</summary>
        Public Function SaveState() As Storage Implements IObjectState.SaveState
            Dim s As New Storage
            s.WriteValue("ManualJ", If(m_ManualJ Is Nothing, Nothing, m_ManualJ.Clone()))
            s.WriteValue("CSA", m_CSA)
            s.WriteValue("AIM2", If(m_AIM2 Is Nothing, Nothing, m_AIM2.Clone()))
            s.WriteValue("ASHRAE", If(m_ASHRAE Is Nothing, Nothing, m_ASHRAE.Clone()))
            s.WriteValue("HeatingVentilation", If(m_HeatingVentilation Is Nothing, Nothing, m_HeatingVentilation.Clone()))
            s.WriteValue("CoolingVentilation", If(m_CoolingVentilation Is Nothing, Nothing, m_CoolingVentilation.Clone()))
            Return s
        End Function

        ''' <summary>Takes copies of the inputs held in a state written by SaveState.</summary>
        Public Sub RestoreState(ByVal storage As Storage) Implements IObjectState.RestoreState
            If storage Is Nothing Then Return
            If storage.ContainsKey("ManualJ") Then
                Dim v = TryCast(storage.ReadValue("ManualJ"), JInfiltration)
                m_ManualJ = If(v Is Nothing, Nothing, v.Clone())
            End If
            If storage.ContainsKey("CSA") Then m_CSA = TryCast(storage.ReadValue("CSA"), HeatLoss.CSA.CSAInfiltrationSettings)
            If storage.ContainsKey("AIM2") Then
                ' An IObjectState is stored as its own state.
                Dim v = TryCast(storage.ReadValue("AIM2"), Storage)
                m_AIM2 = If(v Is Nothing, Nothing, New HeatLoss.CSA2012.AIM2.AIM2Settings)
                If v IsNot Nothing Then m_AIM2.RestoreState(v)
            End If
            If storage.ContainsKey("ASHRAE") Then
                Dim v = TryCast(storage.ReadValue("ASHRAE"), ASHRAEInfiltrationSettings)
                m_ASHRAE = If(v Is Nothing, Nothing, v.Clone())
            End If
            If storage.ContainsKey("HeatingVentilation") Then
                Dim v = TryCast(storage.ReadValue("HeatingVentilation"), MechanicalVentilationData)
                m_HeatingVentilation = If(v Is Nothing, Nothing, v.Clone())
            End If
            If storage.ContainsKey("CoolingVentilation") Then
                Dim v = TryCast(storage.ReadValue("CoolingVentilation"), MechanicalVentilationData)
                m_CoolingVentilation = If(v Is Nothing, Nothing, v.Clone())
            End If
        End Sub
#End Region

    End Class
#End Region

End Namespace
