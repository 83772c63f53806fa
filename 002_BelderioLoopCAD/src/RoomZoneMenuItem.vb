Imports Belderio.CAD.Application
Imports Belderio.CAD.Document
Imports Belderio.CAD.Document.DrawingEntities
Imports DevComponents.DotNetBar

''' <summary>
''' A "Zone" sub menu for a room: one checkable entry per zone of the document (the room's own is
''' checked) and "New Zone". Picking an entry puts the room in that zone, as one undoable step.
''' </summary>
Public Class RoomZoneMenuItem
    Inherits MenuItemBase

#Region "Fields"
    Private ReadOnly m_Room As Room
    Private m_Button As ButtonItem
    Private ReadOnly m_ZoneButtons As New List(Of ButtonItem)
#End Region

    ''' <summary>The menu for room.</summary>
    Public Sub New(ByVal room As Room)
        m_Room = room
    End Sub

    ''' <summary>The room whose zone the menu sets.</summary>
    Public ReadOnly Property Room As Room
        Get
            Return m_Room
        End Get
    End Property

    Public Overrides ReadOnly Property Control As BaseItem
        Get
            If m_Button Is Nothing Then
                m_Button = New ButtonItem
                m_Button.Text = "Zone"
                Dim document = m_Room.Document
                If document IsNot Nothing Then
                    For Each zone As Zone In document.Zones
                        Dim b As New ButtonItem
                        b.Text = zone.Name
                        b.Tag = zone
                        b.Checked = zone Is m_Room.Zone
                        AddHandler b.Click, AddressOf ZoneButton_Click
                        m_ZoneButtons.Add(b)
                    Next
                End If
                Dim newZone As New ButtonItem
                newZone.Text = "New Zone"
                newZone.BeginGroup = m_ZoneButtons.Count > 0
                newZone.Enabled = document IsNot Nothing
                AddHandler newZone.Click, AddressOf ZoneButton_Click
                m_ZoneButtons.Add(newZone)
                m_Button.SubItems.AddRange(m_ZoneButtons.ToArray())
            End If
            Return m_Button
        End Get
    End Property

    ''' <summary>
    ''' Puts the room in the zone of the entry; "New Zone" first adds a zone numbered one above the
    ''' highest of the document.
    ''' </summary>
    Private Sub ZoneButton_Click(ByVal sender As Object, ByVal e As EventArgs)
        Dim document = m_Room.Document
        If document Is Nothing Then Exit Sub
        Dim zone = TryCast(DirectCast(sender, ButtonItem).Tag, Zone)
        If zone IsNot Nothing AndAlso zone Is m_Room.Zone Then Exit Sub
        App.AW.BeginTransaction("Change Zone")
        If zone Is Nothing Then
            Dim number = If(document.Zones.Count = 0, 1, document.Zones.Max(Function(z) z.Number) + 1)
            zone = New Zone("Zone " & number.ToString()) With {.Number = number, .Document = document}
            document.Zones.Add(zone)
            document.Zones.SetZoneColors()
        End If
        m_Room.OpenForWrite()
        m_Room.Zone = zone
        App.AW.CommitTransaction()
    End Sub

    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            For Each b In m_ZoneButtons
                RemoveHandler b.Click, AddressOf ZoneButton_Click
                b.Dispose()
            Next
            m_ZoneButtons.Clear()
            If m_Button IsNot Nothing Then m_Button.Dispose()
            m_Button = Nothing
        End If
        MyBase.Dispose(disposing)
    End Sub

End Class
