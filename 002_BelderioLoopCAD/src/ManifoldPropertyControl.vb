Imports Belderio.CAD.Application
Imports Belderio.CAD.Document
Imports Belderio.CAD.Document.DrawingEntities

''' <summary>
''' Property control of manifolds on two tabs: the manifold's properties and, on SupplyReturnPage,
''' its supply and return piping. The grids write each edit into the manifold as it is made.
''' </summary>
Public Class ManifoldPropertyControl
    Inherits UserControl
    Implements IEntityPropertyControl

#Region "Fields"
    Friend WithEvents TabControl1 As TabControl
    Friend WithEvents ManifoldTabPage As TabPage
    Friend WithEvents SupplyReturnPage As TabPage
    Private ReadOnly m_ManifoldGrid As New PropertyGrid With {.Dock = DockStyle.Fill}
    Private ReadOnly m_SupplyReturnGrid As New PropertyGrid With {.Dock = DockStyle.Fill}
    Private m_Entities As New EntityCollection
#End Region

    ''' <summary>Makes the control with its two tabs.</summary>
    Public Sub New()
        TabControl1 = New TabControl With {.Dock = DockStyle.Fill}
        ManifoldTabPage = New TabPage("Manifold")
        SupplyReturnPage = New TabPage("Supply/Return")
        ManifoldTabPage.Controls.Add(m_ManifoldGrid)
        SupplyReturnPage.Controls.Add(m_SupplyReturnGrid)
        TabControl1.TabPages.Add(ManifoldTabPage)
        TabControl1.TabPages.Add(SupplyReturnPage)
        Controls.Add(TabControl1)
        Size = New Size(420, 480)
    End Sub

    ''' <summary>The dialog's caption.</summary>
    Public ReadOnly Property Title As String Implements IEntityPropertyControl.Title
        Get
            Return "Manifold Properties"
        End Get
    End Property

    ''' <summary>Shows the manifold.</summary>
    Public Sub Initialize(ByVal entity As CADEntity) Implements IEntityPropertyControl.Initialize
        Initialize(New EntityCollection From {entity})
    End Sub

    ''' <summary>Shows the manifolds among the entities (their shared values).</summary>
    Public Sub Initialize(ByVal entities As EntityCollection) Implements IEntityPropertyControl.Initialize
        m_Entities = entities
        RefreshDisplay()
    End Sub

    ''' <summary>Nothing waits: the grids wrote each edit as it was made; the manifolds' values are shown again.</summary>
    Public Sub DoUpdate() Implements IEntityPropertyControl.DoUpdate
        RefreshDisplay()
    End Sub

    ''' <summary>Shows the manifolds' and their supply and return piping's current values.</summary>
    Public Sub RefreshDisplay() Implements IEntityPropertyControl.RefreshDisplay
        Dim manifolds = m_Entities.OfType(Of Manifold)().ToList()
        m_ManifoldGrid.SelectedObjects = manifolds.Select(Function(m) CObj(New PropertyViews.ManifoldPropertyView(m))).ToArray()
        m_SupplyReturnGrid.SelectedObjects = manifolds.Where(Function(m) m.SupplyReturnInfo IsNot Nothing).Select(Function(m) CObj(m.SupplyReturnInfo)).ToArray()
    End Sub

End Class
