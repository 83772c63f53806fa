Namespace Belderio.Radiant.PanelNumericalModel

    ''' <summary>
    ''' One cell of the finite-volume grid: its centre and size (mm), temperature (°C), material,
    ''' and for top cells the heat flux out of the surface (W/m²).
    ''' </summary>
    Public Class FVMNode

        ''' <summary>Centre, mm.</summary>
        Public Property xPos As Double
        ''' <summary>Centre, mm (upward).</summary>
        Public Property yPos As Double
        ''' <summary>Width, mm.</summary>
        Public Property dx As Double
        ''' <summary>Height, mm.</summary>
        Public Property dy As Double
        ''' <summary>Temperature, °C.</summary>
        Public Property T As Double
        ''' <summary>Temperature the cell is held at (the water), or Nothing.</summary>
        Public Property FixedTemp As Double?
        ''' <summary>The cell's material.</summary>
        Public Property MaterialArea As MaterialArea
        ''' <summary>Heat flux out through the top face (top cells), W/m².</summary>
        Public Property qt As Double
        ''' <summary>Heat flux out through the bottom face (bottom cells), W/m².</summary>
        Public Property qb As Double

    End Class

    ''' <summary>
    ''' Steady two-dimensional conduction in a panel section by the finite-volume method: cells
    ''' from the regions' edges and the grid settings, conductances between cell centres
    ''' G = face / (d1/2k1 + d2/2k2), adiabatic sides (lines of symmetry), and the top and bottom
    ''' either exchanging heat with the room (α 10.8 W/m²K up, 5.9 W/m²K down, ISO 11855) or held
    ''' at the room temperature. Each iteration is one Gauss–Seidel sweep.
    ''' </summary>
    Public Class FVMModel

        ''' <summary>
        ''' The boundary conditions of the top and bottom faces.
        ''' </summary>
        Public Enum CalcMode
            ''' <summary>Top and bottom exchange heat with the room by their surface coefficients.</summary>
            RadiantSlab
            ''' <summary>Top and bottom are held at the room temperature.</summary>
            FixedBoundaries
        End Enum

        ''' <summary>Surface coefficient of the top face, W/m²K.</summary>
        Public Const UpwardSurfaceCoefficient As Double = 10.8
        ''' <summary>Surface coefficient of the bottom face, W/m²K.</summary>
        Public Const DownwardSurfaceCoefficient As Double = 5.9

        Private ReadOnly m_Areas As MaterialAreasCollection
        Private m_Data As FVMNode(,)
        Private m_MaxDiff As Double
        Private m_Room As Double
        Private m_Sweeps As Integer

        ''' <summary>A model over the regions.</summary>
        Public Sub New(ByVal areas As MaterialAreasCollection)
            m_Areas = areas
        End Sub

        ''' <summary>The boundary conditions.</summary>
        Public Property mode As CalcMode = CalcMode.RadiantSlab

        ''' <summary>The cells, (column, row); row 0 is the top.</summary>
        Public ReadOnly Property Data As FVMNode(,)
            Get
                Return m_Data
            End Get
        End Property

        ''' <summary>Number of columns.</summary>
        Public ReadOnly Property NumWidth As Integer
            Get
                Return m_Data.GetLength(0)
            End Get
        End Property

        ''' <summary>Number of rows.</summary>
        Public ReadOnly Property NumHeight As Integer
            Get
                Return m_Data.GetLength(1)
            End Get
        End Property

        ''' <summary>Width of the section, mm.</summary>
        Public ReadOnly Property PhysicalWidth As Double
            Get
                Return m_Areas.Max(Function(a) CDbl(a.Bounds.Right)) - m_Areas.Min(Function(a) CDbl(a.Bounds.Left))
            End Get
        End Property

#Region " Setup "
        ''' <summary>
        ''' Meshes the regions and starts every free cell at the mean of the water and room
        ''' temperatures.
        ''' </summary>
        Public Sub Initialize()
            Dim g As ModelGridSettings = m_Areas.GridSettings
            Dim xs = Lines(m_Areas.Select(Function(a) CDbl(a.Bounds.Left)).Concat(m_Areas.Select(Function(a) CDbl(a.Bounds.Right))), True, g)
            Dim ys = Lines(m_Areas.Select(Function(a) CDbl(a.Bounds.Top)).Concat(m_Areas.Select(Function(a) CDbl(a.Bounds.Bottom))), False, g)
            ys.Reverse()
            m_Room = m_Areas.RoomTemperature.ConvertTo(Units.UnitTemperature.Celcius)
            Dim water As Double = If(m_Areas.WaterTemperature Is Nothing, m_Room, m_Areas.WaterTemperature.ConvertTo(Units.UnitTemperature.Celcius))
            ReDim m_Data(xs.Count - 2, ys.Count - 2)
            For i As Integer = 0 To xs.Count - 2
                For j As Integer = 0 To ys.Count - 2
                    Dim n As New FVMNode With {.xPos = (xs(i) + xs(i + 1)) / 2, .yPos = (ys(j) + ys(j + 1)) / 2, .dx = xs(i + 1) - xs(i), .dy = ys(j) - ys(j + 1)}
                    n.MaterialArea = m_Areas.AreaAt(n.xPos, n.yPos)
                    n.FixedTemp = n.MaterialArea.FixedTemp
                    n.T = If(n.FixedTemp, (water + m_Room) / 2)
                    m_Data(i, j) = n
                Next
            Next
            m_Sweeps = 0
        End Sub

        ' Grid lines along one axis: every region edge, with the spans between split into cells of
        ' the default size, the tube size near tubes, and at least MinNodesPerLayer in each span.
        Private Function Lines(ByVal edges As IEnumerable(Of Double), ByVal alongX As Boolean, ByVal g As ModelGridSettings) As List(Of Double)
            Dim breaks = edges.Distinct().OrderBy(Function(v) v).ToList()
            ' The section is the span of its layers: a tube on a line of symmetry (the HTP model's
            ' left edge) reaches past it, and cells out there would lie in no region.
            Dim layers = m_Areas.Where(Function(m) Not m.IsTube).ToList()
            If layers.Count > 0 Then
                Dim low As Double = layers.Min(Function(m) If(alongX, m.Bounds.Left, m.Bounds.Top))
                Dim high As Double = layers.Max(Function(m) If(alongX, m.Bounds.Right, m.Bounds.Bottom))
                breaks = breaks.Where(Function(v) v >= low AndAlso v <= high).ToList()
            End If
            Dim fine As Double = g.TubeGridSize.ConvertTo(Units.UnitLength.mm)
            Dim coarse As Double = g.DefaultGridSize.ConvertTo(Units.UnitLength.mm)
            Dim offset As Double = g.TubeGridOffset.ConvertTo(Units.UnitLength.mm)
            Dim result As New List(Of Double) From {breaks(0)}
            For k As Integer = 1 To breaks.Count - 1
                Dim a As Double = breaks(k - 1), b As Double = breaks(k)
                Dim nearTube As Boolean = m_Areas.Any(Function(m) m.IsTube AndAlso
                    If(alongX, a < m.Bounds.Right + offset AndAlso b > m.Bounds.Left - offset, a < m.Bounds.Bottom + offset AndAlso b > m.Bounds.Top - offset))
                Dim n As Integer = Math.Max(g.MinNodesPerLayer, CInt(Math.Ceiling((b - a) / If(nearTube, fine, coarse) - 0.000001)))
                For s As Integer = 1 To n
                    result.Add(a + (b - a) * s / n)
                Next
            Next
            Return result
        End Function
#End Region

#Region " Solution "
        ' Conductance (W/m·K per metre of depth) between two cell centres across a face of width
        ' face, each cell reaching d1, d2 (mm) to it.
        Private Shared Function Conductance(ByVal face As Double, ByVal d1 As Double, ByVal k1 As Double, ByVal d2 As Double, ByVal k2 As Double) As Double
            Return face / (d1 / (2 * k1) + d2 / (2 * k2))
        End Function

        ' Conductance from a surface cell to the room across its face.
        Private Function SurfaceConductance(ByVal n As FVMNode, ByVal alpha As Double) As Double
            Dim r As Double = n.dy / 1000.0 / (2 * n.MaterialArea.Conductivity)
            If mode = CalcMode.RadiantSlab Then r += 1 / alpha
            Return n.dx / 1000.0 / r
        End Function

        ''' <summary>
        ''' One Gauss–Seidel sweep: each free cell takes the conductance-weighted mean of its
        ''' neighbours (and of the room for surface cells); then the surface fluxes.
        ''' </summary>
        Public Sub DoInteration()
            m_MaxDiff = 0
            m_Sweeps += 1
            Dim nx As Integer = NumWidth, ny As Integer = NumHeight
            For j As Integer = 0 To ny - 1
                For i As Integer = 0 To nx - 1
                    Dim p As FVMNode = m_Data(i, j)
                    If p.FixedTemp.HasValue Then Continue For
                    Dim k As Double = p.MaterialArea.Conductivity
                    Dim sumG As Double = 0, sumGT As Double = 0
                    If i > 0 Then Add(sumG, sumGT, Conductance(p.dy, p.dx, k, m_Data(i - 1, j).dx, m_Data(i - 1, j).MaterialArea.Conductivity), m_Data(i - 1, j).T)
                    If i < nx - 1 Then Add(sumG, sumGT, Conductance(p.dy, p.dx, k, m_Data(i + 1, j).dx, m_Data(i + 1, j).MaterialArea.Conductivity), m_Data(i + 1, j).T)
                    If j > 0 Then Add(sumG, sumGT, Conductance(p.dx, p.dy, k, m_Data(i, j - 1).dy, m_Data(i, j - 1).MaterialArea.Conductivity), m_Data(i, j - 1).T)
                    If j < ny - 1 Then Add(sumG, sumGT, Conductance(p.dx, p.dy, k, m_Data(i, j + 1).dy, m_Data(i, j + 1).MaterialArea.Conductivity), m_Data(i, j + 1).T)
                    ' Surface conductances are per metre of depth; the cell ones are dimensionless
                    ' ratios times k, so both are in W/m·K.
                    If j = 0 Then Add(sumG, sumGT, SurfaceConductance(p, UpwardSurfaceCoefficient), m_Room)
                    If j = ny - 1 Then Add(sumG, sumGT, SurfaceConductance(p, DownwardSurfaceCoefficient), m_Room)
                    Dim t As Double = sumGT / sumG
                    m_MaxDiff = Math.Max(m_MaxDiff, Math.Abs(t - p.T))
                    p.T = t
                Next
            Next
            For i As Integer = 0 To nx - 1
                Dim top As FVMNode = m_Data(i, 0), bottom As FVMNode = m_Data(i, ny - 1)
                top.qt = SurfaceConductance(top, UpwardSurfaceCoefficient) * (top.T - m_Room) / (top.dx / 1000.0)
                bottom.qb = SurfaceConductance(bottom, DownwardSurfaceCoefficient) * (bottom.T - m_Room) / (bottom.dx / 1000.0)
            Next
        End Sub

        Private Shared Sub Add(ByRef sumG As Double, ByRef sumGT As Double, ByVal g As Double, ByVal t As Double)
            sumG += g
            sumGT += g * t
        End Sub

        ''' <summary>Largest temperature change of the last sweep, K.</summary>
        Public Function GetMaxDiff() As Double
            Return m_MaxDiff
        End Function

        ''' <summary>Mean heat flux up out of the top face, W/m².</summary>
        Public Function q_Up_Avg() As Double
            Return Enumerable.Range(0, NumWidth).Sum(Function(i) m_Data(i, 0).qt * m_Data(i, 0).dx) / PhysicalWidth
        End Function

        ''' <summary>Mean heat flux down out of the bottom face, W/m².</summary>
        Public Function q_Down_Avg() As Double
            Return Enumerable.Range(0, NumWidth).Sum(Function(i) m_Data(i, NumHeight - 1).qb * m_Data(i, NumHeight - 1).dx) / PhysicalWidth
        End Function

        ''' <summary>
        ''' Mean temperature of the top surface, °C: each top cell's temperature less the drop
        ''' across its upper half, q dy / 2k.
        ''' </summary>
        Public Function AverageTopTemp() As Double
            Return Enumerable.Range(0, NumWidth).Sum(Function(i)
                                                         Dim n As FVMNode = m_Data(i, 0)
                                                         Return (n.T - n.qt * n.dy / 1000.0 / (2 * n.MaterialArea.Conductivity)) * n.dx
                                                     End Function) / PhysicalWidth
        End Function

        ''' <summary>Sweeps run since Initialize (the solver's pseudo time).</summary>
        Public ReadOnly Property CurrentTime As Double
            Get
                Return m_Sweeps
            End Get
        End Property

        ''' <summary>Highest temperature of the top cells, °C.</summary>
        Public Function MaxTopTemp() As Double
            Return Enumerable.Range(0, NumWidth).Max(Function(i) m_Data(i, 0).T)
        End Function

        ''' <summary>Lowest temperature of the top cells, °C.</summary>
        Public Function MinTopTemp() As Double
            Return Enumerable.Range(0, NumWidth).Min(Function(i) m_Data(i, 0).T)
        End Function

        ''' <summary>Temperature (°C) of the cell whose centre is nearest the point (mm).</summary>
        Public Function FindTempAtClosestNode(ByVal x As Double, ByVal y As Double) As Double
            Dim best As FVMNode = Nothing
            Dim bestD As Double = Double.MaxValue
            For Each n As FVMNode In m_Data
                Dim d As Double = (n.xPos - x) ^ 2 + (n.yPos - y) ^ 2
                If d < bestD Then
                    bestD = d
                    best = n
                End If
            Next
            Return best.T
        End Function
#End Region

    End Class

End Namespace
