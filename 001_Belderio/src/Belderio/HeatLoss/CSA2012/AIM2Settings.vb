Imports System.ComponentModel
Imports Belderio.Library
Imports Belderio.Units

Namespace Belderio.HeatLoss.CSA2012.AIM2
    ''' <summary>
    ''' Air leakage of the house: its air tightness at 50 Pa, storeys and shielding. The natural
    ''' air change rate at design is ACH50 / N, N the leakage-to-infiltration factor for the
    ''' storeys (18.5 for one storey down to 11.5 for four), scaled for the wind shielding of the walls
    ''' and for walls shared with neighbours (× 0.85 semi-detached or row end, × 0.7 row middle).
    ''' </summary>
    Public Class AIM2Settings
        Implements IObjectState

        ''' <summary>Storeys above grade.</summary>
        Public Enum NumberOfStories
            <Description("Basement only")> BasementOnly = 0
            <Description("One storey")> OneStory = 1
            <Description("Two storeys")> TwoStory = 2
            <Description("Three storeys")> ThreeStory = 3
            <Description("Four storeys")> FourStory = 4
        End Enum

        ''' <summary>Air tightness class; each stands for an air change rate at 50 Pa.</summary>
        Public Enum AirTightness
            <Description("Custom (ACH at 50 Pa entered)")> Custom = 0
            <Description("Energy tight (1.5 ACH50)")> EnergyTight = 1
            <Description("Present (2.5 ACH50)")> Present = 2
            <Description("Average (3.57 ACH50)")> Average = 3
            <Description("Loose (4.55 ACH50)")> Loose = 4
        End Enum

        ''' <summary>Wind shielding of the walls.</summary>
        Public Enum Shielding
            <Description("Exposed")> Exposed = 0
            <Description("Normal")> Normal = 1
            <Description("Sheltered")> Sheltered = 2
        End Enum

        ''' <summary>How many of the house's walls are shared with neighbours.</summary>
        Public Enum BuildingType
            <Description("Detached")> Detached = 0
            <Description("Semi-detached")> SemiDetached = 1
            <Description("Row, end unit")> RowEnd = 2
            <Description("Row, middle unit")> RowMiddle = 3
        End Enum

#Region "Fields"
        Private m_NumStories As NumberOfStories = NumberOfStories.OneStory
        Private m_ProjectBuildingType As BuildingType = BuildingType.Detached
        Private m_BuildingAirTightness As AirTightness = AirTightness.Average
        Private m_ACH As Double = 3.57
        Private m_WallsShielding As Shielding = Shielding.Normal
        Private m_HighestCeilingHeight As Measure(Of UnitLength) = 2.44 * UnitLength.Meters
#End Region

        ''' <summary>Storeys above grade.</summary>
        Public Property NumStories As NumberOfStories
            Get
                Return m_NumStories
            End Get
            Set(value As NumberOfStories)
                m_NumStories = value
            End Set
        End Property

        ''' <summary>Detached, semi-detached or row.</summary>
        Public Property ProjectBuildingType As BuildingType
            Get
                Return m_ProjectBuildingType
            End Get
            Set(value As BuildingType)
                m_ProjectBuildingType = value
            End Set
        End Property

        ''' <summary>Air tightness class.</summary>
        Public Property BuildingAirTightness As AirTightness
            Get
                Return m_BuildingAirTightness
            End Get
            Set(value As AirTightness)
                m_BuildingAirTightness = value
            End Set
        End Property

        ''' <summary>Air changes per hour at 50 Pa used with the Custom class.</summary>
        Public Property ACH_ As Double
            Get
                Return m_ACH
            End Get
            Set(value As Double)
                m_ACH = value
            End Set
        End Property

        ''' <summary>Wind shielding of the walls.</summary>
        Public Property WallsShielding As Shielding
            Get
                Return m_WallsShielding
            End Get
            Set(value As Shielding)
                m_WallsShielding = value
            End Set
        End Property

        ''' <summary>Height of the highest ceiling above grade.</summary>
        Public Property HighestCeilingHeight As Measure(Of UnitLength)
            Get
                Return m_HighestCeilingHeight
            End Get
            Set(value As Measure(Of UnitLength))
                m_HighestCeilingHeight = value
            End Set
        End Property

        ''' <summary>Air changes per hour at 50 Pa of the tightness class (the entered value for Custom).</summary>
        Public ReadOnly Property ACH50 As Double
            Get
                Select Case m_BuildingAirTightness
                    Case AirTightness.EnergyTight : Return 1.5
                    Case AirTightness.Present : Return 2.5
                    Case AirTightness.Average : Return 3.57
                    Case AirTightness.Loose : Return 4.55
                    Case Else : Return m_ACH
                End Select
            End Get
        End Property

        ''' <summary>Natural air changes per hour at design: ACH50 / N.</summary>
        Public ReadOnly Property DesignAirChanges As Double
            Get
                Dim n As Double
                Select Case m_NumStories
                    Case NumberOfStories.BasementOnly, NumberOfStories.OneStory : n = 18.5
                    Case NumberOfStories.TwoStory : n = 14.8
                    Case NumberOfStories.ThreeStory : n = 13.0
                    Case Else : n = 11.5
                End Select
                Select Case m_WallsShielding
                    Case Shielding.Exposed : n *= 0.9
                    Case Shielding.Sheltered : n *= 1.2
                End Select
                ' Shared walls leak less to outdoors.
                Dim sharedWalls As Double
                Select Case m_ProjectBuildingType
                    Case BuildingType.SemiDetached, BuildingType.RowEnd : sharedWalls = 0.85
                    Case BuildingType.RowMiddle : sharedWalls = 0.7
                    Case Else : sharedWalls = 1.0
                End Select
                Return ACH50 / n * sharedWalls
            End Get
        End Property

        ''' <summary>The settings as stored values (ceiling height in metres).</summary>
        Public Function SaveState() As Storage Implements IObjectState.SaveState
            Dim st As New Storage
            st.WriteValue("NumStories", CInt(m_NumStories))
            st.WriteValue("BuildingType", CInt(m_ProjectBuildingType))
            st.WriteValue("BuildingAirTightness", CInt(m_BuildingAirTightness))
            st.WriteValue("ACH", m_ACH)
            st.WriteValue("WallsShielding", CInt(m_WallsShielding))
            st.WriteValue("HighestCeilingHeight", SI.M(m_HighestCeilingHeight))
            Return st
        End Function

        ''' <summary>Takes the settings from stored values; a missing value keeps the default.</summary>
        Public Sub RestoreState(storage As Storage) Implements IObjectState.RestoreState
            m_NumStories = CType(storage.ReadInteger("NumStories", CInt(NumberOfStories.OneStory)), NumberOfStories)
            m_ProjectBuildingType = CType(storage.ReadInteger("BuildingType", CInt(BuildingType.Detached)), BuildingType)
            m_BuildingAirTightness = CType(storage.ReadInteger("BuildingAirTightness", CInt(AirTightness.Average)), AirTightness)
            m_ACH = storage.ReadDouble("ACH", 3.57)
            m_WallsShielding = CType(storage.ReadInteger("WallsShielding", CInt(Shielding.Normal)), Shielding)
            m_HighestCeilingHeight = storage.ReadDouble("HighestCeilingHeight", 2.44) * UnitLength.Meters
        End Sub

        ''' <summary>A copy of the settings.</summary>
        Public Function Clone() As AIM2Settings
            Return DirectCast(MemberwiseClone(), AIM2Settings)
        End Function
    End Class
End Namespace
