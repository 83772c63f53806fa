Imports Belderio.CAD.Application
Imports Belderio.CAD.Document
Imports Belderio.CAD.Document.DrawingEntities
Imports DevComponents.DotNetBar

''' <summary>
''' The "Select Manifold" menu of circuits: lists the manifolds of the circuits' floorplan; the one
''' picked gets the circuits (a circuit entry's circuits are connected through the entry). The
''' manifold all the circuits already share is checked.
''' </summary>
Public Class CircuitManifoldMenu
    Inherits Belderio.CAD.Application.MenuItemBase

#Region "Fields"
    Private ReadOnly m_ManifoldMenu As New ButtonItem
    Private ReadOnly m_Circuits As New CircuitsCollection
    Private ReadOnly m_Entries As New List(Of CircuitEntry)
#End Region

    ''' <summary>The menu for one circuit.</summary>
    Public Sub New(ByVal circuit As Circuit)
        If circuit IsNot Nothing Then m_Circuits.Add(circuit)
        Build()
    End Sub

    ''' <summary>The menu for the circuits laid out from a circuit entry.</summary>
    Public Sub New(ByVal entry As CircuitEntry)
        If entry IsNot Nothing Then
            m_Entries.Add(entry)
            m_Circuits.SafeAddRange(entry.GeneratedCircuits)
        End If
        Build()
    End Sub

    ''' <summary>The menu for the circuits among the entities (circuits, their vectors and circuit entries).</summary>
    Public Sub New(ByVal entities As EntityCollection)
        If entities IsNot Nothing Then
            For Each o In entities
                If TypeOf o Is Circuit Then
                    If Not m_Circuits.Contains(DirectCast(o, Circuit)) Then m_Circuits.Add(DirectCast(o, Circuit))
                ElseIf TypeOf o Is CircuitVector Then
                    Dim c = DirectCast(o, CircuitVector).Circuit
                    If c IsNot Nothing AndAlso Not m_Circuits.Contains(c) Then m_Circuits.Add(c)
                ElseIf TypeOf o Is CircuitEntry Then
                    m_Entries.Add(DirectCast(o, CircuitEntry))
                    m_Circuits.SafeAddRange(DirectCast(o, CircuitEntry).GeneratedCircuits)
                End If
            Next
        End If
        Build()
    End Sub

    Private Sub Build()
        m_ManifoldMenu.Text = "Select Manifold"
        m_ManifoldMenu.SubItems.Clear()
        Dim floorplan As FloorplanDrawing = Nothing
        If m_Circuits.Count > 0 Then floorplan = m_Circuits(0).Floorplan
        If floorplan Is Nothing AndAlso m_Entries.Count > 0 Then floorplan = m_Entries(0).Floorplan
        If floorplan Is Nothing Then Exit Sub
        Dim shared1 As Manifold = Nothing
        If m_Circuits.Count > 0 AndAlso m_Circuits.All(Function(c) c.Manifold Is m_Circuits(0).Manifold) Then shared1 = m_Circuits(0).Manifold
        For Each item As Manifold In floorplan.Manifolds.OrderBy(Function(m) m.Name)
            Dim b As New ButtonItem(item.ID.ToString(), item.Name)
            b.Tag = item
            If item Is shared1 Then
                b.Checked = True
                b.FontBold = True
            End If
            AddHandler b.Click, AddressOf ManifoldMenuItemClicked
            m_ManifoldMenu.SubItems.Add(b)
        Next
        m_ManifoldMenu.Enabled = m_ManifoldMenu.SubItems.Count > 0
    End Sub

    Public Overrides ReadOnly Property Control As BaseItem
        Get
            Return m_ManifoldMenu
        End Get
    End Property

    ''' <summary>Connects the circuits to the manifold picked, in one undo step.</summary>
    Private Sub ManifoldMenuItemClicked(ByVal sender As Object, ByVal e As EventArgs)
        Dim item = TryCast(sender, ButtonItem)
        If item Is Nothing Then Exit Sub
        Dim selected = TryCast(item.Tag, Manifold)
        If selected Is Nothing Then Exit Sub
        App.AW.BeginTransaction("Set Circuit Manifold")
        For Each entry In m_Entries
            entry.ConnectToManifold(selected)
        Next
        For Each c As Circuit In m_Circuits
            If c.Manifold Is selected Then Continue For
            c.SetVirtualManifold(selected)
        Next
        App.AW.CommitTransaction()
        If App.AW.CurrentView IsNot Nothing Then App.AW.CurrentView.RefreshView()
    End Sub

End Class
