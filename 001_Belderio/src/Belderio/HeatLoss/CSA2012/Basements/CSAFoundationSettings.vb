Imports Belderio.Library
Imports Belderio.Units

Namespace Belderio.HeatLoss.CSA2012.Basements
    ''' <summary>
    ''' Insulation of a basement or slab foundation: the R values the below grade losses use.
    ''' </summary>
    Public Class CSAFoundationSettings
        Implements IObjectState

#Region "Fields"
        Private m_Description As String = ""
        Private m_WallInsulation As Measure(Of UnitRValue) = 0.0 * UnitRValue.RSI
        Private m_FloorInsulation As Measure(Of UnitRValue) = 0.0 * UnitRValue.RSI
        Private m_EdgeInsulation As Measure(Of UnitRValue) = 0.0 * UnitRValue.RSI
        Private m_InsulationDepth As Measure(Of UnitLength)
#End Region

        ''' <summary>Description of the foundation.</summary>
        Public Property Description As String
            Get
                Return m_Description
            End Get
            Set(value As String)
                m_Description = value
            End Set
        End Property

        ''' <summary>Insulation added to the basement wall.</summary>
        Public Property WallInsulation As Measure(Of UnitRValue)
            Get
                Return m_WallInsulation
            End Get
            Set(value As Measure(Of UnitRValue))
                m_WallInsulation = value
            End Set
        End Property

        ''' <summary>Insulation below the floor slab.</summary>
        Public Property FloorInsulation As Measure(Of UnitRValue)
            Get
                Return m_FloorInsulation
            End Get
            Set(value As Measure(Of UnitRValue))
                m_FloorInsulation = value
            End Set
        End Property

        ''' <summary>Insulation along the slab edge (perimeter).</summary>
        Public Property EdgeInsulation As Measure(Of UnitRValue)
            Get
                Return m_EdgeInsulation
            End Get
            Set(value As Measure(Of UnitRValue))
                m_EdgeInsulation = value
            End Set
        End Property

        ''' <summary>How far below grade the wall insulation runs; Nothing for the full depth.</summary>
        Public Property InsulationDepth As Measure(Of UnitLength)
            Get
                Return m_InsulationDepth
            End Get
            Set(value As Measure(Of UnitLength))
                m_InsulationDepth = value
            End Set
        End Property

        ''' <summary>True where the two describe the same insulation (both Nothing counts as equal).</summary>
        Public Shared Function AreSettingsEqual(a As CSAFoundationSettings, b As CSAFoundationSettings) As Boolean
            If a Is Nothing OrElse b Is Nothing Then Return a Is b
            Return Math.Abs(SI.Rsi(a.m_WallInsulation) - SI.Rsi(b.m_WallInsulation)) < 0.000001 AndAlso
                Math.Abs(SI.Rsi(a.m_FloorInsulation) - SI.Rsi(b.m_FloorInsulation)) < 0.000001 AndAlso
                Math.Abs(SI.Rsi(a.m_EdgeInsulation) - SI.Rsi(b.m_EdgeInsulation)) < 0.000001 AndAlso
                (a.m_InsulationDepth Is Nothing) = (b.m_InsulationDepth Is Nothing) AndAlso Math.Abs(SI.M(a.m_InsulationDepth) - SI.M(b.m_InsulationDepth)) < 0.000001
        End Function

        ''' <summary>The settings as stored values (R values in RSI).</summary>
        Public Function SaveState() As Storage Implements IObjectState.SaveState
            Dim st As New Storage
            st.WriteValue("Description", m_Description)
            st.WriteValue("WallInsulation", SI.Rsi(m_WallInsulation))
            st.WriteValue("FloorInsulation", SI.Rsi(m_FloorInsulation))
            st.WriteValue("EdgeInsulation", SI.Rsi(m_EdgeInsulation))
            st.WriteValue("InsulationDepth", If(m_InsulationDepth Is Nothing, -1.0, SI.M(m_InsulationDepth)))
            Return st
        End Function

        ''' <summary>Takes the settings from stored values; a missing value reads as none.</summary>
        Public Sub RestoreState(storage As Storage) Implements IObjectState.RestoreState
            m_Description = storage.ReadString("Description", "")
            m_WallInsulation = storage.ReadDouble("WallInsulation", 0) * UnitRValue.RSI
            m_FloorInsulation = storage.ReadDouble("FloorInsulation", 0) * UnitRValue.RSI
            m_EdgeInsulation = storage.ReadDouble("EdgeInsulation", 0) * UnitRValue.RSI
            Dim depth = storage.ReadDouble("InsulationDepth", -1)
            m_InsulationDepth = If(depth < 0, Nothing, depth * UnitLength.Meters)
        End Sub

        ''' <summary>True for a basement's settings.</summary>
        Public ReadOnly Property IsBasement As Boolean
            Get
                Return TypeOf Me Is CSABasementSettings
            End Get
        End Property

        ''' <summary>True for a slab on grade's settings.</summary>
        Public ReadOnly Property IsSlabOnGrade As Boolean
            Get
                Return TypeOf Me Is CSASlabSettings
            End Get
        End Property

        ''' <summary>The foundation these settings make up, with its code, description and section picture.</summary>
        Public ReadOnly Property CurrentFoundation As CSAFoundationConfiguration
            Get
                Return New CSAFoundationConfiguration(Me)
            End Get
        End Property

        ''' <summary>
        ''' The settings as label and text pairs: the insulations the foundation kind uses, written
        ''' with <paramref name="insulation"/>, and the insulation depth with <paramref name="length"/>.
        ''' </summary>
        Public Function SettingsTextList(insulation As MeasureInputTemplate(Of UnitRValue), length As MeasureInputTemplate(Of UnitLength)) As List(Of KeyValuePair(Of String, String))
            Dim list As New List(Of KeyValuePair(Of String, String))
            If Not IsSlabOnGrade Then list.Add(New KeyValuePair(Of String, String)("Wall insulation", insulation.ValueUnitsText(m_WallInsulation)))
            list.Add(New KeyValuePair(Of String, String)("Floor insulation", insulation.ValueUnitsText(m_FloorInsulation)))
            If Not IsBasement Then list.Add(New KeyValuePair(Of String, String)("Edge insulation", insulation.ValueUnitsText(m_EdgeInsulation)))
            If m_InsulationDepth IsNot Nothing Then list.Add(New KeyValuePair(Of String, String)("Insulation depth", length.ValueUnitsText(m_InsulationDepth)))
            Return list
        End Function

        ''' <summary>A copy of the settings.</summary>
        Public Function Clone() As CSAFoundationSettings
            Return DirectCast(MemberwiseClone(), CSAFoundationSettings)
        End Function
    End Class
End Namespace

Namespace Belderio.HeatLoss.CSA2012.Basements
    ''' <summary>Insulation of a basement foundation.</summary>
    Public Class CSABasementSettings
        Inherits CSAFoundationSettings
    End Class

    ''' <summary>Insulation of a slab on grade foundation.</summary>
    Public Class CSASlabSettings
        Inherits CSAFoundationSettings
    End Class
End Namespace

Namespace Belderio.HeatLoss.CSA2012.Basements
    ''' <summary>
    ''' A foundation as the reports name and draw it: a code for its kind and the insulated parts
    ''' (B basement or S slab, then W wall, F floor, E edge), a description and a section sketch.
    ''' </summary>
    Public Class CSAFoundationConfiguration
        Private ReadOnly m_Settings As CSAFoundationSettings

        Public Sub New(settings As CSAFoundationSettings)
            m_Settings = settings
        End Sub

        Private Function Has(r As Measure(Of UnitRValue)) As Boolean
            Return r IsNot Nothing AndAlso SI.Rsi(r) > 0
        End Function

        ''' <summary>Code of the kind and its insulated parts, such as BWF or SE.</summary>
        Public ReadOnly Property CSAID As String
            Get
                Dim id = If(m_Settings.IsSlabOnGrade, "S", "B")
                If Not m_Settings.IsSlabOnGrade AndAlso Has(m_Settings.WallInsulation) Then id &= "W"
                If Has(m_Settings.FloorInsulation) Then id &= "F"
                If Not m_Settings.IsBasement AndAlso Has(m_Settings.EdgeInsulation) Then id &= "E"
                Return id
            End Get
        End Property

        ''' <summary>The description, then which parts are insulated.</summary>
        Public ReadOnly Property DetailedDescriptionFormatted As String
            Get
                Dim parts As New List(Of String)
                If Not m_Settings.IsSlabOnGrade AndAlso Has(m_Settings.WallInsulation) Then parts.Add("insulated walls")
                If Has(m_Settings.FloorInsulation) Then parts.Add("insulated floor")
                If Not m_Settings.IsBasement AndAlso Has(m_Settings.EdgeInsulation) Then parts.Add("insulated edge")
                Dim kind = If(m_Settings.IsSlabOnGrade, "Slab on grade", "Basement")
                Dim text = If(String.IsNullOrEmpty(m_Settings.Description), kind, m_Settings.Description)
                Return text & If(parts.Count = 0, ", uninsulated", ", " & String.Join(", ", parts))
            End Get
        End Property

        ''' <summary>A section sketch: grade, the wall (basement) and floor, insulated parts in yellow.</summary>
        Public Function GetFoundationImage() As System.Drawing.Image
            Dim bmp As New System.Drawing.Bitmap(120, 80)
            Using g = System.Drawing.Graphics.FromImage(bmp)
                g.Clear(System.Drawing.Color.White)
                Dim concrete = System.Drawing.Brushes.Gray, ins = System.Drawing.Brushes.Gold
                Dim grade As Integer = If(m_Settings.IsSlabOnGrade, 40, 15)
                g.FillRectangle(System.Drawing.Brushes.Tan, 0, grade, 40, 80 - grade)
                g.DrawLine(System.Drawing.Pens.Black, 0, grade, 40, grade)
                If m_Settings.IsSlabOnGrade Then
                    g.FillRectangle(concrete, 40, 36, 80, 8)
                    If Has(m_Settings.FloorInsulation) Then g.FillRectangle(ins, 40, 44, 80, 4)
                    If Has(m_Settings.EdgeInsulation) Then g.FillRectangle(ins, 36, 36, 4, 24)
                Else
                    g.FillRectangle(concrete, 40, 5, 8, 65)
                    g.FillRectangle(concrete, 48, 64, 72, 6)
                    If Has(m_Settings.WallInsulation) Then g.FillRectangle(ins, 48, 5, 4, 59)
                    If Has(m_Settings.FloorInsulation) Then g.FillRectangle(ins, 52, 60, 68, 4)
                End If
            End Using
            Return bmp
        End Function
    End Class
