Imports Belderio.CAD.Application
Imports Belderio.CAD.Document
Imports Belderio.CAD.Document.DrawingEntities
Imports DevComponents.DotNetBar

''' <summary>
''' The "Zone" menu of a room: lists the document's zones, the room's own checked; the zone picked
''' becomes the room's, in one undo step.
''' </summary>
Public Class RoomZoneMenuItem
    Inherits Belderio.CAD.Application.MenuItemBase

#Region "Fields"
    Private ReadOnly m_ZoneMenu As New ButtonItem
    Private ReadOnly m_Room As Room
#End Region

    Public Sub New(ByVal room As Room)
        m_Room = room
        m_ZoneMenu.Text = "Zone"
        If room Is Nothing OrElse room.Document Is Nothing Then
            m_ZoneMenu.Enabled = False
            Exit Sub
        End If
        For Each zone As Zone In room.Document.Zones
            Dim b As New ButtonItem(zone.ID.ToString(), zone.Name)
            b.Tag = zone
            If room.Zone Is zone Then
                b.Checked = True
                b.FontBold = True
            End If
            AddHandler b.Click, AddressOf ZoneMenuItemClicked
            m_ZoneMenu.SubItems.Add(b)
        Next
        m_ZoneMenu.Enabled = m_ZoneMenu.SubItems.Count > 0
    End Sub

    Public Overrides ReadOnly Property Control As BaseItem
        Get
            Return m_ZoneMenu
        End Get
    End Property

    Private Sub ZoneMenuItemClicked(ByVal sender As Object, ByVal e As EventArgs)
        Dim item = TryCast(sender, ButtonItem)
        Dim selected = If(item IsNot Nothing, TryCast(item.Tag, Zone), Nothing)
        If selected Is Nothing OrElse m_Room.Zone Is selected Then Exit Sub
        App.AW.BeginTransaction("Set Room Zone")
        m_Room.OpenForWrite()
        m_Room.Zone = selected
        App.AW.CommitTransaction()
        If App.AW.CurrentView IsNot Nothing Then App.AW.CurrentView.RefreshView()
    End Sub

End Class
