Imports Belderio.HeatLoss
Imports Belderio.Units

Namespace Belderio.CAD.Document.Building

    ''' <summary>
    ''' The constructions new walls, windows, doors, roofs, skylights and floors get, and the joist
    ''' spacing of new floors. New defaults carry common R values: 2x4 wall with batts R-13, double
    ''' glazing R-2, insulated door R-2.5, attic R-38, skylight R-1.6, floor over unheated space R-19,
    ''' basement wall R-10. A quick design area's own set follows the project's for every
    ''' construction it has not been given.
    ''' </summary>
    <Serializable()>
    Public Class ConstructionDefaults
        Inherits CADObjectBase

#Region "Fields"
        Private m_Document As CADDocument
        Private m_Wall As BuildingConstruction = New BuildingConstruction("Wall", 13 * UnitRValue.R)
        Private m_Window As BuildingConstruction = New BuildingConstruction("Window", 2 * UnitRValue.R)
        Private m_Door As BuildingConstruction = New BuildingConstruction("Door", 2.5 * UnitRValue.R)
        Private m_Roof As BuildingConstruction = New BuildingConstruction("Roof", 38 * UnitRValue.R)
        Private m_Skylight As BuildingConstruction = New BuildingConstruction("Skylight", 1.6 * UnitRValue.R)
        Private m_UnheatedFloor As BuildingConstruction = New BuildingConstruction("Floor over unheated space", 19 * UnitRValue.R)
        Private m_BasementWall As BuildingConstruction = New BuildingConstruction("Basement wall", 10 * UnitRValue.R)
        Private m_JoistSpacing As Double = 16
        Private m_Area As QuickDesignAreaBase
#End Region

        ''' <summary>Makes a project's defaults, with the common constructions.</summary>
        Public Sub New()
        End Sub

        ''' <summary>
        ''' Makes the constructions of one quick design area: none of its own at first, so each
        ''' follows the project's default until set.
        ''' </summary>
        Public Sub New(ByVal area As QuickDesignAreaBase)
            m_Area = area
            m_Wall = Nothing
            m_Window = Nothing
            m_Door = Nothing
            m_Roof = Nothing
            m_Skylight = Nothing
            m_UnheatedFloor = Nothing
            m_BasementWall = Nothing
        End Sub

        ' The project's defaults an area's constructions fall back to, or Nothing.
        Private ReadOnly Property Fallback As ConstructionDefaults
            Get
                If m_Area Is Nothing OrElse m_Area.Document Is Nothing Then Return Nothing
                Return m_Area.Document.ConstructionDefaults
            End Get
        End Property

        ''' <summary>The document these defaults belong to, or Nothing.</summary>
        Public Overrides ReadOnly Property Document As CADDocument
            Get
                Return m_Document
            End Get
        End Property

        ''' <summary>Puts these defaults in a document.</summary>
        Friend Sub AttachDocument(ByVal document As CADDocument)
            m_Document = document
        End Sub

#Region "Constructions"
        ''' <summary>The construction of new above-grade walls.</summary>
        Public Property Wall As BuildingConstruction
            Get
                If m_Wall Is Nothing AndAlso Fallback IsNot Nothing Then Return Fallback.Wall
                Return m_Wall
            End Get
            Set(value As BuildingConstruction)
                m_Wall = value
            End Set
        End Property

        ''' <summary>The construction of new windows.</summary>
        Public Property Window As BuildingConstruction
            Get
                If m_Window Is Nothing AndAlso Fallback IsNot Nothing Then Return Fallback.Window
                Return m_Window
            End Get
            Set(value As BuildingConstruction)
                m_Window = value
            End Set
        End Property

        ''' <summary>The construction of new doors.</summary>
        Public Property Door As BuildingConstruction
            Get
                If m_Door Is Nothing AndAlso Fallback IsNot Nothing Then Return Fallback.Door
                Return m_Door
            End Get
            Set(value As BuildingConstruction)
                m_Door = value
            End Set
        End Property

        ''' <summary>The construction of new roofs and ceilings under them.</summary>
        Public Property Roof As BuildingConstruction
            Get
                If m_Roof Is Nothing AndAlso Fallback IsNot Nothing Then Return Fallback.Roof
                Return m_Roof
            End Get
            Set(value As BuildingConstruction)
                m_Roof = value
            End Set
        End Property

        ''' <summary>The construction of new skylights.</summary>
        Public Property Skylight As BuildingConstruction
            Get
                If m_Skylight Is Nothing AndAlso Fallback IsNot Nothing Then Return Fallback.Skylight
                Return m_Skylight
            End Get
            Set(value As BuildingConstruction)
                m_Skylight = value
            End Set
        End Property

        ''' <summary>The construction of new floors over unheated space.</summary>
        Public Property UnheatedFloor As BuildingConstruction
            Get
                If m_UnheatedFloor Is Nothing AndAlso Fallback IsNot Nothing Then Return Fallback.UnheatedFloor
                Return m_UnheatedFloor
            End Get
            Set(value As BuildingConstruction)
                m_UnheatedFloor = value
            End Set
        End Property

        ''' <summary>The construction of new basement walls.</summary>
        Public Property BasementWall As BuildingConstruction
            Get
                If m_BasementWall Is Nothing AndAlso Fallback IsNot Nothing Then Return Fallback.BasementWall
                Return m_BasementWall
            End Get
            Set(value As BuildingConstruction)
                m_BasementWall = value
            End Set
        End Property

        ''' <summary>The spacing of floor joists.</summary>
        Public Property JoistSpacing As Measure(Of UnitLength)
            Get
                Return m_JoistSpacing * UnitLength.Inches
            End Get
            Set(value As Measure(Of UnitLength))
                m_JoistSpacing = value.ConvertTo(UnitLength.Inches)
            End Set
        End Property
#End Region

        ''' <summary>A copy with its own constructions, in no document.</summary>
        Public Function Clone() As ConstructionDefaults
            Dim c = DirectCast(MemberwiseClone(), ConstructionDefaults)
            c.m_Document = Nothing
            c.m_Wall = m_Wall.Clone()
            c.m_Window = m_Window.Clone()
            c.m_Door = m_Door.Clone()
            c.m_Roof = m_Roof.Clone()
            c.m_Skylight = m_Skylight.Clone()
            c.m_UnheatedFloor = m_UnheatedFloor.Clone()
            c.m_BasementWall = m_BasementWall.Clone()
            CloneFoundations(c)
            Return c
        End Function

        ''' <summary>
        ''' Whether writing the copy's state into these defaults (RestoreState) changes them; a
        ''' construction of another kind is written into the defaults' own, which keeps its kind,
        ''' and a Manual J basement wall so written gets the construction number of its R value, as
        ''' the Manual J check gives it after the write.
        ''' </summary>
        Public Function IsChangedBy(ByVal copy As ConstructionDefaults) As Boolean
            Dim written = Clone()
            written.RestoreState(copy.SaveState)
            HeatLoss.ManualJ.ConstructionData.Assemblies.BasementWalls.BasementWalls.Validate(written.BasementWall)
            Return Not written.SaveState.IsEqualTo(SaveState)
        End Function

    End Class

End Namespace
