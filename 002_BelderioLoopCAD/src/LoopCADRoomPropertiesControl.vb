Imports Belderio.CAD.Application
Imports Belderio.CAD.Document
Imports Belderio.CAD.Document.DrawingEntities

''' <summary>
''' Property control of rooms on two tabs: the room's properties and, on RadiantTab, its floor
''' radiant panel. The grids write each edit into the room or panel as it is made.
''' </summary>
Public Class LoopCADRoomPropertiesControl
    Inherits UserControl
    Implements IEntityPropertyControl

#Region "Fields"
    Friend WithEvents TabControl1 As TabControl
    Friend WithEvents RoomTab As TabPage
    Friend WithEvents RadiantTab As TabPage
    Private ReadOnly m_RoomGrid As New PropertyGrid With {.Dock = DockStyle.Fill}
    Private ReadOnly m_RadiantGrid As New PropertyGrid With {.Dock = DockStyle.Fill}
    Private m_Entities As New EntityCollection
#End Region

    ''' <summary>Makes the control with its two tabs.</summary>
    Public Sub New()
        TabControl1 = New TabControl With {.Dock = DockStyle.Fill}
        RoomTab = New TabPage("Room")
        RadiantTab = New TabPage("Radiant")
        RoomTab.Controls.Add(m_RoomGrid)
        RadiantTab.Controls.Add(m_RadiantGrid)
        TabControl1.TabPages.Add(RoomTab)
        TabControl1.TabPages.Add(RadiantTab)
        Controls.Add(TabControl1)
        Size = New Size(420, 480)
    End Sub

    ''' <summary>The dialog's caption.</summary>
    Public ReadOnly Property Title As String Implements IEntityPropertyControl.Title
        Get
            Return "Room Properties"
        End Get
    End Property

    ''' <summary>Shows the room.</summary>
    Public Sub Initialize(ByVal entity As CADEntity) Implements IEntityPropertyControl.Initialize
        Initialize(New EntityCollection From {entity})
    End Sub

    ''' <summary>Shows the rooms among the entities (their shared values).</summary>
    Public Sub Initialize(ByVal entities As EntityCollection) Implements IEntityPropertyControl.Initialize
        m_Entities = entities
        RefreshDisplay()
    End Sub

    ''' <summary>Nothing waits: the grids wrote each edit as it was made; the rooms' values are shown again.</summary>
    Public Sub DoUpdate() Implements IEntityPropertyControl.DoUpdate
        RefreshDisplay()
    End Sub

    ''' <summary>Shows the rooms' and their panels' current values.</summary>
    Public Sub RefreshDisplay() Implements IEntityPropertyControl.RefreshDisplay
        Dim rooms = m_Entities.OfType(Of Room)().ToList()
        m_RoomGrid.SelectedObjects = rooms.Select(Function(r) CObj(New PropertyViews.RoomPropertyView(r))).ToArray()
        m_RadiantGrid.SelectedObjects = rooms.Where(Function(r) r.FloorHeatingPanel IsNot Nothing).Select(Function(r) CObj(r.FloorHeatingPanel)).ToArray()
    End Sub

End Class

''' <summary>The room property control of the 2015 edition's projects: the same two tabs.</summary>
Public Class LC2015RoomPropertiesControl
    Inherits LoopCADRoomPropertiesControl
End Class
