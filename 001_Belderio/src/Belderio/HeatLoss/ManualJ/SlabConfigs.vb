Namespace Belderio.HeatLoss.ManualJ
    ''' <summary>A Manual J slab on grade insulation configuration (construction 22).</summary>
    Public Class MJSlabConfig
        Public Sub New(id As String, description As String, usesInsulation As Boolean)
            Me.ID = id
            Me.Description = description
            Me.UsesInsulation = usesInsulation
        End Sub

        ''' <summary>Configuration code.</summary>
        Public ReadOnly Property ID As String
        ''' <summary>Code and description.</summary>
        Public ReadOnly Property Description As String
        ''' <summary>False where the configuration has no insulation (its R value is ignored).</summary>
        Public ReadOnly Property UsesInsulation As Boolean

        Public Overrides Function ToString() As String
            Return Description
        End Function
    End Class

    ''' <summary>The slab on grade configurations.</summary>
    Public NotInheritable Class MJSlabConfigCollection
        Private Sub New()
        End Sub

        ''' <summary>Every configuration.</summary>
        Public Shared ReadOnly Property Items As List(Of MJSlabConfig)
            Get
                Return New List(Of MJSlabConfig) From {
                    New MJSlabConfig("22A", "22A - No edge insulation", False),
                    New MJSlabConfig("22B", "22B - Vertical edge insulation", True),
                    New MJSlabConfig("22C", "22C - Horizontal edge insulation, 2 ft", True),
                    New MJSlabConfig("22D", "22D - Insulation under the whole slab", True)}
            End Get
        End Property

        ''' <summary>The configuration with this code, or Nothing.</summary>
        Public Shared Function Find(id As String) As MJSlabConfig
            Return Items.FirstOrDefault(Function(c) String.Equals(c.ID, id, StringComparison.OrdinalIgnoreCase))
        End Function

        ''' <summary>The configuration's description; the code itself where it is unknown (empty for none).</summary>
        Public Shared Function SafeGetDescription(id As String) As String
            Dim c = Find(id)
            If c Is Nothing Then Return If(id, "")
            Return c.Description
        End Function
    End Class
End Namespace
