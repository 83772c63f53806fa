Imports System.Collections.ObjectModel
Imports Belderio.Units

Namespace Belderio.Radiant

    ''' <summary>
    ''' The design settings of a radiant panel: its structure, tube type, spacing, circuit lengths
    ''' and water temperature drop.
    ''' </summary>
    Public Class RadiantPanel

        ''' <summary>Name.</summary>
        Public Property Name As String = String.Empty

        ''' <summary>Notes.</summary>
        Public Property Notes As String = String.Empty

        ''' <summary>The panel build-up.</summary>
        Public Property PanelStructure As RadiantPanelStructure

        ''' <summary>ID of the panel structure.</summary>
        Public ReadOnly Property PanelStructureID As String
            Get
                Return If(PanelStructure Is Nothing, String.Empty, PanelStructure.ID)
            End Get
        End Property

        ''' <summary>ID of the tube type.</summary>
        Public Property TubeTypeID As String = String.Empty

        ''' <summary>Tube spacing new circuits get.</summary>
        Public Property DefaultSpacing As Measure(Of UnitLength)

        ''' <summary>Length circuits are laid out to.</summary>
        Public Property TargetLength As Measure(Of UnitLength)

        ''' <summary>Circuit length above which a warning is given.</summary>
        Public Property CircuitWarningLimit As Measure(Of UnitLength)

        ''' <summary>Design drop of the water temperature along a circuit when heating.</summary>
        Public Property Heating_DeltaT As Measure(Of UnitTemperatureDiff)

        ''' <summary>How the circuits' temperature drop and flow are set.</summary>
        Public Property DeltaTMode As CircuitDeltaTMode = CircuitDeltaTMode.UseDesignDeltaT

        ''' <summary>True when the tubes hang in the joist spaces.</summary>
        Public ReadOnly Property IsTubingInJoists As Boolean
            Get
                Return PanelStructure IsNot Nothing AndAlso PanelStructure.IsTubingInJoists
            End Get
        End Property

        ''' <summary>
        ''' The spacing a reset goes back to: the structure's, or DefaultSpacing without a structure.
        ''' </summary>
        Public Function GetResetSpacing() As Measure(Of UnitLength)
            If PanelStructure IsNot Nothing AndAlso PanelStructure.DefaultSpacing IsNot Nothing Then Return PanelStructure.DefaultSpacing
            Return DefaultSpacing
        End Function

        ''' <summary>A copy with its own structure.</summary>
        Public Function Clone() As RadiantPanel
            Dim c As RadiantPanel = DirectCast(MemberwiseClone(), RadiantPanel)
            If PanelStructure IsNot Nothing Then c.PanelStructure = PanelStructure.Clone()
            Return c
        End Function

        ''' <summary>The name.</summary>
        Public Overrides Function ToString() As String
            Return Name
        End Function

    End Class

    ''' <summary>
    ''' The fluids a project may use.
    ''' </summary>
    Public Class FluidCollection
        Inherits Collection(Of Fluid)

        ''' <summary>True when a fluid equal to fluid is in the list.</summary>
        Public Function ContainsEqual(ByVal fluid As Fluid) As Boolean
            Return Me.Any(Function(f) f.IsEqualTo(fluid))
        End Function

        ''' <summary>True when the glycol at the percentage is in the list.</summary>
        Public Overloads Function Contains(ByVal glycolPercentage As Double, ByVal glycolType As Fluid.avGlycolType) As Boolean
            Return ContainsEqual(New Fluid(glycolPercentage, glycolType))
        End Function

    End Class

End Namespace
