Imports Belderio.Units
Imports Belderio.HeatLoss.CSA
Imports Belderio.HeatLoss.CSA2012.Basements

Namespace Belderio.HeatLoss
    ''' <summary>
    ''' Shows a foundation as a construction for the construction lists: its description as the
    ''' name and its insulation as the R value.
    ''' </summary>
    Public MustInherit Class FoundationConstructionAdapter
        Implements IBuildingConstruction

        Private m_Name As String
        Private ReadOnly m_Rv As Measure(Of UnitRValue)
        Private m_StructureType As StructureConstructionTypes

        Protected Sub New(name As String, rv As Measure(Of UnitRValue), structureType As StructureConstructionTypes)
            m_Name = name
            m_Rv = If(rv, 0.0 * UnitRValue.R)
            m_StructureType = structureType
        End Sub

        ''' <summary>The foundation's description.</summary>
        Public Property Name As String Implements IBuildingConstruction.Name
            Get
                Return m_Name
            End Get
            Set(value As String)
                m_Name = value
            End Set
        End Property

        ''' <summary>The foundation's insulation.</summary>
        Public ReadOnly Property Rv As Measure(Of UnitRValue) Implements IBuildingConstruction.Rv
            Get
                Return m_Rv
            End Get
        End Property

        ''' <summary>Slab or basement.</summary>
        Public Property StructureType As StructureConstructionTypes Implements IBuildingConstruction.StructureType
            Get
                Return m_StructureType
            End Get
            Set(value As StructureConstructionTypes)
                m_StructureType = value
            End Set
        End Property

        ''' <summary>The kind of foundation as text.</summary>
        Public MustOverride ReadOnly Property StructureTypeText As String Implements IBuildingConstruction.StructureTypeText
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

        Public Overrides Function ToString() As String
            Return m_Name
        End Function
    End Class

    ''' <summary>A CSA F280-M90 slab as a construction.</summary>
    Public Class SlabConstructionAdapter
        Inherits FoundationConstructionAdapter

        Private ReadOnly m_Slab As CSASlab

        Public Sub New(slab As CSASlab)
            MyBase.New(slab.Description, slab.Insulation, StructureConstructionTypes.Floor)
            m_Slab = slab
        End Sub

        ''' <summary>Where the construction comes from.</summary>
        Public ReadOnly Property Source As String
            Get
                Return "CSA F280-M90"
            End Get
        End Property

        ''' <summary>The slab's insulation.</summary>
        Public ReadOnly Property InsulationRv As Measure(Of UnitRValue)
            Get
                Return m_Slab.Insulation
            End Get
        End Property

        Public Overrides ReadOnly Property StructureTypeText As String
            Get
                Return "Slab on Grade"
            End Get
        End Property
    End Class

    ''' <summary>A CSA F280-M90 basement as a construction (its wall insulation).</summary>
    Public Class BasementConstructionAdapter
        Inherits FoundationConstructionAdapter

        Private ReadOnly m_Basement As CSABasement

        Public Sub New(basement As CSABasement)
            MyBase.New(basement.Description, basement.WallInsulation, StructureConstructionTypes.BasementConstruction)
            m_Basement = basement
        End Sub

        ''' <summary>Where the construction comes from.</summary>
        Public ReadOnly Property Source As String
            Get
                Return "CSA F280-M90"
            End Get
        End Property

        ''' <summary>The basement's wall insulation.</summary>
        Public ReadOnly Property WallInsulationRv As Measure(Of UnitRValue)
            Get
                Return m_Basement.WallInsulation
            End Get
        End Property

        ''' <summary>The basement's floor insulation.</summary>
        Public ReadOnly Property FloorInsulationRv As Measure(Of UnitRValue)
            Get
                Return m_Basement.FloorInsulation
            End Get
        End Property

        Public Overrides ReadOnly Property StructureTypeText As String
            Get
                Return "Basement"
            End Get
        End Property
    End Class

    ''' <summary>A CSA F280-12 slab foundation as a construction (its edge insulation).</summary>
    Public Class CSASlabConstructionAdapter
        Inherits FoundationConstructionAdapter

        Private ReadOnly m_Settings As CSAFoundationSettings

        Public Sub New(settings As CSAFoundationSettings)
            MyBase.New(settings.Description, settings.EdgeInsulation, StructureConstructionTypes.Floor)
            m_Settings = settings
        End Sub

        ''' <summary>Where the construction comes from.</summary>
        Public ReadOnly Property Source As String
            Get
                Return "CSA F280-12"
            End Get
        End Property

        ''' <summary>The foundation's settings as "label: text" pairs joined by commas.</summary>
        Public Function Options(insulation As MeasureInputTemplate(Of UnitRValue), length As MeasureInputTemplate(Of UnitLength)) As String
            Return String.Join(", ", m_Settings.SettingsTextList(insulation, length).Select(Function(kv) kv.Key & ": " & kv.Value))
        End Function

        Public Overrides ReadOnly Property StructureTypeText As String
            Get
                Return "Slab on Grade"
            End Get
        End Property
    End Class

    ''' <summary>A CSA F280-12 basement foundation as a construction (its wall insulation).</summary>
    Public Class CSABasementConstructionAdapter
        Inherits FoundationConstructionAdapter

        Private ReadOnly m_Settings As CSAFoundationSettings

        Public Sub New(settings As CSAFoundationSettings)
            MyBase.New(settings.Description, settings.WallInsulation, StructureConstructionTypes.BasementConstruction)
            m_Settings = settings
        End Sub

        ''' <summary>Where the construction comes from.</summary>
        Public ReadOnly Property Source As String
            Get
                Return "CSA F280-12"
            End Get
        End Property

        ''' <summary>The foundation's settings as "label: text" pairs joined by commas.</summary>
        Public Function Options(insulation As MeasureInputTemplate(Of UnitRValue), length As MeasureInputTemplate(Of UnitLength)) As String
            Return String.Join(", ", m_Settings.SettingsTextList(insulation, length).Select(Function(kv) kv.Key & ": " & kv.Value))
        End Function

        Public Overrides ReadOnly Property StructureTypeText As String
            Get
                Return "Basement"
            End Get
        End Property
    End Class
End Namespace
