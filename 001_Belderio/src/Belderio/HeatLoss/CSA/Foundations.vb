Imports System.ComponentModel
Imports Belderio.Library
Imports Belderio.Units

Namespace Belderio.HeatLoss.CSA
    ''' <summary>Where a foundation's insulation is placed.</summary>
    Public Enum InsulationPlacement
        <Description("None")> None = 0
        <Description("Full depth")> Full = 1
        <Description("To 0.6 m below grade")> [Partial] = 2
    End Enum

    ''' <summary>
    ''' A CSA F280-M90 foundation configuration (its table): which faces are insulated and how
    ''' far. Basement tables are 8A (uninsulated), 8B and 8C (inside, full depth and to 0.6 m),
    ''' 8D and 8E (outside, full depth and to 0.6 m); slab tables 9A (uninsulated), 9B (edge,
    ''' 0.6 m deep) and 9C (under the whole slab).
    ''' </summary>
    Public Class CSABasementTable
        Private ReadOnly m_TableName As String
        Private ReadOnly m_Description As String
        Private ReadOnly m_WallPlacement As InsulationPlacement
        Private ReadOnly m_UnderFloor As InsulationPlacement

        Private Sub New(name As String, description As String, wall As InsulationPlacement, underFloor As InsulationPlacement)
            m_TableName = name
            m_Description = description
            m_WallPlacement = wall
            m_UnderFloor = underFloor
        End Sub

        ''' <summary>Table name (8A ... 9C).</summary>
        Public ReadOnly Property TableName As String
            Get
                Return m_TableName
            End Get
        End Property

        ''' <summary>What the configuration is.</summary>
        Public ReadOnly Property Description As String
            Get
                Return m_Description
            End Get
        End Property

        ''' <summary>How far down the wall (or slab edge) the insulation goes.</summary>
        Public ReadOnly Property WallPlacement As InsulationPlacement
            Get
                Return m_WallPlacement
            End Get
        End Property

        ''' <summary>How much of the floor the insulation covers (Partial: a 0.6 m band along the edge).</summary>
        Public ReadOnly Property UnderFloor As InsulationPlacement
            Get
                Return m_UnderFloor
            End Get
        End Property

        ''' <summary>The basement configurations.</summary>
        Public Shared ReadOnly Property BasementTables As List(Of CSABasementTable)
            Get
                Return New List(Of CSABasementTable) From {
                    New CSABasementTable("8A", "Uninsulated basement", InsulationPlacement.None, InsulationPlacement.None),
                    New CSABasementTable("8B", "Inside insulation, full depth", InsulationPlacement.Full, InsulationPlacement.None),
                    New CSABasementTable("8C", "Inside insulation to 0.6 m below grade", InsulationPlacement.Partial, InsulationPlacement.None),
                    New CSABasementTable("8D", "Outside insulation, full depth", InsulationPlacement.Full, InsulationPlacement.None),
                    New CSABasementTable("8E", "Outside insulation to 0.6 m below grade", InsulationPlacement.Partial, InsulationPlacement.None)}
            End Get
        End Property

        ''' <summary>The slab on grade configurations.</summary>
        Public Shared ReadOnly Property SlabTables As List(Of CSABasementTable)
            Get
                Return New List(Of CSABasementTable) From {
                    New CSABasementTable("9A", "Uninsulated slab", InsulationPlacement.None, InsulationPlacement.None),
                    New CSABasementTable("9B", "Edge insulation 0.6 m deep", InsulationPlacement.Partial, InsulationPlacement.Partial),
                    New CSABasementTable("9C", "Insulation under the whole slab", InsulationPlacement.None, InsulationPlacement.Full)}
            End Get
        End Property

        ''' <summary>The table of this name, basement or slab; Nothing where there is none.</summary>
        Public Shared Function FromName(name As String) As CSABasementTable
            Return BasementTables.Concat(SlabTables).FirstOrDefault(Function(t) String.Equals(t.TableName, name, StringComparison.OrdinalIgnoreCase))
        End Function

        Public Overrides Function ToString() As String
            Return m_TableName & " - " & m_Description
        End Function
    End Class

    ''' <summary>
    ''' Ground heat flow of the foundations (IP units): heat flows from the room to the deep soil
    ''' along circular paths, soil conductivity 0.8 Btu/h·ft·°F times the site's soil factor.
    ''' </summary>
    Friend NotInheritable Class GroundPaths
        Private Sub New()
        End Sub

        Public Const SoilK As Double = 0.8
        Public Const PartialDepthFt As Double = 0.6 / 0.3048
        ''' <summary>8 in concrete and the inside film, h·ft²·°F/Btu.</summary>
        Public Const WallR As Double = 1.35 + 0.68
        ''' <summary>4 in slab and the inside film, h·ft²·°F/Btu.</summary>
        Public Const SlabR As Double = 0.4 + 0.92

        ''' <summary>Conductance per foot of wall between depths z1 and z2: 2k/π · ln((z2 + c)/(z1 + c)), c = 2kR/π.</summary>
        Public Shared Function WallConductance(z1 As Double, z2 As Double, k As Double, r As Double) As Double
            If z2 <= z1 Then Return 0
            Dim c = 2 * k * r / Math.PI
            Return 2 * k / Math.PI * (Math.Log(z2 + c) - Math.Log(z1 + c))
        End Function

        ''' <summary>Mean U of a floor of width w at depth z: 2k/(πw) · ln((w/2 + z/2 + c)/(z/2 + c)), c = kR/π.</summary>
        Public Shared Function FloorU(width As Double, depth As Double, k As Double, r As Double) As Double
            If width <= 0 Then Return 0
            Dim c = k * r / Math.PI
            Return 2 * k / (Math.PI * width) * (Math.Log(width / 2 + depth / 2 + c) - Math.Log(depth / 2 + c))
        End Function
    End Class

    ''' <summary>
    ''' A basement foundation of the CSA F280-M90 method: its configuration and insulation. Its
    ''' wall and floor losses follow the ground heat flow paths from the room to the soil.
    ''' </summary>
    Public Class CSABasement
        Implements IObjectState

        Private m_BasementTable As CSABasementTable = CSABasementTable.BasementTables(0)
        Private m_WallInsulation As Measure(Of UnitRValue) = 0.0 * UnitRValue.R
        Private m_FloorInsulation As Measure(Of UnitRValue) = 0.0 * UnitRValue.R

        ''' <summary>The configuration.</summary>
        Public Property BasementTable As CSABasementTable
            Get
                Return m_BasementTable
            End Get
            Set(value As CSABasementTable)
                m_BasementTable = value
            End Set
        End Property

        ''' <summary>Wall insulation R value.</summary>
        Public Property WallInsulation As Measure(Of UnitRValue)
            Get
                Return m_WallInsulation
            End Get
            Set(value As Measure(Of UnitRValue))
                m_WallInsulation = value
            End Set
        End Property

        ''' <summary>Under-floor insulation R value.</summary>
        Public Property FloorInsulation As Measure(Of UnitRValue)
            Get
                Return m_FloorInsulation
            End Get
            Set(value As Measure(Of UnitRValue))
                m_FloorInsulation = value
            End Set
        End Property

        ''' <summary>True where the configuration insulates the wall and an R value is given.</summary>
        Public ReadOnly Property HasWallInsulation As Boolean
            Get
                Return m_BasementTable IsNot Nothing AndAlso m_BasementTable.WallPlacement <> InsulationPlacement.None AndAlso
                    m_WallInsulation IsNot Nothing AndAlso m_WallInsulation.ConvertTo(UnitRValue.R) > 0
            End Get
        End Property

        ''' <summary>The configuration and the insulation as text.</summary>
        Public ReadOnly Property Description As String
            Get
                Dim t = If(m_BasementTable Is Nothing, "", m_BasementTable.ToString)
                If HasWallInsulation Then t &= ", R-" & m_WallInsulation.ConvertTo(UnitRValue.R).ToString("0.#")
                Return t
            End Get
        End Property

        ''' <summary>
        ''' Loss of <paramref name="length"/> of wall from grade to <paramref name="depth"/>: the
        ''' ground path conductance of the insulated and bare parts times (room − soil temperature).
        ''' </summary>
        Public Function CalculateWallLoss(depth As Measure(Of UnitLength), length As Measure(Of UnitLength), soilTemp As Measure(Of UnitTemperature), roomTemp As Measure(Of UnitTemperature), soilFactor As Double) As Measure(Of UnitPower)
            Dim d = Math.Max(0, depth.ConvertTo(UnitLength.Feet))
            Dim k = GroundPaths.SoilK * If(soilFactor > 0, soilFactor, 1)
            Dim ins = If(HasWallInsulation, m_WallInsulation.ConvertTo(UnitRValue.R), 0)
            Dim insulatedTo = 0.0
            If HasWallInsulation Then insulatedTo = If(m_BasementTable.WallPlacement = InsulationPlacement.Full, d, Math.Min(d, GroundPaths.PartialDepthFt))
            Dim conductance = GroundPaths.WallConductance(0, insulatedTo, k, GroundPaths.WallR + ins) + GroundPaths.WallConductance(insulatedTo, d, k, GroundPaths.WallR)
            Dim dt = Math.Max(0, roomTemp.ConvertTo(UnitTemperature.Fahernheit) - soilTemp.ConvertTo(UnitTemperature.Fahernheit))
            Return (conductance * length.ConvertTo(UnitLength.Feet) * dt) * UnitPower.Btu_per_Hour
        End Function

        ''' <summary>
        ''' Loss of a basement floor of <paramref name="area"/> at <paramref name="depth"/>: the
        ''' ground path mean U for a square floor times area times (room − soil temperature).
        ''' </summary>
        Public Function CalculateFloorLoss(depth As Measure(Of UnitLength), area As Measure(Of UnitArea), soilTemp As Measure(Of UnitTemperature), roomTemp As Measure(Of UnitTemperature), soilFactor As Double) As Measure(Of UnitPower)
            Return CalculateFloorLoss(depth, area, Nothing, soilTemp, roomTemp, soilFactor)
        End Function

        ''' <summary>
        ''' Floor loss as above, the floor's width taken as 4·area/<paramref name="exposedLength"/>
        ''' (a square's side where no length is given).
        ''' </summary>
        Public Function CalculateFloorLoss(depth As Measure(Of UnitLength), area As Measure(Of UnitArea), exposedLength As Measure(Of UnitLength), soilTemp As Measure(Of UnitTemperature), roomTemp As Measure(Of UnitTemperature), soilFactor As Double) As Measure(Of UnitPower)
            Dim a = area.ConvertTo(UnitArea.Feet2)
            If a <= 0 Then Return UnitPower.Zero
            Dim p = If(exposedLength Is Nothing, 0, exposedLength.ConvertTo(UnitLength.Feet))
            Dim k = GroundPaths.SoilK * If(soilFactor > 0, soilFactor, 1)
            Dim r = GroundPaths.SlabR + If(m_FloorInsulation Is Nothing, 0, m_FloorInsulation.ConvertTo(UnitRValue.R))
            Dim u = GroundPaths.FloorU(If(p > 0, 4 * a / p, Math.Sqrt(a)), Math.Max(0, depth.ConvertTo(UnitLength.Feet)), k, r)
            Dim dt = Math.Max(0, roomTemp.ConvertTo(UnitTemperature.Fahernheit) - soilTemp.ConvertTo(UnitTemperature.Fahernheit))
            Return (u * a * dt) * UnitPower.Btu_per_Hour
        End Function

        ''' <summary>The settings as stored values.</summary>
        Public Function SaveState() As Storage Implements IObjectState.SaveState
            Dim st As New Storage
            st.WriteValue("Table", If(m_BasementTable Is Nothing, "", m_BasementTable.TableName))
            st.WriteValue("WallInsulation", m_WallInsulation.ConvertTo(UnitRValue.R))
            st.WriteValue("FloorInsulation", m_FloorInsulation.ConvertTo(UnitRValue.R))
            Return st
        End Function

        ''' <summary>Takes the settings from stored values.</summary>
        Public Sub RestoreState(storage As Storage) Implements IObjectState.RestoreState
            m_BasementTable = If(CSABasementTable.FromName(storage.ReadString("Table", "8A")), CSABasementTable.BasementTables(0))
            m_WallInsulation = storage.ReadDouble("WallInsulation", 0) * UnitRValue.R
            m_FloorInsulation = storage.ReadDouble("FloorInsulation", 0) * UnitRValue.R
        End Sub

        ''' <summary>A copy of the basement.</summary>
        Public Function Clone() As CSABasement
            Return DirectCast(MemberwiseClone(), CSABasement)
        End Function
    End Class

    ''' <summary>
    ''' A slab on grade of the CSA F280-M90 method: its configuration and insulation. Its loss
    ''' follows the ground heat flow paths from the room to the soil, the insulated band (or the
    ''' whole slab) with the insulation added.
    ''' </summary>
    Public Class CSASlab
        Implements IObjectState

        Private m_SlabTable As CSABasementTable = CSABasementTable.SlabTables(0)
        Private m_Insulation As Measure(Of UnitRValue) = 0.0 * UnitRValue.R

        ''' <summary>The configuration.</summary>
        Public Property SlabTable As CSABasementTable
            Get
                Return m_SlabTable
            End Get
            Set(value As CSABasementTable)
                m_SlabTable = value
            End Set
        End Property

        ''' <summary>Insulation R value.</summary>
        Public Property Insulation As Measure(Of UnitRValue)
            Get
                Return m_Insulation
            End Get
            Set(value As Measure(Of UnitRValue))
                m_Insulation = value
            End Set
        End Property

        ''' <summary>The configuration and the insulation as text.</summary>
        Public ReadOnly Property Description As String
            Get
                Dim t = If(m_SlabTable Is Nothing, "", m_SlabTable.ToString)
                If m_Insulation IsNot Nothing AndAlso m_Insulation.ConvertTo(UnitRValue.R) > 0 Then t &= ", R-" & m_Insulation.ConvertTo(UnitRValue.R).ToString("0.#")
                Return t
            End Get
        End Property

        ''' <summary>
        ''' Loss of a slab of <paramref name="area"/> with <paramref name="perimeter"/> exposed: the
        ''' ground path mean U for a width of 4·area/perimeter, the insulated 0.6 m edge band (or
        ''' whole slab) with its insulation, times area times (room − soil temperature).
        ''' </summary>
        Public Function CalculateSlabLoss(perimeter As Measure(Of UnitLength), area As Measure(Of UnitArea), soilTemp As Measure(Of UnitTemperature), roomTemp As Measure(Of UnitTemperature), soilFactor As Double) As Measure(Of UnitPower)
            Dim a = area.ConvertTo(UnitArea.Feet2)
            Dim p = perimeter.ConvertTo(UnitLength.Feet)
            If a <= 0 Then Return UnitPower.Zero
            Dim k = GroundPaths.SoilK * If(soilFactor > 0, soilFactor, 1)
            Dim width = If(p > 0, 4 * a / p, Math.Sqrt(a))
            Dim ins = If(m_Insulation Is Nothing, 0, m_Insulation.ConvertTo(UnitRValue.R))
            Dim placement = If(m_SlabTable Is Nothing, InsulationPlacement.None, m_SlabTable.UnderFloor)
            Dim bare = GroundPaths.FloorU(width, 0, k, GroundPaths.SlabR)
            Dim insulated = GroundPaths.FloorU(width, 0, k, GroundPaths.SlabR + ins)
            Dim u As Double
            Select Case placement
                Case InsulationPlacement.Full : u = insulated
                Case InsulationPlacement.Partial
                    Dim band = Math.Min(1, p * GroundPaths.PartialDepthFt / a)
                    u = band * insulated + (1 - band) * bare
                Case Else : u = bare
            End Select
            Dim dt = Math.Max(0, roomTemp.ConvertTo(UnitTemperature.Fahernheit) - soilTemp.ConvertTo(UnitTemperature.Fahernheit))
            Return (u * a * dt) * UnitPower.Btu_per_Hour
        End Function

        ''' <summary>The settings as stored values.</summary>
        Public Function SaveState() As Storage Implements IObjectState.SaveState
            Dim st As New Storage
            st.WriteValue("Table", If(m_SlabTable Is Nothing, "", m_SlabTable.TableName))
            st.WriteValue("Insulation", m_Insulation.ConvertTo(UnitRValue.R))
            Return st
        End Function

        ''' <summary>Takes the settings from stored values.</summary>
        Public Sub RestoreState(storage As Storage) Implements IObjectState.RestoreState
            m_SlabTable = If(CSABasementTable.FromName(storage.ReadString("Table", "9A")), CSABasementTable.SlabTables(0))
            m_Insulation = storage.ReadDouble("Insulation", 0) * UnitRValue.R
        End Sub

        ''' <summary>A copy of the slab.</summary>
        Public Function Clone() As CSASlab
            Return DirectCast(MemberwiseClone(), CSASlab)
        End Function
    End Class
End Namespace
