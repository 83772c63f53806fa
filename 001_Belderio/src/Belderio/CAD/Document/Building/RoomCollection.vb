Imports System.Collections.ObjectModel
Imports Belderio.CAD.Document.DrawingEntities
Imports Belderio.CAD.Geometry
Imports Belderio.Units

Namespace Belderio.CAD.Document.Building

    ''' <summary>A list of rooms, with their totals.</summary>
    <Serializable()>
    Public Class RoomCollection
        Inherits Collection(Of Room)

        ''' <summary>Makes an empty list.</summary>
        Public Sub New()
        End Sub

        ''' <summary>Makes a list of the given rooms.</summary>
        Public Sub New(ByVal rooms As IEnumerable(Of Room))
            For Each r In rooms
                Add(r)
            Next
        End Sub

        ''' <summary>Makes a list of the rooms among the entities (a selection).</summary>
        Public Sub New(ByVal entities As EntityCollection)
            Me.New(entities.OfType(Of Room)())
        End Sub

        ''' <summary>The rooms' heat loss summaries added together.</summary>
        Public Function GetHeatlossSummary() As Global.Belderio.HeatLoss.HeatlossSummary
            Dim hs As New Global.Belderio.HeatLoss.HeatlossSummary
            For Each r In Me
                hs.Add(r.GetHeatlossSummary())
            Next
            Return hs
        End Function

        ''' <summary>The sum of the rooms' interior areas.</summary>
        Public ReadOnly Property TotalArea As Measure(Of UnitArea)
            Get
                Dim total As Measure(Of UnitArea) = UnitArea.Zero
                For Each r In Me
                    total = total + r.InteriorArea
                Next
                Return total
            End Get
        End Property

        ''' <summary>The sum of the rooms' gross areas.</summary>
        Public ReadOnly Property TotalGrossArea As Measure(Of UnitArea)
            Get
                Dim total As Measure(Of UnitArea) = UnitArea.Zero
                For Each r In Me
                    total = total + r.GrossArea
                Next
                Return total
            End Get
        End Property

        ''' <summary>The sum of the rooms' volumes.</summary>
        Public ReadOnly Property TotalVolume As Measure(Of UnitVolume)
            Get
                Dim total As Measure(Of UnitVolume) = UnitVolume.Zero
                For Each r In Me
                    total = total + r.Volume
                Next
                Return total
            End Get
        End Property

        ''' <summary>The heated rooms.</summary>
        Public ReadOnly Property HeatedRooms As RoomCollection
            Get
                Return New RoomCollection(Me.Where(Function(r) r.IsHeated))
            End Get
        End Property

        ''' <summary>The cooled rooms.</summary>
        Public ReadOnly Property CooledRooms As RoomCollection
            Get
                Return New RoomCollection(Me.Where(Function(r) r.IsCooled))
            End Get
        End Property

        ''' <summary>The names of the rooms, joined with commas.</summary>
        Public ReadOnly Property Names As String
            Get
                Return String.Join(", ", Me.Select(Function(r) r.Name))
            End Get
        End Property

        ''' <summary>Sorts the rooms by name.</summary>
        Public Sub SortByName()
            DirectCast(Me.Items, List(Of Room)).Sort(Function(a, b) String.Compare(a.Name, b.Name, StringComparison.CurrentCultureIgnoreCase))
        End Sub

        ''' <summary>A new list of the rooms sorted by name.</summary>
        Public Function SortedByName() As RoomCollection
            Dim result As New RoomCollection(Me)
            result.SortByName()
            Return result
        End Function

        ''' <summary>The room with the given name (ignoring case), or Nothing.</summary>
        Public Function FindRoom(ByVal name As String) As Room
            Return Me.FirstOrDefault(Function(r) String.Equals(r.Name, name, StringComparison.CurrentCultureIgnoreCase))
        End Function

        ''' <summary>The room with the given ID, or Nothing.</summary>
        Public Function GetByID(ByVal id As Guid) As Room
            Return Me.FirstOrDefault(Function(r) r.ID = id)
        End Function

        ''' <summary>The first room whose outline holds the point (world coordinates), or Nothing.</summary>
        Public Function FindRoomAtPoint(ByVal p As PointG) As Room
            Return Me.FirstOrDefault(Function(r) r.IsPointInside(p))
        End Function

    End Class

End Namespace
