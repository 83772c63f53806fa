Imports System.Collections.ObjectModel
Imports Belderio.CAD.Document.DrawingEntities
Imports Belderio.HeatLoss
Imports Belderio.Units

Namespace Belderio.CAD.Document

    ''' <summary>
    ''' An area of a quick design: known by its typed-in size rather than a drawn outline. It sits on a
    ''' floorplan (a level) like a drawn entity, without being drawn.
    ''' </summary>
    <Serializable()>
    Public MustInherit Class QuickDesignAreaBase
        Inherits FloorplanEntity

        Private m_Area As Double
        Private m_Zone As Zone
        Private m_IsHeated As Boolean = True
        Private m_FloorHeatingPanel As RoomFloorRadiantPanel
        Private m_Constructions As Building.ConstructionDefaults
        Private m_HeatingDesignTemperature As Measure(Of UnitTemperature)

        ''' <summary>The area's constructions; each follows the project's default until set.</summary>
        Public ReadOnly Property Constructions As Building.ConstructionDefaults
            Get
                If m_Constructions Is Nothing Then m_Constructions = New Building.ConstructionDefaults(Me)
                Return m_Constructions
            End Get
        End Property

        ''' <summary>
        ''' The indoor temperature the area is heated to: its own when set, else the project's for its
        ''' level (basement or above grade), else 70 °F.
        ''' </summary>
        Public Property HeatingDesignTemperature As Measure(Of UnitTemperature)
            Get
                If m_HeatingDesignTemperature IsNot Nothing Then Return m_HeatingDesignTemperature
                If Document Is Nothing Then Return New Measure(Of UnitTemperature)(70, UnitTemperature.Fahernheit)
                Dim below = StructureType = Global.Belderio.HeatLoss.FloorplanStructureType.Basement OrElse StructureType = Global.Belderio.HeatLoss.FloorplanStructureType.CrawlSpace
                Return If(below, Document.DesignSettings.RoomTempBasement, Document.DesignSettings.RoomTempAboveGrade)
            End Get
            Set(value As Measure(Of UnitTemperature))
                m_HeatingDesignTemperature = value
            End Set
        End Property

        ''' <summary>The area's floor radiant panel and its design values.</summary>
        Public ReadOnly Property FloorHeatingPanel As RoomFloorRadiantPanel
            Get
                If m_FloorHeatingPanel Is Nothing Then m_FloorHeatingPanel = New RoomFloorRadiantPanel(Me)
                Return m_FloorHeatingPanel
            End Get
        End Property

        ''' <summary>The area's floor radiant panel (same as FloorHeatingPanel).</summary>
        Public ReadOnly Property FloorRadiantPanel As RoomFloorRadiantPanel
            Get
                Return FloorHeatingPanel
            End Get
        End Property

        ''' <summary>The area's main heating panel: its floor panel.</summary>
        Public ReadOnly Property MainHeatingPanel As RoomFloorRadiantPanel
            Get
                Return FloorHeatingPanel
            End Get
        End Property

        ''' <summary>The floor area.</summary>
        Public Property Area As Measure(Of UnitArea)
            Get
                Return m_Area * UnitArea.Feet2
            End Get
            Set(value As Measure(Of UnitArea))
                m_Area = value.ConvertTo(UnitArea.Feet2)
            End Set
        End Property

        ''' <summary>The zone the area belongs to, or Nothing.</summary>
        Public Property Zone As Zone
            Get
                Return m_Zone
            End Get
            Set(value As Zone)
                m_Zone = value
            End Set
        End Property

        ''' <summary>Whether the area is heated.</summary>
        Public Property IsHeated As Boolean
            Get
                Return m_IsHeated
            End Get
            Set(value As Boolean)
                m_IsHeated = value
            End Set
        End Property

#Region "Heat loss values"
        ''' <summary>The heat lost to infiltration, as worked out.</summary>
        Public Property InfiltrationHeatloss As Global.Belderio.HeatLoss.InfiltrationHeatLoss = New Global.Belderio.HeatLoss.InfiltrationHeatLoss

        ''' <summary>The heat lost through the floor, as worked out.</summary>
        Public Property FloorLoss As Measure(Of UnitPower) = UnitPower.Zero

        ''' <summary>The heat lost through walls below grade, as worked out.</summary>
        Public Property BelowGradeWallLoss As Measure(Of UnitPower) = UnitPower.Zero

        ''' <summary>The heat lost through walls above grade, as worked out.</summary>
        Public Property AboveGradeWallLoss As Measure(Of UnitPower) = UnitPower.Zero

        ''' <summary>The heat lost through the ceiling, as worked out.</summary>
        Public Property CeilingLoss As Measure(Of UnitPower) = UnitPower.Zero

        ''' <summary>The heat lost through windows, as worked out.</summary>
        Public Property WindowLoss As Measure(Of UnitPower) = UnitPower.Zero

        ''' <summary>The heat lost through doors, as worked out.</summary>
        Public Property DoorLoss As Measure(Of UnitPower) = UnitPower.Zero

        ''' <summary>The heat lost through skylights, as worked out.</summary>
        Public Property SkylightLoss As Measure(Of UnitPower) = UnitPower.Zero

        ''' <summary>The heat lost by conduction through all surfaces, as worked out.</summary>
        Public Property ConductiveHeatloss As Measure(Of UnitPower) = UnitPower.Zero

        ''' <summary>The total sensible heat loss: conduction plus the sensible part of infiltration.</summary>
        Public Overridable ReadOnly Property HeatLoss As Measure(Of UnitPower)
            Get
                If InfiltrationHeatloss Is Nothing OrElse InfiltrationHeatloss.SensibleHeatloss Is Nothing Then Return ConductiveHeatloss
                Return ConductiveHeatloss + InfiltrationHeatloss.SensibleHeatloss
            End Get
        End Property

        ''' <summary>True when the loads are typed in rather than worked out.</summary>
        Public Property IsManualHeatloss As Boolean

        ''' <summary>The heating load per floor area typed in.</summary>
        Public Property ManualUnitHeatLoss As Measure(Of UnitPowerFlux) = UnitPowerFlux.Zero

        ''' <summary>The cooling load per floor area typed in.</summary>
        Public Property ManualUnitCoolingLoss As Measure(Of UnitPowerFlux) = UnitPowerFlux.Zero

        ''' <summary>The cooling load typed in, over the whole floor: unit load x area.</summary>
        Public ReadOnly Property ManualCoolingLossTotal As Measure(Of UnitPower)
            Get
                Return ManualUnitCoolingLoss * Area
            End Get
        End Property

        ''' <summary>The heat supplied by other means than the floor, as worked out or typed in.</summary>
        Public Property SupplementalHeat As Measure(Of UnitPower) = UnitPower.Zero

        ''' <summary>The cooling supplied by other means than the floor.</summary>
        Public Property Cooling_Supplemental As Measure(Of UnitPower) = UnitPower.Zero

        ''' <summary>Whether the supplemental heat is worked out (True) or typed in.</summary>
        Public Property AutoSupplementalHeat As Boolean = True

        ''' <summary>The back loss as a percentage of the panel's output, when set by hand.</summary>
        Public Property BacklossPercent As Double

        ''' <summary>The floor covering over the radiant panel (bare floor, R-0, unless set).</summary>
        Public Property FloorCovering As Global.Belderio.HeatLoss.BuildingConstruction
            Get
                If m_FloorCovering Is Nothing Then m_FloorCovering = New Global.Belderio.HeatLoss.BuildingRv("Bare floor", 0 * UnitRValue.R)
                Return m_FloorCovering
            End Get
            Set(value As Global.Belderio.HeatLoss.BuildingConstruction)
                m_FloorCovering = value
            End Set
        End Property
        Private m_FloorCovering As Global.Belderio.HeatLoss.BuildingConstruction
