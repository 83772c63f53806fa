Imports Belderio.CAD.Document.DrawingEntities
Imports Belderio.CAD.Geometry

Namespace Belderio.CAD.Application

    ''' <summary>
    ''' Places a wall opening (a window or a door): while dragged it follows the pointer, shown as
    ''' its width along the nearest wall; when dropped it goes into that wall there, on the current
    ''' floorplan (a placed one is moved), as one undo step. Dropped with no wall near, it is not placed.
    ''' </summary>
    Public Class OpeningEditor
        Inherits EntityEditor

        Private ReadOnly m_Opening As WallOpening

        ''' <summary>Edits (places) opening.</summary>
        Public Sub New(ByVal opening As WallOpening)
            m_Opening = opening
        End Sub

        ''' <summary>The opening placed.</summary>
        Public ReadOnly Property Opening As WallOpening
            Get
                Return m_Opening
            End Get
        End Property

        ''' <summary>The wall of the current floorplan nearest the pointer, or Nothing.</summary>
        Private Function NearestWall() As Wall
            Dim floorplan = App.AW.CurrentDocument?.CurrentFloorplan
            If floorplan Is Nothing OrElse PointerLocation Is Nothing Then Return Nothing
            Return floorplan.Walls.Where(Function(w) w.Vector IsNot Nothing).OrderBy(Function(w) w.Vector.DistanceToPoint(PointerLocation)).FirstOrDefault()
        End Function

        ''' <summary>The opening drawn as its width along the nearest wall, centred at the pointer's foot on it.</summary>
        Public Overrides Function GetDragEntities() As DragObjectsCollection
            Dim result As New DragObjectsCollection
            Dim w = NearestWall()
            If w Is Nothing OrElse w.Floorplan Is Nothing Then Return result
            Dim len = w.Vector.Length
            If len <= PointG.Tolerance Then Return result
            Dim foot = w.Vector.ClosestPointOnVector(PointerLocation)
            Dim half = w.Floorplan.ConvertToWorld(m_Opening.Width) / 2
            Dim ux = (w.Vector.Point2.X - w.Vector.Point1.X) / len, uy = (w.Vector.Point2.Y - w.Vector.Point1.Y) / len
            result.AddVector(New Vector(New PointG(foot.X - ux * half, foot.Y - uy * half), New PointG(foot.X + ux * half, foot.Y + uy * half)), 3, Color.Blue)
            Return result
        End Function

        ''' <summary>An opening needs a wall to go into.</summary>
        Public Overrides ReadOnly Property IsEditValid As Boolean
            Get
                Return NearestWall() IsNot Nothing
            End Get
        End Property

        ''' <summary>Puts the opening into the nearest wall and onto the floorplan.</summary>
        Public Overrides Sub Apply()
            Dim w = NearestWall()
            If w Is Nothing Then Exit Sub
            ' A placed opening dragged to another spot is moved; a new one is added.
            Dim placed = App.AW.CurrentDocument.CurrentFloorplan.Entities.Contains(m_Opening)
            App.AW.BeginTransaction(If(placed, "Move ", "Add ") & If(TypeOf m_Opening Is Door, "Door", "Window"))
            m_Opening.OpenForWrite()
            m_Opening.ParentWall = w
            m_Opening.OffsetAlongWall = w.Vector.Point1.DistancePointToPoint(w.Vector.ClosestPointOnVector(PointerLocation))
            If Not placed Then App.AW.CurrentDocument.CurrentFloorplan.Entities.Add(m_Opening)
            App.AW.CommitTransaction()
        End Sub

        ''' <summary>Takes the opening out of its wall and the floorplan.</summary>
        Public Overrides Sub Delete()
            m_Opening.Delete()
        End Sub

    End Class

End Namespace
