Namespace Belderio.CAD.Geometry

    ''' <summary>
    ''' A circular arc: a centre, a radius, a start angle and a sweep, both in degrees,
    ''' counter-clockwise when the sweep is positive.
    ''' </summary>
    <Serializable()>
    Public Class Arc

#Region "Fields"
        Private m_Center As PointG
        Private m_Radius As Double
        Private m_StartAngle As Double
        Private m_SweepAngle As Double
#End Region

#Region "Constructors"
        ''' <summary>An empty arc at the origin.</summary>
        Public Sub New()
            m_Center = New PointG
        End Sub

        ''' <summary>An arc from its centre, radius, start angle and sweep (degrees).</summary>
        Public Sub New(ByVal center As PointG, ByVal radius As Double, ByVal startAngleDegrees As Double, ByVal sweepAngleDegrees As Double)
            m_Center = center
            m_Radius = radius
            m_StartAngle = startAngleDegrees
            m_SweepAngle = sweepAngleDegrees
        End Sub
#End Region

#Region "Properties"
        ''' <summary>The centre.</summary>
        Public Property Center As PointG
            Get
                Return m_Center
            End Get
            Set(ByVal value As PointG)
                m_Center = value
            End Set
        End Property

        ''' <summary>The radius.</summary>
        Public Property Radius As Double
            Get
                Return m_Radius
            End Get
            Set(ByVal value As Double)
                m_Radius = value
            End Set
        End Property

        ''' <summary>The start angle in degrees.</summary>
        Public Property StartAngle As Double
            Get
                Return m_StartAngle
            End Get
            Set(ByVal value As Double)
                m_StartAngle = value
            End Set
        End Property

        ''' <summary>The sweep in degrees, positive counter-clockwise.</summary>
        Public Property SweepAngleDegrees As Double
            Get
                Return m_SweepAngle
            End Get
            Set(ByVal value As Double)
                m_SweepAngle = value
            End Set
        End Property

        ''' <summary>The length along the arc.</summary>
        Public ReadOnly Property Length As Double
            Get
                Return Math.Abs(m_SweepAngle) * Math.PI / 180.0 * m_Radius
            End Get
        End Property

        ''' <summary>The point where the arc starts.</summary>
        Public ReadOnly Property StartPoint As PointG
            Get
                Return PointAtAngle(m_StartAngle)
            End Get
        End Property

        ''' <summary>The point where the arc ends.</summary>
        Public ReadOnly Property EndPoint As PointG
            Get
                Return PointAtAngle(m_StartAngle + m_SweepAngle)
            End Get
        End Property

        ''' <summary>The point halfway along the arc.</summary>
        Public ReadOnly Property MidPoint As PointG
            Get
                Return PointAtAngle(m_StartAngle + m_SweepAngle / 2)
            End Get
        End Property

        ''' <summary>Start point X.</summary>
        Public ReadOnly Property X1 As Double
            Get
                Return StartPoint.X
            End Get
        End Property

        ''' <summary>Start point Y.</summary>
        Public ReadOnly Property Y1 As Double
            Get
                Return StartPoint.Y
            End Get
        End Property

        ''' <summary>End point X.</summary>
        Public ReadOnly Property X2 As Double
            Get
                Return EndPoint.X
            End Get
        End Property

        ''' <summary>End point Y.</summary>
        Public ReadOnly Property Y2 As Double
            Get
                Return EndPoint.Y
            End Get
        End Property
#End Region

#Region "Methods"
        Private Function PointAtAngle(ByVal degrees As Double) As PointG
            Return m_Center.OffsetPolar(m_Radius, degrees * Math.PI / 180.0)
        End Function

        ''' <summary>A copy with a copied centre.</summary>
        Public Function Clone() As Arc
            Return New Arc(m_Center.Clone, m_Radius, m_StartAngle, m_SweepAngle)
        End Function

        ''' <summary>Makes this the arc that starts at p1, passes through p2 and ends at p3.</summary>
        Public Sub Initialize3Points(ByVal p1 As PointG, ByVal p2 As PointG, ByVal p3 As PointG)
            Dim d As Double = 2 * (p1.X * (p2.Y - p3.Y) + p2.X * (p3.Y - p1.Y) + p3.X * (p1.Y - p2.Y))
            If Math.Abs(d) < 0.000000001 Then
                ' Points in a line: no circle passes through them.
                Throw New ArgumentException("The three points lie on one line.")
            End If
            Dim s1 As Double = p1.X ^ 2 + p1.Y ^ 2, s2 As Double = p2.X ^ 2 + p2.Y ^ 2, s3 As Double = p3.X ^ 2 + p3.Y ^ 2
            Dim cx As Double = (s1 * (p2.Y - p3.Y) + s2 * (p3.Y - p1.Y) + s3 * (p1.Y - p2.Y)) / d
            Dim cy As Double = (s1 * (p3.X - p2.X) + s2 * (p1.X - p3.X) + s3 * (p2.X - p1.X)) / d
            m_Center = New PointG(cx, cy)
            m_Radius = m_Center.DistancePointToPoint(p1)
            Dim a1 As Double = Math.Atan2(p1.Y - cy, p1.X - cx) * 180.0 / Math.PI
            Dim a2 As Double = Math.Atan2(p2.Y - cy, p2.X - cx) * 180.0 / Math.PI
            Dim a3 As Double = Math.Atan2(p3.Y - cy, p3.X - cx) * 180.0 / Math.PI
            Dim ccw3 As Double = Deg360(a3 - a1)
            m_StartAngle = a1
            ' Counter-clockwise when p2 lies between p1 and p3 going counter-clockwise.
            If Deg360(a2 - a1) <= ccw3 Then
                m_SweepAngle = ccw3
            Else
                m_SweepAngle = ccw3 - 360.0
            End If
        End Sub

        Private Shared Function Deg360(ByVal a As Double) As Double
            a = a Mod 360.0
            If a < 0 Then a += 360.0
            Return a
        End Function
#End Region

    End Class

End Namespace