#End Region

        ''' <summary>The kind of level the area is on (from its floorplan).</summary>
        Public ReadOnly Property StructureType As FloorplanStructureType
            Get
                If Floorplan Is Nothing Then Return FloorplanStructureType.Floating
                Return Floorplan.StructureType
            End Get
        End Property

        ''' <summary>
        ''' Moves the area to the given floorplan (off the one it was on). A new area goes into the
        ''' level's default zone (made when the document has no zone of that number), and a floor
        ''' panel with no structure yet takes the project's default panel of that level.
        ''' </summary>
        Public Sub SetFloorplan(ByVal floorplan As FloorplanDrawing)
            If ParentDrawing Is floorplan Then Return
            If ParentDrawing IsNot Nothing Then ParentDrawing.Entities.Remove(Me)
            If floorplan Is Nothing Then Return
            floorplan.Entities.Add(Me)
            If m_Zone Is Nothing AndAlso Document IsNot Nothing Then
                Dim number = floorplan.DefaultZoneNumber
                m_Zone = Document.Zones.FirstOrDefault(Function(z) z.Number = number)
                If m_Zone Is Nothing Then
                    m_Zone = New Zone("Zone " & number) With {.Number = number}
                    Document.Zones.Add(m_Zone)
                End If
            End If
            If FloorRadiantPanel.RadiantPanel.PanelStructure Is Nothing Then FloorRadiantPanel.ResetToDefaults()
        End Sub

    End Class

    ''' <summary>A room of a quick design: its floor area, height, and the areas and lengths of its outside surfaces.</summary>
    <Serializable()>
    Public Class QuickDesignArea
        Inherits QuickDesignAreaBase

#Region "Fields"
        Private m_Height As Double = 96
        Private m_ExposedWallLength As Double
        Private m_WindowArea As Double
        Private m_DoorArea As Double
        Private m_SkylightArea As Double
        Private m_HeatingTypeID As String = HeatingType.Radiant.ID
#End Region



        ''' <summary>The room's ceiling height.</summary>
        Public Property Height As Measure(Of UnitLength)
            Get
                Return m_Height * UnitLength.Inches
            End Get
            Set(value As Measure(Of UnitLength))
                m_Height = value.ConvertTo(UnitLength.Inches)
            End Set
        End Property

        ''' <summary>The length of the room's outside walls.</summary>
        Public Property ExposedWallLength As Measure(Of UnitLength)
            Get
                Return m_ExposedWallLength * UnitLength.Feet
            End Get
            Set(value As Measure(Of UnitLength))
                m_ExposedWallLength = value.ConvertTo(UnitLength.Feet)
            End Set
        End Property

        ''' <summary>The room's window area.</summary>
        Public Property WindowArea As Measure(Of UnitArea)
            Get
                Return m_WindowArea * UnitArea.Feet2
            End Get
            Set(value As Measure(Of UnitArea))
                m_WindowArea = value.ConvertTo(UnitArea.Feet2)
            End Set
        End Property

        ''' <summary>The room's outside door area.</summary>
        Public Property DoorArea As Measure(Of UnitArea)
            Get
                Return m_DoorArea * UnitArea.Feet2
            End Get
            Set(value As Measure(Of UnitArea))
                m_DoorArea = value.ConvertTo(UnitArea.Feet2)
            End Set
        End Property

        ''' <summary>The room's skylight area.</summary>
        Public Property SkylightArea As Measure(Of UnitArea)
            Get
                Return m_SkylightArea * UnitArea.Feet2
            End Get
            Set(value As Measure(Of UnitArea))
                m_SkylightArea = value.ConvertTo(UnitArea.Feet2)
            End Set
        End Property

        ''' <summary>The gross area of the outside walls: their length times the room's height.</summary>
        Public ReadOnly Property AboveGradeExposedWallArea As Measure(Of UnitArea)
            Get
                Return New Measure(Of UnitArea)(ExposedWallLength.RawValue * Height.RawValue, UnitArea.Meters2)
            End Get
        End Property

        ''' <summary>How the room is heated.</summary>
        Public Property HeatingType As HeatingType
            Get
                Return HeatingType.FromID(m_HeatingTypeID)
            End Get
            Set(value As HeatingType)
                m_HeatingTypeID = If(value Is Nothing, Nothing, value.ID)
            End Set
        End Property

        ''' <summary>True when the room is heated by radiant floor tubing.</summary>
        Public ReadOnly Property IsFloorHeated As Boolean
            Get
                Return IsHeated AndAlso m_HeatingTypeID = HeatingType.Radiant.ID
            End Get
        End Property

    End Class

    ''' <summary>A snow melt area of a quick design: known by its typed-in size.</summary>
    <Serializable()>
    Public Class QuickSnowMeltArea
        Inherits QuickDesignAreaBase
    End Class

    ''' <summary>The quick design rooms of a floorplan.</summary>
    Public Class QuickDesignAreaCollection
        Inherits Collection(Of QuickDesignArea)

        ''' <summary>Makes a list of the given areas.</summary>
        Public Sub New(ByVal areas As IEnumerable(Of QuickDesignArea))
            For Each a In areas
                Add(a)
            Next
        End Sub

        ''' <summary>The sum of the areas.</summary>
        Public ReadOnly Property TotalArea As Measure(Of UnitArea)
            Get
                Dim total As Measure(Of UnitArea) = UnitArea.Zero
                For Each a In Me
                    total = total + a.Area
                Next
                Return total
            End Get
        End Property

    End Class

End Namespace

Namespace Belderio.CAD.Document

    ''' <summary>
    ''' A manifold of a quick design: not drawn, known to the document's quick design settings. Its
    ''' ManifoldID names the manifold location the quick design's circuits run from.
    ''' </summary>
    <Serializable()>
    Public Class QuickDesignManifold
        Inherits Manifold

        Private m_Document As CADDocument
        Private m_ManifoldID As String = ""

        ''' <summary>Makes a quick design manifold of the document.</summary>
        Public Sub New(ByVal document As CADDocument)
            m_Document = document
        End Sub

        ''' <summary>The document the manifold belongs to.</summary>
        Public Overrides ReadOnly Property Document As CADDocument
            Get
                Return m_Document
            End Get
        End Property

        ''' <summary>The manifold location the quick design's circuits name.</summary>
        Public Property ManifoldID As String
            Get
                Return m_ManifoldID
            End Get
            Set(value As String)
                m_ManifoldID = value
            End Set
        End Property

    End Class

    ''' <summary>The settings of a quick design: its manifolds and water temperatures.</summary>
    <Serializable()>
    Public Class QuickDesignSettings

        Private ReadOnly m_Manifolds As New ManifoldCollection
        Private ReadOnly m_WaterTemps As WaterTempSupplyCollection
        Private m_WaterTempsLocked As Boolean

        ''' <summary>Makes the quick design settings of a document.</summary>
        Public Sub New(ByVal document As CADDocument)
            m_WaterTemps = New WaterTempSupplyCollection(document)
        End Sub

        ''' <summary>The quick design's manifolds.</summary>
        Public ReadOnly Property Manifolds As ManifoldCollection
            Get
                Return m_Manifolds
            End Get
        End Property

        ''' <summary>The quick design's water temperature supplies.</summary>
        Public ReadOnly Property WaterTemps As WaterTempSupplyCollection
            Get
                Return m_WaterTemps
            End Get
        End Property

        ''' <summary>True when the user has set the water temperatures by hand.</summary>
        Public Property WaterTempsLocked As Boolean
            Get
                Return m_WaterTempsLocked
            End Get
            Set(value As Boolean)
                m_WaterTempsLocked = value
            End Set
        End Property

    End Class

    ''' <summary>A list of drawings (floorplans ...).</summary>
    Public Class DrawingCollection
        Inherits Collection(Of CADDrawing)

        ''' <summary>Makes an empty list.</summary>
        Public Sub New()
        End Sub

        ''' <summary>Makes a list of the given drawings.</summary>
        Public Sub New(ByVal drawings As IEnumerable)
            For Each d As CADDrawing In drawings
                Add(d)
            Next
        End Sub

    End Class

    ''' <summary>A list of snow melt areas.</summary>
    Public Class SnowMeltAreaCollection
        Inherits Collection(Of SnowMeltArea)

        ''' <summary>Makes a list of the given areas.</summary>
        Public Sub New(ByVal areas As IEnumerable(Of SnowMeltArea))
            For Each a In areas
                Add(a)
            Next
        End Sub

        ''' <summary>The sum of the areas.</summary>
        Public ReadOnly Property TotalArea As Measure(Of UnitArea)
            Get
                Dim total As Measure(Of UnitArea) = UnitArea.Zero
                For Each a In Me
                    total = total + a.Area
                Next
                Return total
            End Get
        End Property

    End Class

End Namespace
