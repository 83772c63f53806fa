Imports Belderio.CAD.Application
Imports Belderio.CAD.Document
Imports Belderio.CAD.Document.DrawingEntities

''' <summary>
''' Property control of entities on two tabs, each a property grid: the entities' own properties
''' and a second part of them (their panel, their piping). The grids write each edit into the
''' objects as it is made.
''' </summary>
Public MustInherit Class TwoTabPropertyControl
    Inherits UserControl
    Implements IEntityPropertyControl

#Region "Fields"
    Friend WithEvents TabControl1 As TabControl
    Private ReadOnly m_FirstTab As TabPage
    Private ReadOnly m_SecondTab As TabPage
    Private ReadOnly m_FirstGrid As New PropertyGrid With {.Dock = DockStyle.Fill, .Font = GridFont}
    Private ReadOnly m_SecondGrid As New PropertyGrid With {.Dock = DockStyle.Fill, .Font = GridFont}
    Private ReadOnly m_Title As String
    Private m_Entities As New EntityCollection
    ' Mono draws a grid's value in a box Font.Height - 1 px tall, Font.Height being the family's
    ' line spacing. DejaVu Sans (the default) spends all of it on ascent + descent, so the box cuts
    ' descenders at any size (a comma reads as a period); Nimbus Sans leaves a 0.2 em line gap for them.
    Friend Shared ReadOnly GridFont As New Font("Nimbus Sans", Control.DefaultFont.Size)
#End Region

    ''' <summary>Makes the control with its two tabs and the dialog caption title.</summary>
    Protected Sub New(ByVal title As String, ByVal firstTabText As String, ByVal secondTabText As String)
        m_Title = title
        TabControl1 = New TabControl With {.Dock = DockStyle.Fill}
        m_FirstTab = New TabPage(firstTabText)
        m_SecondTab = New TabPage(secondTabText)
        m_FirstTab.Controls.Add(m_FirstGrid)
        m_SecondTab.Controls.Add(m_SecondGrid)
        TabControl1.TabPages.Add(m_FirstTab)
        TabControl1.TabPages.Add(m_SecondTab)
        Controls.Add(TabControl1)
        Size = New Size(420, 480)
    End Sub

    ''' <summary>The tab of the entities' own properties.</summary>
    Protected ReadOnly Property FirstTab As TabPage
        Get
            Return m_FirstTab
        End Get
    End Property

    ''' <summary>The tab of the second part.</summary>
    Protected ReadOnly Property SecondTab As TabPage
        Get
            Return m_SecondTab
        End Get
    End Property

    ''' <summary>The objects each tab's grid shows for the entities.</summary>
    Protected MustOverride Function FirstObjects(ByVal entities As EntityCollection) As Object()
    Protected MustOverride Function SecondObjects(ByVal entities As EntityCollection) As Object()

    ''' <summary>The dialog's caption.</summary>
    Public ReadOnly Property Title As String Implements IEntityPropertyControl.Title
        Get
            Return m_Title
        End Get
    End Property

    ''' <summary>Shows the entity.</summary>
    Public Sub Initialize(ByVal entity As CADEntity) Implements IEntityPropertyControl.Initialize
        Initialize(New EntityCollection From {entity})
    End Sub

    ''' <summary>Shows the entities (their shared values).</summary>
    Public Sub Initialize(ByVal entities As EntityCollection) Implements IEntityPropertyControl.Initialize
        m_Entities = entities
        RefreshDisplay()
    End Sub

    ''' <summary>Nothing waits: the grids wrote each edit as it was made; the values are shown again.</summary>
    Public Sub DoUpdate() Implements IEntityPropertyControl.DoUpdate
        RefreshDisplay()
    End Sub

    ''' <summary>Shows the entities' current values.</summary>
    Public Sub RefreshDisplay() Implements IEntityPropertyControl.RefreshDisplay
        m_FirstGrid.SelectedObjects = FirstObjects(m_Entities)
        m_SecondGrid.SelectedObjects = SecondObjects(m_Entities)
    End Sub

End Class
