Imports Belderio.CAD.Application
Imports Belderio.CAD.Document
Imports Belderio.Radiant

' The part of the add-on base that holds the add-on's product data and the texts it adds to reports.
Partial Public MustInherit Class LoopCADAddOnBase

#Region "Fields"
    Private m_FluidTypeList As FluidCollection
#End Region

#Region "Product data"
    ''' <summary>The edition and feature flags, as the property pages take them (a new copy each call).</summary>
    Public ReadOnly Property ApplicationConfiguration As Configuration.ApplicationConfiguration
        Get
            Return New Configuration.ApplicationConfigurationFactory().Make()
        End Get
    End Property

    ''' <summary>
    ''' The fluids projects may use: water, and ethylene and propylene glycol from 10% to 60% in
    ''' steps of 10%.
    ''' </summary>
    Public Overridable ReadOnly Property FluidTypeList As FluidCollection
        Get
            If m_FluidTypeList Is Nothing Then
                Dim list As New FluidCollection
                list.Add(Fluid.Water)
                For Each glycol In {Fluid.avGlycolType.Ethylene, Fluid.avGlycolType.Propylene}
                    For percent As Integer = 10 To 60 Step 10
                        list.Add(New Fluid(percent, glycol))
                    Next
                Next
                m_FluidTypeList = list
            End If
            Return m_FluidTypeList
        End Get
    End Property

    ''' <summary>
    ''' The most circuits a manifold of type typeID takes: the model's, or for a model the provider
    ''' lacks, the project's default model of its kind.
    ''' </summary>
    Public Overridable Function GetMaxCircuitsPerManifold(typeID As String, document As CADDocument, settings As ManifoldSettings) As Integer
        Dim types = m_RadiantProvider.ManifoldTypes
        If typeID IsNot Nothing AndAlso types.Contains(typeID) Then Return types(typeID).MaxLoops
        If document.RadiantDesignDefaults.IsSnowMeltProject Then Return m_RadiantProvider.GetDefaultSnowMeltManifoldType().MaxLoops
        Return m_RadiantProvider.GetDefaultRadiantManifoldType().MaxLoops
    End Function

    ''' <summary>
    ''' Sets panel back to the provider's settings: a fresh copy of its panel structure, the
    ''' structure's spacing, and the target and warning circuit lengths of its tube for the project
    ''' category (kept where the provider gives none).
    ''' </summary>
    Public Overridable Sub ResetPanelSettings(panel As RadiantPanel, category As ProjectCategoryEnum)
        Dim panelStructure = m_RadiantProvider.SafeGetPanelStructure(panel.PanelStructureID)
        If panelStructure IsNot Nothing Then panel.PanelStructure = panelStructure.Clone()
        panel.DefaultSpacing = panel.GetResetSpacing()
        Dim tube = m_RadiantProvider.SafeGetTubeType(panel.TubeTypeID)
        If tube Is Nothing Then Return
        Dim limits = m_RadiantProvider.MaxRecommendedCircuitLength(panel.PanelStructure, tube, category)
        If limits.TargetLength IsNot Nothing Then panel.TargetLength = limits.TargetLength
        If limits.MaxLength IsNot Nothing Then panel.CircuitWarningLimit = limits.MaxLength
    End Sub
#End Region

#Region "Texts"
    ''' <summary>The text of the spreadsheet mode option.</summary>
    Public Overridable ReadOnly Property SpreadsheetModeName As String
        Get
            Return "Spreadsheet Mode"
        End Get
    End Property

    ''' <summary>A line the add-on puts over the drawing reports' footer; the generic add-on puts none.</summary>
    Public Overridable ReadOnly Property DrawingReportFootnote As String
        Get
            Return String.Empty
        End Get
    End Property

    ''' <summary>Notes the add-on adds to report's warnings for document; the generic add-on adds none.</summary>
    Public Overridable Function CustomReportNotes(report As IReport, document As CADDocument) As String
        Return String.Empty
    End Function

    ''' <summary>A legend the add-on puts on report for document; the generic add-on puts none.</summary>
    Public Overridable Function CustomReportLegend(report As IReport, document As CADDocument) As String
        Return String.Empty
    End Function

    ''' <summary>The disclaimer of document's heat loss method.</summary>
    Public Function Disclaimer(document As CADDocument) As String
        Dim method = SafeGetHeatlossMethod(document)
        If method Is Nothing Then Return String.Empty
        Return method.Disclaimer
    End Function

    ''' <summary>A maker's own 3D model of a heat transfer plate; Nothing draws the plain plate.</summary>
    Public Overridable Function GetCustomHTPModel(plate As Object) As Belderio.CAD.Rendering.EntityList3D
        Return Nothing
    End Function
#End Region

End Class
