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
            <Description("Assumed (average, 3.57 ACH50)")> Assumed = 5
            <Description("Extra tight (tested: leakage area or ACH50 entered)")> Extra_Tight_Website = 6
        End Enum

        ''' <summary>Terrain around the building site.</summary>
        Public Enum Site
            <Description("Open flat terrain")> OpenFlat = 0
            <Description("Rural, scattered obstacles")> Rural = 1
            <Description("Suburban or forest")> Suburban = 2
            <Description("City centre")> Urban = 3
        End Enum

        ''' <summary>Foundation kind of the house.</summary>
        Public Enum Foundation
            <Description("Basement")> Basement = 0
            <Description("Crawl space")> CrawlSpace = 1
            <Description("Slab on grade")> Slab = 2
        End Enum

        ''' <summary>Reference pressure of an entered equivalent leakage area.</summary>
        Public Enum ELAPressure
            <Description("10 Pa")> Pa10 = 0
            <Description("4 Pa")> Pa4 = 1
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
        Private m_ACH50Pa As Double = 3.57
        Private m_WallsShielding As Shielding = Shielding.Normal
        Private m_HighestCeilingHeight As Measure(Of UnitLength) = 2.44 * UnitLength.Meters
        Private m_BuildingSite As Site = Site.Suburban
        Private m_FlueShielding As Shielding = Shielding.Normal
        Private m_BuildingFoundation As Foundation = Foundation.Basement
        Private m_ELAPressureOption As ELAPressure = ELAPressure.Pa10
        Private m_ELAUser As Measure(Of UnitArea) = UnitArea.Zero
        Private m_Flue1Diameter As Measure(Of UnitLength) = UnitLength.Zero
        Private m_Flue2Diameter As Measure(Of UnitLength) = UnitLength.Zero
        Private m_Flue3Diameter As Measure(Of UnitLength) = UnitLength.Zero
        Private m_Flue4Diameter As Measure(Of UnitLength) = UnitLength.Zero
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
        Public Property ACH_50Pa As Measure(Of UnitRate)
            Get
                Return m_ACH50Pa * UnitRate.PerHour
            End Get
            Set(value As Measure(Of UnitRate))
                m_ACH50Pa = value.ConvertTo(UnitRate.PerHour)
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

        ''' <summary>Terrain around the site (reported with the inputs).</summary>
        Public Property BuildingSite As Site
            Get
                Return m_BuildingSite
            End Get
            Set(value As Site)
                m_BuildingSite = value
            End Set
        End Property

        ''' <summary>Wind shielding of the flues (reported with the inputs).</summary>
        Public Property FlueShielding As Shielding
            Get
                Return m_FlueShielding
            End Get
            Set(value As Shielding)
                m_FlueShielding = value
            End Set
        End Property

        ''' <summary>Foundation kind (reported with the inputs).</summary>
        Public Property BuildingFoundation As Foundation
            Get
                Return m_BuildingFoundation
            End Get
            Set(value As Foundation)
                m_BuildingFoundation = value
            End Set
        End Property

        ''' <summary>Reference pressure of the entered leakage area.</summary>
        Public Property ELAPressureOption As ELAPressure
            Get
                Return m_ELAPressureOption
            End Get
            Set(value As ELAPressure)
                m_ELAPressureOption = value
            End Set
        End Property

        ''' <summary>Equivalent leakage area entered with a Custom tightness.</summary>
        Public Property ELAUser As Measure(Of UnitArea)
            Get
                Return m_ELAUser
            End Get
            Set(value As Measure(Of UnitArea))
                m_ELAUser = value
            End Set
        End Property

        ''' <summary>Diameter of flue 1; zero for none.</summary>
        Public Property Flue1Diameter As Measure(Of UnitLength)
            Get
                Return m_Flue1Diameter
            End Get
            Set(value As Measure(Of UnitLength))
                m_Flue1Diameter = value
            End Set
        End Property

        ''' <summary>Diameter of flue 2; zero for none.</summary>
        Public Property Flue2Diameter As Measure(Of UnitLength)
            Get
                Return m_Flue2Diameter
            End Get
            Set(value As Measure(Of UnitLength))
                m_Flue2Diameter = value
            End Set
        End Property

        ''' <summary>Diameter of flue 3; zero for none.</summary>
        Public Property Flue3Diameter As Measure(Of UnitLength)
            Get
                Return m_Flue3Diameter
            End Get
            Set(value As Measure(Of UnitLength))
                m_Flue3Diameter = value
            End Set
        End Property

        ''' <summary>Diameter of flue 4; zero for none.</summary>
        Public Property Flue4Diameter As Measure(Of UnitLength)
            Get
                Return m_Flue4Diameter
            End Get
            Set(value As Measure(Of UnitLength))
                m_Flue4Diameter = value
            End Set
        End Property

        ''' <summary>Air changes per hour at 50 Pa of the tightness class (the entered value for Custom).</summary>
        Public ReadOnly Property ACH50 As Double
            Get
                Select Case m_BuildingAirTightness
                    Case AirTightness.EnergyTight : Return 1.5
                    Case AirTightness.Present : Return 2.5
                    Case AirTightness.Average, AirTightness.Assumed : Return 3.57
                    Case AirTightness.Loose : Return 4.55
                    Case Else : Return m_ACH50Pa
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
            st.WriteValue("ACH", m_ACH50Pa)
            st.WriteValue("WallsShielding", CInt(m_WallsShielding))
            st.WriteValue("HighestCeilingHeight", SI.M(m_HighestCeilingHeight))
            st.WriteValue("BuildingSite", CInt(m_BuildingSite))
            st.WriteValue("FlueShielding", CInt(m_FlueShielding))
            st.WriteValue("BuildingFoundation", CInt(m_BuildingFoundation))
            st.WriteValue("ELAPressureOption", CInt(m_ELAPressureOption))
            st.WriteValue("ELAUser", m_ELAUser.ConvertTo(UnitArea.Meters2))
            st.WriteValue("Flue1Diameter", SI.M(m_Flue1Diameter))
            st.WriteValue("Flue2Diameter", SI.M(m_Flue2Diameter))
            st.WriteValue("Flue3Diameter", SI.M(m_Flue3Diameter))
            st.WriteValue("Flue4Diameter", SI.M(m_Flue4Diameter))
            Return st
        End Function

        ''' <summary>Takes the settings from stored values; a missing value keeps the default.</summary>
        Public Sub RestoreState(storage As Storage) Implements IObjectState.RestoreState
            m_NumStories = CType(storage.ReadInteger("NumStories", CInt(NumberOfStories.OneStory)), NumberOfStories)
            m_ProjectBuildingType = CType(storage.ReadInteger("BuildingType", CInt(BuildingType.Detached)), BuildingType)
            m_BuildingAirTightness = CType(storage.ReadInteger("BuildingAirTightness", CInt(AirTightness.Average)), AirTightness)
            m_ACH50Pa = storage.ReadDouble("ACH", 3.57)
            m_WallsShielding = CType(storage.ReadInteger("WallsShielding", CInt(Shielding.Normal)), Shielding)
            m_HighestCeilingHeight = storage.ReadDouble("HighestCeilingHeight", 2.44) * UnitLength.Meters
            m_BuildingSite = CType(storage.ReadInteger("BuildingSite", CInt(Site.Suburban)), Site)
            m_FlueShielding = CType(storage.ReadInteger("FlueShielding", CInt(Shielding.Normal)), Shielding)
            m_BuildingFoundation = CType(storage.ReadInteger("BuildingFoundation", CInt(Foundation.Basement)), Foundation)
            m_ELAPressureOption = CType(storage.ReadInteger("ELAPressureOption", CInt(ELAPressure.Pa10)), ELAPressure)
            m_ELAUser = storage.ReadDouble("ELAUser", 0) * UnitArea.Meters2
            m_Flue1Diameter = storage.ReadDouble("Flue1Diameter", 0) * UnitLength.Meters
            m_Flue2Diameter = storage.ReadDouble("Flue2Diameter", 0) * UnitLength.Meters
            m_Flue3Diameter = storage.ReadDouble("Flue3Diameter", 0) * UnitLength.Meters
            m_Flue4Diameter = storage.ReadDouble("Flue4Diameter", 0) * UnitLength.Meters
        End Sub

        ''' <summary>A copy of the settings.</summary>
        Public Function Clone() As AIM2Settings
            Return DirectCast(MemberwiseClone(), AIM2Settings)
        End Function
    End Class
End Namespace
