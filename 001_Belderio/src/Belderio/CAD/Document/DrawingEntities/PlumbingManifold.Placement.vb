Imports Belderio.CAD.Geometry
Imports Belderio.Units

Namespace Belderio.CAD.Document.DrawingEntities

    ' What the header's editor moves, turns and flips: its height above the floor, whether its
    ' ports are mirrored, its bar as a vector and the rectangle round it.
    Partial Public Class PlumbingManifold

        Private m_FloorOffset As Double
        Private m_MirrorPorts As Boolean

        ''' <summary>How high above the floor the header hangs.</summary>
        Public Property FloorOffset As Measure(Of UnitLength)
            Get
                Return m_FloorOffset * UnitLength.Inches
            End Get
            Set(value As Measure(Of UnitLength))
                m_FloorOffset = If(value Is Nothing, 0, value.ConvertTo(UnitLength.Inches))
            End Set
        End Property

        ''' <summary>True when the ports are laid out mirrored along the bar (the header flipped over).</summary>
        Public Property MirrorPorts As Boolean
            Get
                Return m_MirrorPorts
            End Get
            Set(value As Boolean)
                m_MirrorPorts = value
            End Set
        End Property

        ''' <summary>The header's bar: from one end to the other through Point, in the direction of Rotation.</summary>
        Public ReadOnly Property Vector As Vector
            Get
                Dim h = BodyLength / 2
                Return New Vector(m_Point.X - h * Math.Cos(m_Rotation), m_Point.Y - h * Math.Sin(m_Rotation),
                                  m_Point.X + h * Math.Cos(m_Rotation), m_Point.Y + h * Math.Sin(m_Rotation))
            End Get
        End Property

        ''' <summary>The upright rectangle round the bar, widened by the connector tolerance on every side.</summary>
        Public ReadOnly Property BoundingRectangle As RectangleG
            Get
                Dim v = Vector
                Dim t = Connector.Tolerance
                Dim minX = Math.Min(v.Point1.X, v.Point2.X) - t, minY = Math.Min(v.Point1.Y, v.Point2.Y) - t
                Dim maxX = Math.Max(v.Point1.X, v.Point2.X) + t, maxY = Math.Max(v.Point1.Y, v.Point2.Y) + t
                Return New RectangleG(minX, minY, maxX - minX, maxY - minY)
            End Get
        End Property

        ''' <summary>Turns the header by angleRadians (counterclockwise) about center: its point moves round center and its bar turns with it.</summary>
        Public Sub Rotate(ByVal center As PointG, ByVal angleRadians As Double)
            OpenForWrite()
            If center IsNot Nothing AndAlso m_Point IsNot Nothing Then
                Dim dx = m_Point.X - center.X, dy = m_Point.Y - center.Y
                Dim c = Math.Cos(angleRadians), s = Math.Sin(angleRadians)
                m_Point = New PointG(center.X + dx * c - dy * s, center.Y + dx * s + dy * c, m_Point.Z)
            End If
            m_Rotation += angleRadians
        End Sub

        ''' <summary>
        ''' The document of the drawing that holds the header; a header on no drawing (the editor's
        ''' preview) can be given one to be drawn with its settings.
        ''' </summary>
        Public Shadows Property Document As CADDocument
            Get
                Return MyBase.Document
            End Get
            Set(value As CADDocument)
                m_DetachedDocument = value
            End Set
        End Property

    End Class

End Namespace
