Imports System.Collections.ObjectModel
Imports Belderio.CAD.Document.DrawingEntities
Imports Belderio.HeatLoss
Imports Belderio.Units

Namespace Belderio.CAD.Document.GenericHeatlossSurfaces

    ''' <summary>
    ''' A window of a typed-in wall. With no construction of its own it has the document's default
    ''' window construction.
    ''' </summary>
    <Serializable()>
    Public Class GenericWindow

        Private m_Parent As GenericWall
        Private m_Width As Double
        Private m_Height As Double
        Private m_Construction As BuildingConstruction

        ''' <summary>Makes a window of the given size in a wall.</summary>
        Public Sub New(ByVal parent As GenericWall, ByVal width As Measure(Of UnitLength), ByVal height As Measure(Of UnitLength))
            m_Parent = parent
            m_Width = width.ConvertTo(UnitLength.Inches)
            m_Height = height.ConvertTo(UnitLength.Inches)
        End Sub

        ''' <summary>The wall the window is in.</summary>
        Public ReadOnly Property Parent As GenericWall
            Get
                Return m_Parent
            End Get
        End Property

        ''' <summary>The window's area: width times height.</summary>
        Public ReadOnly Property Area As Measure(Of UnitArea)
            Get
                Return (m_Width * m_Height) * UnitArea.Inches2
            End Get
        End Property

        ''' <summary>The window's construction; the document's default window when none is set.</summary>
        Public Property Construction As BuildingConstruction
            Get
                If m_Construction Is Nothing AndAlso m_Parent IsNot Nothing AndAlso m_Parent.Document IsNot Nothing Then Return m_Parent.Document.ConstructionDefaults.Window
                Return m_Construction
            End Get
            Set(value As BuildingConstruction)
                m_Construction = value
            End Set
        End Property

    End Class

    ''' <summary>
    ''' A wall typed in for a room rather than drawn: its length, height and windows. With no
    ''' construction of its own it has the document's default wall construction.
    ''' </summary>
    <Serializable()>
    Public Class GenericWall

        Private m_Room As Room
        Private m_Length As Double
        Private m_AverageHeight As Double
        Private m_Construction As BuildingConstruction
        Private ReadOnly m_Windows As New List(Of GenericWindow)

        ''' <summary>Makes a wall of the given size for a room.</summary>
        Public Sub New(ByVal room As Room, ByVal length As Measure(Of UnitLength), ByVal averageHeight As Measure(Of UnitLength))
            m_Room = room
            m_Length = length.ConvertTo(UnitLength.Inches)
            m_AverageHeight = averageHeight.ConvertTo(UnitLength.Inches)
        End Sub

        ''' <summary>The document of the wall's room, or Nothing.</summary>
        Public ReadOnly Property Document As CADDocument
            Get
                If m_Room Is Nothing Then Return Nothing
                Return m_Room.Document
            End Get
        End Property

        ''' <summary>The wall's length.</summary>
        Public ReadOnly Property Length As Measure(Of UnitLength)
            Get
                Return m_Length * UnitLength.Inches
            End Get
        End Property

        ''' <summary>The wall's average height.</summary>
        Public ReadOnly Property AverageHeight As Measure(Of UnitLength)
            Get
                Return m_AverageHeight * UnitLength.Inches
            End Get
        End Property

        ''' <summary>The wall's gross area: length times average height.</summary>
        Public ReadOnly Property Area As Measure(Of UnitArea)
            Get
                Return (m_Length * m_AverageHeight) * UnitArea.Inches2
            End Get
        End Property

        ''' <summary>The wall's area less its windows.</summary>
        Public ReadOnly Property NetArea As Measure(Of UnitArea)
            Get
                Dim result = Area
                For Each w In m_Windows
                    result = result - w.Area
                Next
                Return result
            End Get
        End Property

        ''' <summary>The windows in the wall.</summary>
        Public ReadOnly Property Windows As List(Of GenericWindow)
            Get
                Return m_Windows
            End Get
        End Property

        ''' <summary>The wall's construction; the document's default wall when none is set.</summary>
        Public Property Construction As BuildingConstruction
            Get
                If m_Construction Is Nothing AndAlso Document IsNot Nothing Then Return Document.ConstructionDefaults.Wall
                Return m_Construction
            End Get
            Set(value As BuildingConstruction)
                m_Construction = value
            End Set
        End Property

    End Class

    ''' <summary>The typed-in walls of a room.</summary>
    <Serializable()>
    Public Class GenericWallCollection
        Inherits Collection(Of GenericWall)

        ''' <summary>True when any wall has a window.</summary>
        Public Function HasAnyWindows() As Boolean
            Return Me.Any(Function(w) w.Windows.Count > 0)
        End Function

        ''' <summary>Gives every window back the document's default window construction.</summary>
        Public Sub ResetWindowConstructions()
            For Each w In Me
                For Each win In w.Windows
                    win.Construction = Nothing
                Next
            Next
        End Sub

        ''' <summary>Gives every wall back the document's default wall construction.</summary>
        Public Sub ResetConstructions()
            For Each w In Me
                w.Construction = Nothing
            Next
        End Sub

    End Class

End Namespace

Namespace Belderio.CAD.Document.HeatlossSurfaces

    ''' <summary>The surfaces typed in for a room besides those drawn: its extra walls.</summary>
    <Serializable()>
    Public Class AdditionalHeatlossSurfaces

        Private ReadOnly m_Walls As New GenericHeatlossSurfaces.GenericWallCollection

        ''' <summary>The typed-in walls.</summary>
        Public ReadOnly Property Walls As GenericHeatlossSurfaces.GenericWallCollection
            Get
                Return m_Walls
            End Get
        End Property

        ''' <summary>Gives every typed-in wall and window back the document's default constructions.</summary>
        Public Sub ResetConstructionsToDefault()
            m_Walls.ResetConstructions()
            m_Walls.ResetWindowConstructions()
        End Sub

    End Class

End Namespace
