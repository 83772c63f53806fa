Imports Belderio.CAD.Document.DrawingEntities
Imports Belderio.CAD.Rendering
Imports Belderio.Units

Namespace Belderio.CAD.Document

    ''' <summary>How the walls of a floorplan are drawn.</summary>
    Public Enum FloorplanDrawingMode
        ''' <summary>A wall's line is its centre line.</summary>
        WallCenterline = 0
        ''' <summary>A wall's line is its inside face.</summary>
        WallInsideFace = 1
    End Enum

    ''' <summary>The drawing grid of a floorplan: its spacing and the point its lines pass through.</summary>
    <Serializable()>
    Public Class FloorplanGrid

        Private m_OffsetX As Double
        Private m_OffsetY As Double
        Private m_Spacing As Double

        ''' <summary>X of a point the grid lines pass through.</summary>
        Public Property OffsetX As Measure(Of UnitLength)
            Get
                Return m_OffsetX * UnitLength.Inches
            End Get
            Set(value As Measure(Of UnitLength))
                m_OffsetX = If(value Is Nothing, 0.0, value.ConvertTo(UnitLength.Inches))
            End Set
        End Property

        ''' <summary>Y of a point the grid lines pass through.</summary>
        Public Property OffsetY As Measure(Of UnitLength)
            Get
                Return m_OffsetY * UnitLength.Inches
            End Get
            Set(value As Measure(Of UnitLength))
                m_OffsetY = If(value Is Nothing, 0.0, value.ConvertTo(UnitLength.Inches))
            End Set
        End Property

        ''' <summary>The distance between grid lines (zero: the program's grid size is used).</summary>
        Public Property Spacing As Measure(Of UnitLength)
            Get
                Return m_Spacing * UnitLength.Inches
            End Get
            Set(value As Measure(Of UnitLength))
                m_Spacing = If(value Is Nothing, 0.0, value.ConvertTo(UnitLength.Inches))
            End Set
        End Property

        ''' <summary>The grid point nearest (x, y), all in inches, with the given spacing when the grid has none.</summary>
        Public Function NearestPoint(ByVal x As Double, ByVal y As Double, ByVal defaultSpacing As Double) As Geometry.PointG
            Dim s = If(m_Spacing > 0, m_Spacing, defaultSpacing)
            If s <= 0 Then Return New Geometry.PointG(x, y)
            Return New Geometry.PointG(m_OffsetX + Math.Round((x - m_OffsetX) / s) * s, m_OffsetY + Math.Round((y - m_OffsetY) / s) * s)
        End Function

    End Class

    ' The drawing mode, grid and debug overlay of a floorplan.
    Partial Public Class FloorplanDrawing

        Private m_DrawingMode As FloorplanDrawingMode = FloorplanDrawingMode.WallCenterline
        Private m_Grid As New FloorplanGrid
        <NonSerialized()> Private m_DebugOverlay As New EntityList2D

        ''' <summary>How the floorplan's walls are drawn (centre lines unless set).</summary>
        Public Property DrawingMode As FloorplanDrawingMode
            Get
                Return m_DrawingMode
            End Get
            Set(value As FloorplanDrawingMode)
                m_DrawingMode = value
            End Set
        End Property

        ''' <summary>The floorplan's drawing grid.</summary>
        Public Property Grid As FloorplanGrid
            Get
                If m_Grid Is Nothing Then m_Grid = New FloorplanGrid
                Return m_Grid
            End Get
            Set(value As FloorplanGrid)
                m_Grid = If(value, New FloorplanGrid)
            End Set
        End Property

        ''' <summary>Shapes drawn over the floorplan for checking a calculation (never saved).</summary>
        Public Property DebugOverlay As EntityList2D
            Get
                If m_DebugOverlay Is Nothing Then m_DebugOverlay = New EntityList2D
                Return m_DebugOverlay
            End Get
            Set(value As EntityList2D)
                m_DebugOverlay = value
            End Set
        End Property

        ''' <summary>
        ''' Brings what the floorplan shows up to date (see Update); the views build their drawing
        ''' from it, with the debug overlay on top, when they refresh next.
        ''' </summary>
        Public Sub RegenDrawList()
            Update()
        End Sub

    End Class

End Namespace
