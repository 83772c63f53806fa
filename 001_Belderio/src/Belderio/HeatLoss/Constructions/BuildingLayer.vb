Imports Belderio.Units

Namespace Belderio.HeatLoss
    ''' <summary>
    ''' One layer of a construction: a thickness with a thermal resistance.
    ''' </summary>
    Public MustInherit Class BuildingLayer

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

        ''' <summary>Thermal resistance of the layer.</summary>
        Public MustOverride ReadOnly Property Rv As Measure(Of UnitRValue)

        ''' <summary>A copy of the layer.</summary>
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

        ''' <summary>Sets the resistance.</summary>
        Public Sub SetRv(value As Measure(Of UnitRValue))
            m_Rv = value
        End Sub
    End Class

    ''' <summary>
    ''' A layer of a material: R = thickness / k.
    ''' </summary>
    Public Class BuildingLayerMaterial
        Inherits BuildingLayer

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
End Namespace
