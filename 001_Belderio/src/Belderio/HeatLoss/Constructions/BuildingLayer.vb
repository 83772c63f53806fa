Imports Belderio.Units

Namespace Belderio.HeatLoss
    ''' <summary>
    ''' One layer of a construction: a thickness with a thermal resistance.
    ''' </summary>
    Public MustInherit Class BuildingLayer
        Implements Library.IObjectState

#Region "Fields"
        Private m_Name As String = ""
        Private m_Thickness As Measure(Of UnitLength) = UnitLength.Zero
        Private m_AllowEdit As Boolean
        Private m_Color As Color = Color.Gray
        Private m_TextureName As String = ""
#End Region

        ''' <summary>Display name.</summary>
        Public Property Name As String
            Get
                Return m_Name
            End Get
            Set(value As String)
                m_Name = value
            End Set
        End Property

        ''' <summary>Layer thickness.</summary>
        Public Overridable Property Thickness As Measure(Of UnitLength)
            Get
                Return m_Thickness
            End Get
            Set(value As Measure(Of UnitLength))
                m_Thickness = value
            End Set
        End Property

        ''' <summary>True where the user may edit the layer.</summary>
        Public Property AllowEdit As Boolean
            Get
                Return m_AllowEdit
            End Get
            Set(value As Boolean)
                m_AllowEdit = value
            End Set
        End Property

        ''' <summary>Colour the layer is drawn in.</summary>
        Public Property Color As Color
            Get
                Return m_Color
            End Get
            Set(value As Color)
                m_Color = value
            End Set
        End Property

        ''' <summary>Texture the layer is drawn with.</summary>
        Public Property TextureName As String
            Get
                Return m_TextureName
            End Get
            Set(value As String)
                m_TextureName = value
            End Set
        End Property

        ''' <summary>Name to show for the layer in place of its own; empty for none.</summary>
        Public Property LayerNameOverride As String = ""

        ''' <summary>Texture of the layer's top face where it differs from the sides; empty for none.</summary>
        Public Property TopTextureName As String = ""

        ''' <summary>Texture of the layer's bottom face where it differs from the sides; empty for none.</summary>
        Public Property BottomTextureName As String = ""

        ''' <summary>Thermal resistance of the layer.</summary>
        Public MustOverride ReadOnly Property Rv As Measure(Of UnitRValue)

        ''' <summary>A copy of the layer.</summary>
        ''' <summary>The layer's name, thickness (m), colour and texture as stored values.</summary>
        Public Overridable Function SaveState() As Library.Storage Implements Library.IObjectState.SaveState
            Dim st As New Library.Storage
            st.WriteValue("Name", m_Name)
            st.WriteValue("Thickness", SI.M(m_Thickness))
            st.WriteValue("Color", m_Color.ToArgb())
            st.WriteValue("TextureName", m_TextureName)
            Return st
        End Function

        ''' <summary>Takes the layer's values from stored values; missing ones keep their present value.</summary>
        Public Overridable Sub RestoreState(storage As Library.Storage) Implements Library.IObjectState.RestoreState
            m_Name = storage.ReadString("Name", m_Name)
            m_Thickness = storage.ReadDouble("Thickness", SI.M(m_Thickness)) * UnitLength.Meters
            m_Color = Color.FromArgb(storage.ReadInteger("Color", m_Color.ToArgb()))
            m_TextureName = storage.ReadString("TextureName", m_TextureName)
        End Sub

        Public Overridable Function Clone() As BuildingLayer
            Return DirectCast(MemberwiseClone(), BuildingLayer)
        End Function

        Public Overrides Function ToString() As String
            Return m_Name
        End Function
    End Class

    ''' <summary>
    ''' A layer given directly by its thickness and R value.
    ''' </summary>
    Public Class BuildingLayerSimple
        Inherits BuildingLayer

        Private m_Rv As Measure(Of UnitRValue) = 0.0 * UnitRValue.R

        Public Sub New()
        End Sub

        ''' <summary>A named layer of the given thickness and resistance.</summary>
        Public Sub New(name As String, thickness As Measure(Of UnitLength), rv As Measure(Of UnitRValue))
            Me.Name = name
            Me.Thickness = thickness
            m_Rv = rv
        End Sub

        ''' <summary>The layer's resistance as entered.</summary>
        Public Overrides ReadOnly Property Rv As Measure(Of UnitRValue)
            Get
                Return m_Rv
            End Get
        End Property

        ''' <summary>The layer's values with its resistance (RSI).</summary>
        Public Overrides Function SaveState() As Library.Storage
            Dim st = MyBase.SaveState()
            st.WriteValue("Rv", SI.Rsi(m_Rv))
            Return st
        End Function

        ''' <summary>Takes the layer's values and resistance from stored values.</summary>
        Public Overrides Sub RestoreState(storage As Library.Storage)
            MyBase.RestoreState(storage)
            m_Rv = storage.ReadDouble("Rv", SI.Rsi(m_Rv)) * UnitRValue.RSI
        End Sub

        ''' <summary>Sets the resistance.</summary>
        Public Overridable Sub SetRv(value As Measure(Of UnitRValue))
            m_Rv = value
        End Sub
    End Class

    ''' <summary>
    ''' A layer of a material: R = thickness / k.
    ''' </summary>
    Public Class BuildingLayerMaterial
        Inherits BuildingLayerSimple

        Private m_Material As BuildingMaterial

        Public Sub New()
        End Sub

        ''' <summary>A layer of <paramref name="material"/> of the given thickness.</summary>
        Public Sub New(material As BuildingMaterial, thickness As Measure(Of UnitLength))
            m_Material = material
            Me.Name = material.Name
            Me.Thickness = thickness
        End Sub

        ''' <summary>The layer's material.</summary>
        Public Property Material As BuildingMaterial
            Get
                Return m_Material
            End Get
            Set(value As BuildingMaterial)
                m_Material = value
                If value IsNot Nothing AndAlso String.IsNullOrEmpty(Name) Then Name = value.Name
            End Set
        End Property

        ''' <summary>Thickness over conductivity; zero with no material.</summary>
        Public Overrides ReadOnly Property Rv As Measure(Of UnitRValue)
            Get
                If m_Material Is Nothing Then Return 0.0 * UnitRValue.R
                Return m_Material.RvForThickness(Thickness)
            End Get
        End Property

        Public Overrides Function Clone() As BuildingLayer
            Dim c = DirectCast(MyBase.Clone(), BuildingLayerMaterial)
            If m_Material IsNot Nothing Then c.m_Material = m_Material.Clone
            Return c
        End Function
    End Class

    ''' <summary>
    ''' The layers of a construction, outside to inside.
    ''' </summary>
    Public Class BuildingLayerCollection
        Inherits System.Collections.ObjectModel.Collection(Of BuildingLayer)

        ''' <summary>Sum of the layers' resistances (layers in series).</summary>
        Public ReadOnly Property TotalRv As Measure(Of UnitRValue)
            Get
                Dim rsi As Double = 0
                For Each l In Me
                    rsi += l.Rv.ConvertTo(UnitRValue.RSI)
                Next
                Return rsi * UnitRValue.RSI
            End Get
        End Property

        ''' <summary>Sum of the layers' thicknesses.</summary>
        Public ReadOnly Property TotalThickness As Measure(Of UnitLength)
            Get
                Dim m As Double = 0
                For Each l In Me
                    If l.Thickness IsNot Nothing Then m += l.Thickness.ConvertTo(UnitLength.Meters)
                Next
                Return m * UnitLength.Meters
            End Get
        End Property

        ''' <summary>A copy holding copies of the layers.</summary>
        ''' <summary>The first layer of this name (case ignored), Nothing where none.</summary>
        Public Function FindLayerByName(name As String) As BuildingLayer
            Return Me.FirstOrDefault(Function(l) String.Equals(l.Name, name, StringComparison.OrdinalIgnoreCase))
        End Function

        ''' <summary>True where a layer of this name (case ignored) is in the list.</summary>
        Public Overloads Function Contains(name As String) As Boolean
            Return FindLayerByName(name) IsNot Nothing
        End Function

        Public Function Clone() As BuildingLayerCollection
            Dim c As New BuildingLayerCollection
            For Each l In Me
                c.Add(l.Clone)
            Next
            Return c
        End Function
    End Class

    ''' <summary>
    ''' A layer made of several layers in series, such as a panel assembly.
    ''' </summary>
    Public Class BuildingCompositeLayer
        Inherits BuildingLayer
        Implements IBuildingConstruction

        Private m_Layers As New BuildingLayerCollection
        Private m_StructureType As StructureConstructionTypes = StructureConstructionTypes.CustomComposite

        ''' <summary>The layers, outside to inside.</summary>
        Public ReadOnly Property Layers As BuildingLayerCollection
            Get
                Return m_Layers
            End Get
        End Property

        ''' <summary>The element the assembly makes up.</summary>
        Public Property StructureType As StructureConstructionTypes Implements IBuildingConstruction.StructureType
            Get
                Return m_StructureType
            End Get
            Set(value As StructureConstructionTypes)
                m_StructureType = value
            End Set
        End Property

        Private Property ConstructionName As String Implements IBuildingConstruction.Name
            Get
                Return Name
            End Get
            Set(value As String)
                Name = value
            End Set
        End Property

        ''' <summary>The first framed layer (the joists of a panel assembly), Nothing where none.</summary>
        Public ReadOnly Property JoistLayer As FramedLayer
            Get
                Return m_Layers.OfType(Of FramedLayer)().FirstOrDefault()
            End Get
        End Property

        ''' <summary>Sum of the layers' resistances.</summary>
        Public Overrides ReadOnly Property Rv As Measure(Of UnitRValue) Implements IBuildingConstruction.Rv
            Get
                Return m_Layers.TotalRv
            End Get
        End Property

        ''' <summary>The assembly as text.</summary>
        Public ReadOnly Property StructureTypeText As String Implements IBuildingConstruction.StructureTypeText
            Get
                Return m_StructureType.ToString.Replace("_", " ").Trim
            End Get
        End Property

        ''' <summary>Manual J construction number, where one is given.</summary>
        Public Property MJCode As String = "" Implements IBuildingConstruction.MJCode

        ''' <summary>U = 1 / R.</summary>
        Public ReadOnly Property U_Value As Measure(Of UnitUValue) Implements IBuildingConstruction.U_Value
            Get
                Return ConstructionCompare.UFromR(Rv, Name)
            End Get
        End Property

        ''' <summary>Opaque: zero.</summary>
        Public ReadOnly Property SHGC As Double Implements IBuildingConstruction.SHGC
            Get
                Return 0
            End Get
        End Property

        ''' <summary>Base cooling load temperature difference, where one is set.</summary>
        Public Property BaseCLTD As Measure(Of UnitTemperatureDiff) Implements IBuildingConstruction.BaseCLTD

        ''' <summary>Same name, element and R value.</summary>
        Public Function IsEqualTo(other As IBuildingConstruction) As Boolean Implements IBuildingConstruction.IsEqualTo
            Return ConstructionCompare.SameConstruction(Me, other)
        End Function

        Public Overrides Function Clone() As BuildingLayer
            Dim c = DirectCast(MyBase.Clone(), BuildingCompositeLayer)
            c.m_Layers = m_Layers.Clone
            Return c
        End Function
    End Class

    ''' <summary>Which face of a framed layer its inside layers lie against.</summary>
    Public Enum FrameInsideLayerAlignment
        Bottom = 0
        Top = 1
    End Enum

    ''' <summary>A framing member's cross-section and conductivity (softwood by default).</summary>
    Public Class BuildingFramingMember
        ''' <summary>Width across the layer (1.5 in for dimension lumber).</summary>
        Public Property Width As Measure(Of UnitLength) = 1.5 * UnitLength.Inches
        ''' <summary>Thermal conductivity of the member (softwood 0.12 W/m·K).</summary>
        Public Property Conductivity As Measure(Of UnitThermalConductivity) = 0.12 * UnitThermalConductivity.k_SI
    End Class

    ''' <summary>Framing members at a spacing, centre to centre.</summary>
    Public Class BuildingFraming
        Public Property Spacing As Measure(Of UnitLength) = 16.0 * UnitLength.Inches
        Public Property FramingMember As BuildingFramingMember = New BuildingFramingMember

        ''' <summary>Share of the area the members take: width / spacing (at most 1).</summary>
        Public ReadOnly Property FramingFraction As Double
            Get
                Dim sp = SI.M(Spacing)
                If sp <= 0 Then Return 1
                Return Math.Min(1, SI.M(FramingMember.Width) / sp)
            End Get
        End Property
    End Class

    ''' <summary>
    ''' A layer of framing with other layers between the members (joists with insulation): the
    ''' members and the bays conduct side by side, so 1/R = f / R_frame + (1 − f) / R_bay, with f
    ''' the framing fraction, R_frame = thickness / k of the members, and R_bay the inside layers'
    ''' resistance (an air gap filling any depth they leave counts as RSI 0.18).
    ''' </summary>
    Public Class FramedLayer
        Inherits BuildingLayer

        Private m_Framing As New BuildingFraming
        Private m_InsideLayer As New BuildingCompositeLayer

        Public Property Framing As BuildingFraming
            Get
                Return m_Framing
            End Get
            Set(value As BuildingFraming)
                m_Framing = value
            End Set
        End Property

        ''' <summary>The layers between the members.</summary>
        Public Property InsideLayer As BuildingCompositeLayer
            Get
                Return m_InsideLayer
            End Get
            Set(value As BuildingCompositeLayer)
                m_InsideLayer = value
            End Set
        End Property

        Public Property InsideLayerAlignment As FrameInsideLayerAlignment

        Public Overrides ReadOnly Property Rv As Measure(Of UnitRValue)
            Get
                Dim t = SI.M(Thickness)
                If t <= 0 Then Return 0.0 * UnitRValue.RSI
                Dim k = m_Framing.FramingMember.Conductivity.ConvertTo(UnitThermalConductivity.k_SI)
                Dim rFrame = t / k
                Dim inside = If(m_InsideLayer Is Nothing, 0, SI.Rsi(m_InsideLayer.Layers.TotalRv))
                Dim gap = t - If(m_InsideLayer Is Nothing, 0, SI.M(m_InsideLayer.Layers.TotalThickness))
                Dim rBay = inside + If(gap > 0.000001, 0.18, 0)
                Dim f = m_Framing.FramingFraction
                Dim u = f / rFrame + If(rBay > 0, (1 - f) / rBay, If(f < 1, Double.PositiveInfinity, 0))
                Return (1 / u) * UnitRValue.RSI
            End Get
        End Property

        Public Overrides Function Clone() As BuildingLayer
            Dim c = DirectCast(MyBase.Clone(), FramedLayer)
            c.m_InsideLayer = If(m_InsideLayer Is Nothing, Nothing, DirectCast(m_InsideLayer.Clone(), BuildingCompositeLayer))
            c.m_Framing = New BuildingFraming With {.Spacing = m_Framing.Spacing, .FramingMember = New BuildingFramingMember With {.Width = m_Framing.FramingMember.Width, .Conductivity = m_Framing.FramingMember.Conductivity}}
            Return c
        End Function
    End Class
End Namespace
