Imports Belderio.HeatLoss
Imports Belderio.Units

Namespace Belderio.CAD.Document

    ''' <summary>How much a room's or circuit's label shows on the drawing.</summary>
    Public Enum LabelDetail
        ''' <summary>No label.</summary>
        None
        ''' <summary>The name (a circuit's number or length) only.</summary>
        <System.ComponentModel.Description("Basic")> Basic
        ''' <summary>The text the user typed in.</summary>
        <System.ComponentModel.Description("Custom")> Custom
        ''' <summary>The name and the design values.</summary>
        <System.ComponentModel.Description("All")> All
        ''' <summary>The name and the heating figures (no cooling or supplemental lines).</summary>
        Simple
        ''' <summary>The name and the design values (the name some callers give All).</summary>
        <System.ComponentModel.Description("All")> Verbose = All
        ''' <summary>The name and the design values (the name some callers give All).</summary>
        <System.ComponentModel.Description("All")> FullDetail = All
        ''' <summary>The name only (the name some callers give Basic).</summary>
        <System.ComponentModel.Description("Basic")> Normal = Basic
        ''' <summary>The name only (the name some callers give Basic).</summary>
        <System.ComponentModel.Description("Basic")> TextOnly = Basic
        ''' <summary>The text the user typed in (the name some callers give Custom).</summary>
        <System.ComponentModel.Description("Custom")> CustomLabel = Custom
        ''' <summary>The name only (the name some callers give Basic).</summary>
        <System.ComponentModel.Description("Basic")> Name = Basic
        ''' <summary>The name only (the name some callers give Basic).</summary>
        <System.ComponentModel.Description("Basic")> Minimal = Basic
        ''' <summary>The name and the design values (the name some callers give All).</summary>
        <System.ComponentModel.Description("All")> Full = All
        ''' <summary>The name and the design values (the name some callers give All).</summary>
        <System.ComponentModel.Description("All")> Standard = All
        ''' <summary>The name and the design values (the name some callers give All).</summary>
        <System.ComponentModel.Description("All")> Detailed = All
        ''' <summary>The name only (the name some callers give Basic).</summary>
        <System.ComponentModel.Description("Basic")> Medium = Basic
    End Enum

    ''' <summary>How circuits are numbered.</summary>
    Public Enum CircuitNumberScheme
        ''' <summary>By manifold: the manifold's number, then the circuit's (M1.1, M1.2, M2.3 ...).</summary>
        ManifoldBased
        ''' <summary>By floorplan: the floorplan's letter, then the circuit's.</summary>
        Floorplan
        ''' <summary>By manifold (same as ManifoldBased).</summary>
        ByManifold = ManifoldBased
        ''' <summary>By floorplan (same as Floorplan).</summary>
        ByFloorplan = Floorplan
    End Enum

    ''' <summary>How the drawing labels rooms and circuits.</summary>
    <Serializable()>
    Public Class LabelSettings

        Private m_LabelDetail As LabelDetail = LabelDetail.All
        Private m_CircuitNumberScheme As CircuitNumberScheme = CircuitNumberScheme.ManifoldBased
        Private m_CustomCircuitLabel As String = String.Empty

        ''' <summary>How much a label shows.</summary>
        Public Property LabelDetail As LabelDetail
            Get
                Return m_LabelDetail
            End Get
            Set(value As LabelDetail)
                m_LabelDetail = value
            End Set
        End Property

        ''' <summary>How circuits are numbered.</summary>
        Public Property CircuitNumberScheme As CircuitNumberScheme
            Get
                Return m_CircuitNumberScheme
            End Get
            Set(value As CircuitNumberScheme)
                m_CircuitNumberScheme = value
            End Set
        End Property

        ''' <summary>
        ''' The text of a circuit's label in Custom detail, with fields in brackets ([NAME],
        ''' [LENGTH] ...) the label fills in; empty for none.
        ''' </summary>
        Public Property CustomCircuitLabel As String
            Get
                Return m_CustomCircuitLabel
            End Get
            Set(value As String)
                m_CustomCircuitLabel = If(value, String.Empty)
            End Set
        End Property

    End Class

    ' The default panels of a project (below grade, above grade, snow melt), the label settings and
    ' the cooling unit load the design starts from.
    Partial Public Class RadiantDesignDefaults

#Region "Fields"
        Private m_DefaultPanelBelowGrade As Radiant.RadiantPanel
        Private m_DefaultPanelAboveGrade As Radiant.RadiantPanel
        Private m_DefaultSnowMeltPanel As Radiant.RadiantPanel
        Private m_LabelSettings As New LabelSettings
        Private m_Cooling_DefaultDesignUnitLoad As Double = 15
#End Region

#Region "Default panels"
        ''' <summary>The panel new areas on slab and basement levels get.</summary>
        Public Property DefaultPanelBelowGrade As Radiant.RadiantPanel
            Get
                If m_DefaultPanelBelowGrade Is Nothing Then m_DefaultPanelBelowGrade = NewDefaultPanel(Function(c) c.FilterSlab())
                Return m_DefaultPanelBelowGrade
            End Get
            Set(value As Radiant.RadiantPanel)
                m_DefaultPanelBelowGrade = value
            End Set
        End Property

        ''' <summary>The panel new areas on levels above grade get.</summary>
        Public Property DefaultPanelAboveGrade As Radiant.RadiantPanel
            Get
                If m_DefaultPanelAboveGrade Is Nothing Then m_DefaultPanelAboveGrade = NewDefaultPanel(Function(c) c.FilterAboveGrade())
                Return m_DefaultPanelAboveGrade
            End Get
            Set(value As Radiant.RadiantPanel)
                m_DefaultPanelAboveGrade = value
            End Set
        End Property

        ''' <summary>The panel new snow melt areas get.</summary>
        Public Property DefaultSnowMeltPanel As Radiant.RadiantPanel
            Get
                If m_DefaultSnowMeltPanel Is Nothing Then m_DefaultSnowMeltPanel = NewDefaultPanel(Function(c) c.FilterSnowMelt())
                Return m_DefaultSnowMeltPanel
            End Get
            Set(value As Radiant.RadiantPanel)
                m_DefaultSnowMeltPanel = value
            End Set
        End Property

        ''' <summary>
        ''' The default panel of a kind of level: the snow melt panel for a snow melt plan, the below
        ''' grade panel for slab and basement levels and slab panels, else the above grade panel.
        ''' </summary>
        Public Function GetDefaultPanel(ByVal structureType As FloorplanStructureType) As Radiant.RadiantPanel
            Select Case structureType
                Case FloorplanStructureType.SnowMelt
                    Return DefaultSnowMeltPanel
                Case FloorplanStructureType.SlabOnGrade, FloorplanStructureType.Basement, FloorplanStructureType.BasementSlab,
                     FloorplanStructureType.Slab, FloorplanStructureType.PT, FloorplanStructureType.GradeModularSlabPanel
                    Return DefaultPanelBelowGrade
                Case Else
                    Return DefaultPanelAboveGrade
            End Select
        End Function

        ' A panel with the first structure of the kind the radiant data holds, the first tube type
        ' its attachment method offers with that tube's residential target and warning circuit
        ' lengths, the usual 12 in spacing and the project's heating temperature drop.
        Private Function NewDefaultPanel(ByVal filter As Func(Of Radiant.PanelStructureCollection, Radiant.PanelStructureCollection)) As Radiant.RadiantPanel
            Dim panel As New Radiant.RadiantPanel With {.DefaultSpacing = 12 * UnitLength.Inches, .Heating_DeltaT = Heating_DefaultDeltaT}
            Dim structures = filter(Radiant.GenericMaterials.LoopCADData.Instance.PanelStructures)
            If structures IsNot Nothing AndAlso structures.Count > 0 Then
                panel.PanelStructure = DirectCast(structures(0).Clone(), Radiant.RadiantPanelStructure)
                panel.Name = panel.PanelStructure.Name
                Dim methods = Radiant.GenericMaterials.LoopCADData.Instance.AttachmentMethods
                If methods.Contains(panel.PanelStructure.AttachmentMethod) AndAlso methods(panel.PanelStructure.AttachmentMethod).DefaultTubeType IsNot Nothing Then
                    Dim tube = methods(panel.PanelStructure.AttachmentMethod).DefaultTubeType
                    panel.TubeTypeID = tube.ID
                    Dim limits = Radiant.GenericMaterials.LoopCADData.Instance.MaxRecommendedCircuitLength(panel.PanelStructure, tube, Radiant.ProjectCategoryEnum.Residential)
                    panel.TargetLength = limits.TargetLength
                    panel.CircuitWarningLimit = limits.MaxLength
                End If
            End If
            Return panel
        End Function

        ' Gives a copy its own default panels (made on the source first when it has none yet, so
        ' that the two save the same state) and label settings.
        Private Sub CloneDefaultPanels(ByVal source As RadiantDesignDefaults)
            m_DefaultPanelBelowGrade = source.DefaultPanelBelowGrade.Clone()
            m_DefaultPanelAboveGrade = source.DefaultPanelAboveGrade.Clone()
            m_DefaultSnowMeltPanel = source.DefaultSnowMeltPanel.Clone()
            m_LabelSettings = New LabelSettings With {.LabelDetail = source.LabelSettings.LabelDetail, .CircuitNumberScheme = source.LabelSettings.CircuitNumberScheme, .CustomCircuitLabel = source.LabelSettings.CustomCircuitLabel}
        End Sub
#End Region

        ''' <summary>How the drawing labels rooms and circuits.</summary>
        Public ReadOnly Property LabelSettings As LabelSettings
            Get
                If m_LabelSettings Is Nothing Then m_LabelSettings = New LabelSettings
                Return m_LabelSettings
            End Get
        End Property

        ''' <summary>The cooling load per floor area the radiant cooling design starts from.</summary>
        Public Property Cooling_DefaultDesignUnitLoad As Measure(Of UnitPowerFlux)
            Get
                Return m_Cooling_DefaultDesignUnitLoad * UnitPowerFlux.Btu_per_Hour_per_ft2
            End Get
            Set(value As Measure(Of UnitPowerFlux))
                m_Cooling_DefaultDesignUnitLoad = value.ConvertTo(UnitPowerFlux.Btu_per_Hour_per_ft2)
            End Set
        End Property

    End Class

End Namespace
