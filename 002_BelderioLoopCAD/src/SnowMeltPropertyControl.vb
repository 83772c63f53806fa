Imports Belderio.CAD.Application
Imports Belderio.CAD.Document
Imports Belderio.CAD.Document.DrawingEntities

''' <summary>
''' Property control of snow melt areas on two tabs: the area's properties and, on
''' CircuitSettingsTabPage, its radiant panel and circuit settings. The grids write each edit into
''' the area or panel as it is made.
''' </summary>
Public Class SnowMeltPropertyControl
    Inherits UserControl
    Implements IEntityPropertyControl

#Region "Fields"
    Friend WithEvents TabControl1 As TabControl
    Friend WithEvents GeneralTabPage As TabPage
    Friend WithEvents CircuitSettingsTabPage As TabPage
    Private ReadOnly m_AreaGrid As New PropertyGrid With {.Dock = DockStyle.Fill}
    Private ReadOnly m_CircuitGrid As New PropertyGrid With {.Dock = DockStyle.Fill}
    Private m_Entities As New EntityCollection
#End Region

    ''' <summary>Makes the control with its two tabs.</summary>
    Public Sub New()
        TabControl1 = New TabControl With {.Dock = DockStyle.Fill}
        GeneralTabPage = New TabPage("Snow Melt Area")
        CircuitSettingsTabPage = New TabPage("Circuit Settings")
        GeneralTabPage.Controls.Add(m_AreaGrid)
        CircuitSettingsTabPage.Controls.Add(m_CircuitGrid)
        TabControl1.TabPages.Add(GeneralTabPage)
        TabControl1.TabPages.Add(CircuitSettingsTabPage)
        Controls.Add(TabControl1)
        Size = New Size(420, 480)
    End Sub

    ''' <summary>The dialog's caption.</summary>
    Public ReadOnly Property Title As String Implements IEntityPropertyControl.Title
        Get
            Return "Snow Melt Properties"
        End Get
    End Property

    ''' <summary>Shows the area.</summary>
    Public Sub Initialize(ByVal entity As CADEntity) Implements IEntityPropertyControl.Initialize
        Initialize(New EntityCollection From {entity})
    End Sub

    ''' <summary>Shows the snow melt areas among the entities (their shared values).</summary>
    Public Sub Initialize(ByVal entities As EntityCollection) Implements IEntityPropertyControl.Initialize
        m_Entities = entities
        RefreshDisplay()
    End Sub

    ''' <summary>Nothing waits: the grids wrote each edit as it was made; the areas' values are shown again.</summary>
    Public Sub DoUpdate() Implements IEntityPropertyControl.DoUpdate
        RefreshDisplay()
    End Sub

    ''' <summary>Shows the areas' and their panels' current values.</summary>
    Public Sub RefreshDisplay() Implements IEntityPropertyControl.RefreshDisplay
        Dim areas = m_Entities.OfType(Of SnowMeltArea)().ToList()
        m_AreaGrid.SelectedObjects = areas.Select(Function(a) CObj(New PropertyViews.SnowMeltPropertyView(a))).ToArray()
        m_CircuitGrid.SelectedObjects = areas.Where(Function(a) a.FloorHeatingPanel IsNot Nothing).Select(Function(a) CObj(a.FloorHeatingPanel)).ToArray()
    End Sub

End Class
