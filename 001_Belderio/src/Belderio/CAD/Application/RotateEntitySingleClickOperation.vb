Imports System.Drawing.Drawing2D
Imports Belderio.CAD.Document
Imports Belderio.CAD.Document.DrawingEntities
Imports Belderio.CAD.Geometry
Imports Belderio.CAD.Application.Snap

Namespace Belderio.CAD.Application

    ''' <summary>
    ''' Turns an entity about a point with one click: the entity's outline (its drawing vectors)
    ''' turns so that its first line points from the pivot toward the pointer; the click turns the
    ''' entity by that angle, in one undo step.
    ''' </summary>
    Public Class RotateEntitySingleClickOperation
        Inherits PickSinglePointOperation

#Region "Fields"
        Private ReadOnly m_Entity As CADEntity
        Private ReadOnly m_Pivot As PointG
        Private ReadOnly m_DrawingVectors As VectorCollection
#End Region

        ''' <summary>Turns entity about pivot; drawingVectors are the lines shown turning with the pointer.</summary>
        Public Sub New(ByVal entity As CADEntity, ByVal pivot As PointG, ByVal drawingVectors As VectorCollection)
            m_Entity = entity
            m_Pivot = If(pivot, New PointG(0, 0))
            m_DrawingVectors = If(drawingVectors, New VectorCollection)
        End Sub

        Public Overrides ReadOnly Property OperationText As String
            Get
                Return "Rotate"
            End Get
        End Property

        Public Overrides Sub Start()
            MyBase.Start()
            RaiseEventInstruction("Pick the direction to turn to.")
        End Sub

        ''' <summary>The turn (radians, counterclockwise) that makes the first drawing line point from the pivot to point.</summary>
        Public Function RotationAngle(ByVal point As PointG) As Double
            If point Is Nothing Then Return 0
            Dim target = Math.Atan2(point.Y - m_Pivot.Y, point.X - m_Pivot.X)
            Dim current = If(m_DrawingVectors.Count > 0 AndAlso Not m_DrawingVectors(0).IsZeroLength, m_DrawingVectors(0).AngleRadians, 0.0)
            Return target - current
        End Function

        ''' <summary>The matrix turning by angle (radians) about the pivot.</summary>
        Private Function RotationMatrix(ByVal angle As Double) As Matrix
            Dim m As New Matrix
            m.RotateAt(CSng(angle * 180 / Math.PI), New PointF(CSng(m_Pivot.X), CSng(m_Pivot.Y)))
            Return m
        End Function

        Protected Overrides Function GetDragObjects(ByVal point As PointG, ByVal snap As SnapResult) As DragObjectsCollection
            Dim result As New DragObjectsCollection
            Using m = RotationMatrix(RotationAngle(point))
                For Each v As Vector In m_DrawingVectors
                    Dim turned = v.Clone()
                    turned.Translate(m)
                    result.AddVector(turned, 1, Color.Blue)
                Next
            End Using
            If point IsNot Nothing Then result.AddVector(New Vector(m_Pivot.Clone(), point.Clone()), 1, Color.Gray)
            Return result
        End Function

        Protected Overrides Sub Finish()
            If m_Entity Is Nothing OrElse SelectedPoint Is Nothing Then Exit Sub
            Dim angle = RotationAngle(SelectedPoint)
            App.AW.BeginTransaction("Rotate")
            m_Entity.OpenForWrite()
            Using m = RotationMatrix(angle)
                m_Entity.Transform(m)
            End Using
            Dim manifold = TryCast(m_Entity, Manifold)
            If manifold IsNot Nothing Then manifold.Rotation += angle
            App.AW.CommitTransaction()
        End Sub

    End Class

    ''' <summary>Turns a circuit area (or another drawn area) about a point with one click; its outline shows the turn.</summary>
    Public Class RotateRoomObjectOperation
        Inherits RotateEntitySingleClickOperation

        Public Sub New(ByVal area As CircuitArea, ByVal pivot As PointG)
            MyBase.New(area, pivot, If(area IsNot Nothing AndAlso area.Polygon IsNot Nothing, area.Polygon.EdgeVectors, New VectorCollection))
        End Sub

    End Class

End Namespace