End Namespace

Namespace Belderio.HeatLoss.CSA2012.Basements
    ''' <summary>A whole heated slab's loss: to outdoors through its exposed edge and to the ground below.</summary>
    Public Class CSASlabHeatingResult
        ''' <summary>Edge loss plus ground loss.</summary>
        Public Property HeatLoad As Measure(Of UnitPower) = UnitPower.Zero
        ''' <summary>Loss through the exposed edge.</summary>
        Public Property EdgeLoss As Measure(Of UnitPower) = UnitPower.Zero
        ''' <summary>Loss down into the ground.</summary>
        Public Property GroundLoss As Measure(Of UnitPower) = UnitPower.Zero
    End Class

    ''' <summary>
    ''' The loss of a whole slab on grade held at one temperature: F·P·(Tslab − Tout) through the
    ''' exposed edge (F for the edge insulation) and U·A·(Tslab − Tground) down into the ground, U the
    ''' ground path mean for a width of 4·area/perimeter through the floor insulation and concrete.
    ''' Soil within 2 m of a water table counts as wet (high conductivity).
    ''' </summary>
    Public NotInheritable Class CSASlabCalculation
        Private Sub New()
        End Sub

        ''' <param name="slabTemp">The slab's temperature; Nothing for an unheated slab at <paramref name="spaceTemp"/>.</param>
        Public Shared Function CalculateSlabHeating(location As DesignLocation, settings As CSAFoundationSettings, groundTemp As Measure(Of UnitTemperature),
                                                    soilK As Measure(Of UnitThermalConductivity), waterTableDepth As Measure(Of UnitLength),
                                                    area As Measure(Of UnitArea), exposedLength As Measure(Of UnitLength), perimeter As Measure(Of UnitLength),
                                                    slabTemp As Measure(Of UnitTemperature), spaceTemp As Measure(Of UnitTemperature)) As CSASlabHeatingResult
            If location Is Nothing OrElse location.OutdoorHeatingDesignTemp Is Nothing Then Throw New ArgumentException("The location has no heating design temperature.", NameOf(location))
            Dim t = SI.C(If(slabTemp, spaceTemp))
            Dim tOut = SI.C(location.OutdoorHeatingDesignTemp)
            Dim tGround = If(groundTemp Is Nothing, tOut, SI.C(groundTemp))
            Dim a = SI.M2(area), p = SI.M(exposedLength), perim = SI.M(perimeter)
            Dim edgeRsi = If(settings Is Nothing, 0, SI.Rsi(settings.EdgeInsulation))
            Dim floorRsi = If(settings Is Nothing, 0, SI.Rsi(settings.FloorInsulation))
            Dim k = soilK.ConvertTo(UnitThermalConductivity.k_SI)
            If waterTableDepth IsNot Nothing AndAlso SI.M(waterTableDepth) <= 2.0 Then k = Calculations.GetSoilKValue(SoilType.HighConductivity).ConvertTo(UnitThermalConductivity.k_SI)
            Dim edge = Math.Max(0, Calculations.SlabEdgeFactor(edgeRsi) * p * (t - tOut))
            Dim width = If(perim > 0, 4 * a / perim, Math.Sqrt(Math.Max(0, a)))
            Dim ground = Math.Max(0, Calculations.BasementFloorU(width, 0, k, floorRsi + Calculations.ConcreteFloorRsi) * a * (t - tGround))
            Return New CSASlabHeatingResult With {.EdgeLoss = SI.Power(edge), .GroundLoss = SI.Power(ground), .HeatLoad = SI.Power(edge + ground)}
        End Function
    End Class
End Namespace
