Namespace Belderio.Radiant

    ' A radiant floor's construction in the heat loss reports' component tables and construction
    ' legend: the whole panel assembly, as the heat loss methods take a radiant floor's resistance.
    Partial Public Class RadiantPanelStructure
        Implements HeatLoss.IBuildingConstruction

        ''' <summary>The user's notes on the structure, printed under it in the radiant panel report.</summary>
        Public Property Notes As String = String.Empty

#Region " IBuildingConstruction "
        Private Property ConstructionName As String Implements HeatLoss.IBuildingConstruction.Name
            Get
                Return Name
            End Get
            Set(value As String)
                Name = value
            End Set
        End Property

        Private ReadOnly Property ConstructionRv As Units.Measure(Of Units.UnitRValue) Implements HeatLoss.IBuildingConstruction.Rv
            Get
                Return PanelAssembly.Rv
            End Get
        End Property

        Private Property ConstructionStructureType As HeatLoss.StructureConstructionTypes = HeatLoss.StructureConstructionTypes.Radiant Implements HeatLoss.IBuildingConstruction.StructureType

        Private ReadOnly Property ConstructionStructureTypeText As String Implements HeatLoss.IBuildingConstruction.StructureTypeText
            Get
                Return ConstructionStructureType.ToString()
            End Get
        End Property

        Private Property ConstructionMJCode As String = String.Empty Implements HeatLoss.IBuildingConstruction.MJCode

        Private ReadOnly Property ConstructionU_Value As Units.Measure(Of Units.UnitUValue) Implements HeatLoss.IBuildingConstruction.U_Value
            Get
                Return HeatLoss.UFromR(PanelAssembly.Rv, Name)
            End Get
        End Property

        Private ReadOnly Property ConstructionSHGC As Double Implements HeatLoss.IBuildingConstruction.SHGC
            Get
                Return 0
            End Get
        End Property

        Private Property ConstructionBaseCLTD As Units.Measure(Of Units.UnitTemperatureDiff) Implements HeatLoss.IBuildingConstruction.BaseCLTD

        Private Function ConstructionIsEqualTo(other As HeatLoss.IBuildingConstruction) As Boolean Implements HeatLoss.IBuildingConstruction.IsEqualTo
            Return IsEqualTo(TryCast(other, RadiantPanelStructure))
        End Function
#End Region

    End Class

    Partial Public Class PanelStructureCollection

        ''' <summary>The first structure with the name (case ignored), or Nothing.</summary>
        Public Function GetPanelByName(ByVal name As String) As RadiantPanelStructure
            For Each p As RadiantPanelStructure In Me
                If String.Equals(p.Name, name, StringComparison.OrdinalIgnoreCase) Then Return p
            Next
            Return Nothing
        End Function

    End Class

    Partial Public Class TubeTypeCollection

        ''' <summary>Each tube type as "ID - text", joined by ", ".</summary>
        Public ReadOnly Property TextList As String
            Get
                Return String.Join(", ", Me.Select(Function(t) t.ID & " - " & t.Text))
            End Get
        End Property

    End Class

End Namespace
