Imports Belderio.CAD.Document.DrawingEntities
Imports Belderio.CAD.Geometry

Namespace Belderio.CAD.Application

    ''' <summary>
    ''' Turns an entity about a point with one click: the direction from the point to the pointer is
    ''' shown (snapped to the nearest of the given directions when within SnapAngleDegrees), and a left
    ''' click turns the entity (its Rotate(center, angleRadians)) by the angle from the reference direction
    ''' to it, in one undo step.
    ''' </summary>
    Public Class RotateEntitySingleClickOperation
        Inherits DrawingOperationBase

#Region "Fields"
        ''' <summary>How near (degrees) the pointer's direction must be to a snap direction to take it.</summary>
        Public Const SnapAngleDegrees As Double = 7.5
        Private ReadOnly m_Entity As CADEntity
        Private ReadOnly m_Center As PointG
        Private ReadOnly m_ReferenceAngle As Double
        Private ReadOnly m_SnapAngles As New List(Of Double)
        Private m_Pointer As PointG
#End Region

        ''' <summary>
        ''' Turns entity about center. With firstIsReference the first of directions is the entity's
        ''' present direction (the angle is measured from it) and the others are snap directions; else
        ''' the angle is measured from the X axis and all are snap directions.
        ''' </summary>
        Public Sub New(ByVal entity As CADEntity, ByVal center As PointG, ByVal directions As VectorCollection, ByVal firstIsReference As Boolean)
            m_Entity = entity
            m_Center = center
            Dim list = If(directions, New VectorCollection).Cast(Of Vector)().Where(Function(v) v IsNot Nothing AndAlso v.Length > 0).ToList()
            If firstIsReference AndAlso list.Count > 0 Then
                m_ReferenceAngle = list(0).AngleRadians
                list.RemoveAt(0)
            End If
            m_SnapAngles.AddRange(list.Select(Function(v) v.AngleRadians))
        End Sub

        Public Overrides ReadOnly Property OperationText As String
            Get
                Return "Rotate"
            End Get
        End Property

        Public Overrides Sub Start()
            MyBase.Start()
            RaiseEventInstruction("Click to set the direction.")
        End Sub

        ''' <summary>The direction (radians) from the center to p, snapped to the nearest snap direction within SnapAngleDegrees.</summary>
        Public Function DirectionTo(ByVal p As PointG) As Double
            Dim a = Math.Atan2(p.Y - m_Center.Y, p.X - m_Center.X)
            Dim best = a, bestDiff = SnapAngleDegrees * Math.PI / 180
            For Each s In m_SnapAngles
                Dim d = Math.Abs(Math.IEEERemainder(a - s, 2 * Math.PI))
                If d <= bestDiff Then
                    best = s
                    bestDiff = d
                End If
            Next
            Return best
        End Function

        ''' <summary>The turn (radians, counterclockwise) that brings the reference direction to the direction of p.</summary>
        Public Function RotationTo(ByVal p As PointG) As Double
            Return Math.IEEERemainder(DirectionTo(p) - m_ReferenceAngle, 2 * Math.PI)
        End Function

        Public Overrides Sub MouseMove(ByVal button As MouseButtons, ByVal x As Long, ByVal y As Long, ByVal wx As Double, ByVal wy As Double)
            m_Pointer = New PointG(wx, wy)
            RefreshWorkspace()
        End Sub

        Public Overrides Sub MouseDown(ByVal button As MouseButtons, ByVal x As Long, ByVal y As Long, ByVal wx As Double, ByVal wy As Double)
            If button <> MouseButtons.Left Then Exit Sub
            Dim p As New PointG(wx, wy)
            If p.DistancePointToPoint(m_Center) <= PointG.Tolerance Then Exit Sub
            Dim turn = RotationTo(p)
            App.AW.BeginTransaction(OperationText)
            m_Entity.OpenForWrite()
            CObj(m_Entity).Rotate(m_Center, turn)
            App.AW.CommitTransaction()
            RaiseEventDone()
        End Sub

        ''' <summary>The line from the center in the chosen direction, as long as the pointer is far.</summary>
        Public Overrides Sub Paint(ByVal renderer As ViewRenderer)
            If m_Pointer Is Nothing Then Exit Sub
            Dim a = DirectionTo(m_Pointer)
            Dim l = m_Center.DistancePointToPoint(m_Pointer)
            renderer.SetPen(Color.Blue, 1)
            renderer.DrawVector(New Vector(m_Center.X, m_Center.Y, m_Center.X + l * Math.Cos(a), m_Center.Y + l * Math.Sin(a)))
        End Sub

    End Class

End Namespace
