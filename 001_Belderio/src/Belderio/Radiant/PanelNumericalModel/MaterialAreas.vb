Imports System.Collections.ObjectModel
Imports Belderio.CAD.Geometry
Imports Belderio.Units

Namespace Belderio.Radiant.PanelNumericalModel

    ''' <summary>
    ''' How fine the finite-volume grid is: cells of DefaultGridSize, TubeGridSize within
    ''' TubeGridOffset of a tube, and at least MinNodesPerLayer cells across each layer.
    ''' </summary>
    Public Class ModelGridSettings

        ''' <summary>Cell size away from the tubes.</summary>
        Public Property DefaultGridSize As Measure(Of UnitLength) = 5 * UnitLength.mm

        ''' <summary>Distance around a tube that gets the fine cells.</summary>
        Public Property TubeGridOffset As Measure(Of UnitLength) = 2 * UnitLength.mm

        ''' <summary>Fewest cells across a layer.</summary>
        Public Property MinNodesPerLayer As Integer = 4

        ''' <summary>Cell size at the tubes.</summary>
        Public Property TubeGridSize As Measure(Of UnitLength) = 1 * UnitLength.mm

    End Class

    ''' <summary>
    ''' A region of one material in the section of a panel (positions in mm, y upward): a
    ''' rectangle or, for tubes, a circle. A region with a fixed temperature holds it (the water).
    ''' </summary>
    Public Class MaterialArea

        Private ReadOnly m_Bounds As RectangleF
        Private ReadOnly m_IsCircle As Boolean

        ''' <summary>A rectangular region from (x, y) (its lower left) of the width and height.</summary>
        Public Sub New(ByVal name As String, ByVal x As Double, ByVal y As Double, ByVal width As Double, ByVal height As Double, ByVal conductivity As Double, ByVal color As Color)
            m_Bounds = New RectangleF(CSng(x), CSng(y), CSng(width), CSng(height))
            Me.Name = name
            Me.Conductivity = conductivity
            Me.Color = color
        End Sub

        ''' <summary>A round region (a tube) centred at (x, y).</summary>
        Public Sub New(ByVal name As String, ByVal x As Double, ByVal y As Double, ByVal radius As Double, ByVal conductivity As Double, ByVal color As Color)
            Me.New(name, x - radius, y - radius, 2 * radius, 2 * radius, conductivity, color)
            m_IsCircle = True
        End Sub

        ''' <summary>Name of the material.</summary>
        Public Property Name As String

        ''' <summary>Conductivity in W/m·K.</summary>
        Public Property Conductivity As Double

        ''' <summary>Colour the region is drawn in.</summary>
        Public Property Color As Color

        ''' <summary>Temperature (°C) the region is held at, or Nothing.</summary>
        Public Property FixedTemp As Double?

        ''' <summary>True for tube regions (the grid is finer around them).</summary>
        Public ReadOnly Property IsTube As Boolean
            Get
                Return m_IsCircle
            End Get
        End Property

        ''' <summary>The bounding rectangle.</summary>
        Public ReadOnly Property Bounds As RectangleF
            Get
                Return m_Bounds
            End Get
        End Property

        ''' <summary>The outline.</summary>
        Public ReadOnly Property Polygon As Polygon
            Get
                If m_IsCircle Then Return New Polygon(New PointG(m_Bounds.X + m_Bounds.Width / 2, m_Bounds.Y + m_Bounds.Height / 2), m_Bounds.Width / 2, 48)
                Return New Polygon({New PointG(m_Bounds.Left, m_Bounds.Top), New PointG(m_Bounds.Right, m_Bounds.Top), New PointG(m_Bounds.Right, m_Bounds.Bottom), New PointG(m_Bounds.Left, m_Bounds.Bottom)})
            End Get
        End Property

        ''' <summary>True when the point (mm) lies in the region.</summary>
        Public Function Contains(ByVal x As Double, ByVal y As Double) As Boolean
            If m_IsCircle Then
                Dim r As Double = m_Bounds.Width / 2
                Dim dx As Double = x - (m_Bounds.X + r), dy As Double = y - (m_Bounds.Y + r)
                Return dx * dx + dy * dy <= r * r
            End If
            Return x >= m_Bounds.Left AndAlso x <= m_Bounds.Right AndAlso y >= m_Bounds.Top AndAlso y <= m_Bounds.Bottom
        End Function

    End Class

    ''' <summary>
    ''' The regions of a panel section, later ones over earlier ones, with the water and room
    ''' temperatures and the finite-volume model solved over them.
    ''' </summary>
    Public Class MaterialAreasCollection
        Inherits Collection(Of MaterialArea)

        ''' <summary>An empty section meshed with the grid settings.</summary>
        Public Sub New(ByVal gridSettings As ModelGridSettings)
            Me.GridSettings = gridSettings
            FVMModel = New FVMModel(Me)
        End Sub

        ''' <summary>How fine the grid is.</summary>
        Public Property GridSettings As ModelGridSettings

        ''' <summary>Temperature of the water in the tubes.</summary>
        Public Property WaterTemperature As Measure(Of UnitTemperature)

        ''' <summary>Temperature of the room (above and below).</summary>
        Public Property RoomTemperature As Measure(Of UnitTemperature)

        ''' <summary>The model solved over the regions.</summary>
        Public ReadOnly Property FVMModel As FVMModel

        ''' <summary>The region at the point (the last one added that holds it), or Nothing.</summary>
        Public Function AreaAt(ByVal x As Double, ByVal y As Double) As MaterialArea
            For i As Integer = Count - 1 To 0 Step -1
                If Me(i).Contains(x, y) Then Return Me(i)
            Next
            Return Nothing
        End Function

    End Class

    ''' <summary>
    ''' Builds panel sections for the finite-volume model.
    ''' </summary>
    Public NotInheritable Class ModelBuilder

        Private Sub New()
        End Sub

        ''' <summary>
        ''' Half a tube spacing of a heat transfer plate floor (the tube at the left edge, a line of
        ''' symmetry): 19 mm plywood subfloor, a 1 mm aluminium plate under it, the tube (PEX wall,
        ''' water at waterTemp) hung under the plate in 100 mm of fibreglass; the room at roomTemp
        ''' above and below.
        ''' </summary>
        Public Shared Function BuildHTPModel(ByVal tubeType As TubeType, ByVal spacing As Measure(Of UnitLength), ByVal waterTemp As Measure(Of UnitTemperature), ByVal roomTemp As Measure(Of UnitTemperature)) As MaterialAreasCollection
            Dim w As Double = spacing.ConvertTo(UnitLength.mm) / 2
            Dim od As Double = tubeType.SizeOD.ConvertTo(UnitLength.mm)
            Dim id As Double = tubeType.SizeID.ConvertTo(UnitLength.mm)
            Const insulation As Double = 100, plate As Double = 1, subfloor As Double = 19
            Dim result As New MaterialAreasCollection(New ModelGridSettings) With {.WaterTemperature = waterTemp, .RoomTemperature = roomTemp}
            result.Add(New MaterialArea("Fibreglass", 0, 0, w, insulation, 0.04, Color.Khaki))
            result.Add(New MaterialArea("Aluminium plate", 0, insulation, w, plate, 205, Color.Silver))
            result.Add(New MaterialArea("Plywood", 0, insulation + plate, w, subfloor, 0.13, Color.BurlyWood))
            result.Add(New MaterialArea("PEX", 0, insulation - od / 2, od / 2, 0.35, Color.Orange))
            result.Add(New MaterialArea("Water", 0, insulation - od / 2, id / 2, 0.6, Color.Blue) With {.FixedTemp = waterTemp.ConvertTo(UnitTemperature.Celcius)})
            Return result
        End Function

    End Class

End Namespace
