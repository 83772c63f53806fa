Namespace Belderio.CAD.Geometry

    ''' <summary>An axis-aligned rectangle in world units, from its lower-left corner, width and height.</summary>
    <Serializable()>
    Public Class RectangleG

#Region "Fields"
        Private m_LeftX As Double
        Private m_BottomY As Double
        Private m_Width As Double
        Private m_Height As Double
#End Region

#Region "Constructors"
        ''' <summary>A rectangle from a corner and signed width and height (negative sizes run left or down).</summary>
        Public Sub New(ByVal x As Double, ByVal y As Double, ByVal width As Double, ByVal height As Double)
            m_LeftX = Math.Min(x, x + width)
            m_BottomY = Math.Min(y, y + height)
            m_Width = Math.Abs(width)
            m_Height = Math.Abs(height)
        End Sub

        ''' <summary>A rectangle of the given size with its lower-left corner at the origin.</summary>
        Public Sub New(ByVal width As Double, ByVal height As Double)
            Me.New(0, 0, width, height)
        End Sub

        ''' <summary>A rectangle from a System.Drawing rectangle.</summary>
        Public Sub New(ByVal r As RectangleF)
            Me.New(r.X, r.Y, r.Width, r.Height)
        End Sub

        ''' <summary>The rectangle round a set of points.</summary>
        Public Shared Function FromPoints(ByVal points As IEnumerable(Of PointG)) As RectangleG
            If points Is Nothing OrElse Not points.Any Then Return New RectangleG(0, 0)
            Dim minX As Double = points.Min(Function(p) p.X), maxX As Double = points.Max(Function(p) p.X)
            Dim minY As Double = points.Min(Function(p) p.Y), maxY As Double = points.Max(Function(p) p.Y)
            Return New RectangleG(minX, minY, maxX - minX, maxY - minY)
        End Function
#End Region

#Region "Properties"
        ''' <summary>The left edge.</summary>
        Public ReadOnly Property LeftX As Double
            Get
                Return m_LeftX
            End Get
        End Property

        ''' <summary>The bottom edge.</summary>
        Public ReadOnly Property BottomY As Double
            Get
                Return m_BottomY
            End Get
        End Property

        ''' <summary>The right edge.</summary>
        Public ReadOnly Property RightX As Double
            Get
                Return m_LeftX + m_Width
            End Get
        End Property

        ''' <summary>The top edge.</summary>
        Public ReadOnly Property TopY As Double
            Get
                Return m_BottomY + m_Height
            End Get
        End Property

        ''' <summary>The width.</summary>
        Public ReadOnly Property Width As Double
            Get
                Return m_Width
            End Get
        End Property

        ''' <summary>The height.</summary>
        Public ReadOnly Property Height As Double
            Get
                Return m_Height
            End Get
        End Property

        ''' <summary>The centre.</summary>
        Public ReadOnly Property Centroid As PointG
            Get
                Return New PointG(m_LeftX + m_Width / 2, m_BottomY + m_Height / 2)
            End Get
        End Property

        ''' <summary>The four corners, counter-clockwise from the lower left.</summary>
        Public ReadOnly Property Points As PointCollection
            Get
                Dim pc As New PointCollection
                pc.AddNew(LeftX, BottomY)
                pc.AddNew(RightX, BottomY)
                pc.AddNew(RightX, TopY)
                pc.AddNew(LeftX, TopY)
                Return pc
            End Get
        End Property

        ''' <summary>The rectangle as a counter-clockwise polygon.</summary>
        Public ReadOnly Property Polygon As Polygon
            Get
                Return New Polygon(Points)
            End Get
        End Property
#End Region

#Region "Methods"
        ''' <summary>The rectangle as a System.Drawing rectangle.</summary>
        Public Function ToRectangleF() As RectangleF
            Return New RectangleF(CSng(m_LeftX), CSng(m_BottomY), CSng(m_Width), CSng(m_Height))
        End Function

        ''' <summary>Moves the rectangle by dx, dy.</summary>
        Public Sub Translate(ByVal dx As Double, ByVal dy As Double)
            m_LeftX += dx
            m_BottomY += dy
        End Sub

        ''' <summary>The four pieces made by cutting across and along through p (p is brought inside first); empty pieces are left out.</summary>
        Public Function SplitOnPoint(ByVal p As PointG) As RectangleG()
            Dim x As Double = Math.Max(LeftX, Math.Min(RightX, p.X)), y As Double = Math.Max(BottomY, Math.Min(TopY, p.Y))
            Dim pieces As New List(Of RectangleG) From {
                New RectangleG(LeftX, BottomY, x - LeftX, y - BottomY),
                New RectangleG(x, BottomY, RightX - x, y - BottomY),
                New RectangleG(x, y, RightX - x, TopY - y),
                New RectangleG(LeftX, y, x - LeftX, TopY - y)}
            Return pieces.Where(Function(r) r.Width > 0 AndAlso r.Height > 0).ToArray
        End Function
#End Region

    End Class

End Namespace
