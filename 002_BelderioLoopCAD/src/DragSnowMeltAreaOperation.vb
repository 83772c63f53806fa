Imports Belderio.CAD.Application
Imports Belderio.CAD.Application.Snap
Imports Belderio.CAD.Document
Imports Belderio.CAD.Document.DrawingEntities
Imports Belderio.CAD.Geometry

''' <summary>
''' Places a snow melt area of a given shape: the outline follows the pointer (its reference point
''' on the snapped pointer), and a click puts it on the current floorplan as a snow melt area with
''' snow melt edges along its sides, joined into the edges already there, in one undo step.
''' </summary>
Public Class DragSnowMeltAreaOperation
    Inherits PickSinglePointOperation

#Region "Fields"
    Private ReadOnly m_Shape As Polygon
    Private ReadOnly m_ReferencePoint As PointG
#End Region

    ''' <summary>An operation placing shape (world units) with referencePoint at the pointer.</summary>
    Public Sub New(ByVal shape As Polygon, ByVal referencePoint As PointG)
        m_Shape = shape
        m_ReferencePoint = If(referencePoint, PointG.Origin)
    End Sub

    Public Overrides ReadOnly Property OperationText As String
        Get
            Return "Add Snow Melt Area"
        End Get
    End Property

    Public Overrides Sub Start()
        MyBase.Start()
        RaiseEventInstruction("Click to place the snow melt area.")
    End Sub

    ''' <summary>The ends and lines of the floorplan's snow melt edges.</summary>
    Protected Overrides Sub SetupSnap()
        Dim fp = CurrentFloorplan()
        If fp Is Nothing Then Exit Sub
        For Each e As EdgeBase In fp.SnowMeltEdges
            m_SnapData.SnapPoints.SafeAdd(e.Vector.Point1)
            m_SnapData.SnapPoints.SafeAdd(e.Vector.Point2)
            m_SnapData.SnapVectors.Add(e.Vector)
        Next
    End Sub

    ''' <summary>The outline placed at point.</summary>
    Public Function PlacedShape(ByVal point As PointG) As Polygon
        Dim p = m_Shape.Clone()
        p.Translate(point.X - m_ReferencePoint.X, point.Y - m_ReferencePoint.Y)
        Return p
    End Function

    ''' <summary>The outline at the pointer.</summary>
    Protected Overrides Function GetDragObjects(ByVal point As PointG, ByVal snap As SnapResult) As DragObjectsCollection
        Dim result As New DragObjectsCollection
        If point IsNot Nothing Then result.AddVectors(PlacedShape(point).EdgeVectors, 2, Color.Blue)
        Return result
    End Function

    ''' <summary>A floorplan must be open.</summary>
    Protected Overrides Function ValidatePoint(ByVal point As PointG) As Boolean
        Return point IsNot Nothing AndAlso CurrentFloorplan() IsNot Nothing AndAlso m_Shape IsNot Nothing AndAlso m_Shape.Points.Count > 2
    End Function

    ''' <summary>Puts the area and its edges on the floorplan.</summary>
    Protected Overrides Sub Finish()
        Dim fp = CurrentFloorplan()
        Dim outline = PlacedShape(SelectedPoint)
        App.AW.BeginTransaction(OperationText)
        For Each v As Vector In outline.EdgeVectors
            fp.AddSnowMeltEdge(New EdgeBase(v.Clone()))
        Next
        Dim area As New SnowMeltArea(outline)
        fp.Entities.Add(area)
        ' The area takes the project's snow melt panel, as a drawn room takes its level's panel.
        area.SnowMeltPanel.ResetToDefaults()
        fp.Update()
        App.AW.CommitTransaction()
    End Sub

    Private Shared Function CurrentFloorplan() As FloorplanDrawing
        If App.AW.CurrentDocument Is Nothing Then Return Nothing
        Return App.AW.CurrentDocument.CurrentFloorplan
    End Function

End Class
