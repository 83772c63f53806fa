Namespace Belderio.CAD.Geometry

    ''' <summary>
    ''' The run of a pipe or duct through its control points (in space). Each kind of path
    ''' says how it runs between the points by turning itself into a polyline (Tesselate).
    ''' </summary>
    <Serializable()>
    Public MustInherit Class PathBase

#Region "Fields"
        ''' <summary>Distance within which a ray counts as meeting the path.</summary>
        Public Const HitTolerance As Double = 1.0
        Private m_ControlPoints As PointCollection
#End Region

#Region "Constructors"
        ''' <summary>A path through the given control points (the point references are kept).</summary>
        Protected Sub New(ByVal controlPoints As IEnumerable(Of PointG))
            m_ControlPoints = New PointCollection
            If controlPoints IsNot Nothing Then m_ControlPoints.AddPoints(controlPoints)
        End Sub
#End Region

#Region "Properties"
        ''' <summary>The points the path is defined by.</summary>
        Public Property ControlPoints As PointCollection
            Get
                Return m_ControlPoints
            End Get
            Set(ByVal value As PointCollection)
                m_ControlPoints = value
            End Set
        End Property

        ''' <summary>The first control point.</summary>
        Public ReadOnly Property StartPoint As PointG
            Get
                Return m_ControlPoints.FirstPoint
            End Get
        End Property

        ''' <summary>The last control point.</summary>
        Public ReadOnly Property EndPoint As PointG
            Get
                Return m_ControlPoints.LastPoint
            End Get
        End Property

        ''' <summary>The plan length of the tesselated path.</summary>
        Public ReadOnly Property ApproximateLength As Double
            Get
                Return Tesselate.Length
            End Get
        End Property
#End Region

#Region "Methods"
        ''' <summary>The path as a polyline (points in space).</summary>
        Public MustOverride Function Tesselate() As Polyline

        ''' <summary>Turns the path round: the control points run the other way.</summary>
        Public Sub Reverse()
            m_ControlPoints.ReverseOrder()
        End Sub

        ''' <summary>The point a plan distance along the path from its start (the end when past it).</summary>
        Public Function PointAlongPath(ByVal distance As Double) As PointG
            Return PerpendicularPointAt(distance, 0)
        End Function

        ''' <summary>The point a plan distance along the path, moved sideways by offset (positive to the left).</summary>
        Public Function PerpendicularPointAt(ByVal distance As Double, ByVal offset As Double) As PointG
            Dim run As Double = 0
            Dim last As Vector = Nothing
            For Each v As Vector In Tesselate.Vectors
                If v.IsZeroLength Then Continue For
                last = v
                If run + v.Length >= distance Then
                    Dim t As Double = (distance - run) / v.Length
                    Dim p As New PointG(v.X1 + t * v.DeltaX, v.Y1 + t * v.DeltaY, v.Point1.Z + t * v.DeltaZ)
                    Return p.OffsetPolar(offset, v.AngleRadians + Math.PI / 2)
                End If
                run += v.Length
            Next
            If last Is Nothing Then Return If(StartPoint Is Nothing, Nothing, StartPoint.Clone)
            Return last.Point2.OffsetPolar(offset, last.AngleRadians + Math.PI / 2)
        End Function

        ''' <summary>
        ''' The first point, going along the ray from its Point1, where the ray passes within
        ''' HitTolerance of the path in space; Nothing when it does not.
        ''' </summary>
        Public Function FirstIntersectPoint3D(ByVal ray As Vector) As PointG
            Dim best As PointG = Nothing, bestT As Double = Double.MaxValue
            For Each v As Vector In Tesselate.Vectors
                Dim s As Double, t As Double
                ClosestParameters(ray, v, s, t)
                Dim onRay As New PointG(ray.X1 + s * ray.DeltaX, ray.Y1 + s * ray.DeltaY, ray.Point1.Z + s * ray.DeltaZ)
                Dim onPath As New PointG(v.X1 + t * v.DeltaX, v.Y1 + t * v.DeltaY, v.Point1.Z + t * v.DeltaZ)
                If onRay.DistancePointToPoint3D(onPath) <= HitTolerance AndAlso s < bestT Then
                    bestT = s
                    best = onPath
                End If
            Next
            Return best
        End Function

        ''' <summary>Parameters (0 to 1) of the closest points of two segments in space.</summary>
        Private Shared Sub ClosestParameters(ByVal a As Vector, ByVal b As Vector, ByRef s As Double, ByRef t As Double)
            Dim ux As Double = a.DeltaX, uy As Double = a.DeltaY, uz As Double = a.DeltaZ
            Dim vx As Double = b.DeltaX, vy As Double = b.DeltaY, vz As Double = b.DeltaZ
            Dim wx As Double = a.X1 - b.X1, wy As Double = a.Y1 - b.Y1, wz As Double = a.Point1.Z - b.Point1.Z
            Dim aa As Double = ux * ux + uy * uy + uz * uz, bb As Double = ux * vx + uy * vy + uz * vz
            Dim cc As Double = vx * vx + vy * vy + vz * vz, dd As Double = ux * wx + uy * wy + uz * wz
            Dim ee As Double = vx * wx + vy * wy + vz * wz
            Dim den As Double = aa * cc - bb * bb
            s = If(den > 0.000000001, (bb * ee - cc * dd) / den, 0)
            s = Math.Max(0.0, Math.Min(1.0, s))
            t = If(cc > 0, (bb * s + ee) / cc, 0)
            If t < 0 OrElse t > 1 Then
                t = Math.Max(0.0, Math.Min(1.0, t))
                s = If(aa > 0, Math.Max(0.0, Math.Min(1.0, (bb * t - dd) / aa)), 0)
            End If
        End Sub

        ''' <summary>The control points as text, one to a line with multiLine, else joined by semicolons.</summary>
        Public Function Text3D(Optional ByVal multiLine As Boolean = False) As String
            Return String.Join(If(multiLine, Environment.NewLine, "; "), m_ControlPoints.Select(Function(p) p.Text3D))
        End Function
#End Region

    End Class

    ''' <summary>A path that runs straight from each control point to the next (rigid pipe).</summary>
    <Serializable()>
    Public Class PolylinePath
        Inherits PathBase

        ''' <summary>A straight-run path through the given control points.</summary>
        Public Sub New(ByVal controlPoints As IEnumerable(Of PointG))
            MyBase.New(controlPoints)
        End Sub

        ''' <summary>The control points as a polyline.</summary>
        Public Overrides Function Tesselate() As Polyline
            Return New Polyline(ControlPoints)
        End Function
    End Class

End Namespace
