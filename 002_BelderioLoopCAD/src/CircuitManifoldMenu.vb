Imports Belderio.CAD.Application
Imports Belderio.CAD.Document
Imports Belderio.CAD.Document.DrawingEntities

''' <summary>
''' The "Manifold" popup of the circuit step: one entry per manifold of the project; picking one
''' connects the circuits of the selection (circuits or their segments) to that manifold in one
''' undo step. The manifold the circuits all share already is marked with a star.
''' </summary>
Public Class CircuitManifoldMenu
    Inherits PopUpMenu

    Private ReadOnly m_Circuits As List(Of Circuit)

    Public Sub New(ByVal selection As EntityCollection)
        MyBase.New("Manifold")
        m_Circuits = New List(Of Circuit)
        If selection IsNot Nothing Then
            For Each e As CADEntity In selection
                Dim c = TryCast(e, Circuit)
                If c Is Nothing AndAlso TypeOf e Is CircuitVector Then c = DirectCast(e, CircuitVector).Circuit
                If c IsNot Nothing AndAlso Not m_Circuits.Contains(c) Then m_Circuits.Add(c)
            Next
        End If
        If App.AW.CurrentDocument Is Nothing Then Return
        For Each m As Manifold In App.AW.CurrentDocument.ManifoldsAll
            Dim isCurrent As Boolean = m_Circuits.Count > 0 AndAlso m_Circuits.All(Function(c) c.Manifold Is m)
            SubMenuItems.Add(New CommandRouterWithData(If(isCurrent, "* ", "") & m.Name, AddressOf AssignTo, m))
        Next
    End Sub

    ''' <summary>Connects the selected circuits to the manifold.</summary>
    Private Sub AssignTo(ByVal data As Object)
        Dim m = TryCast(data, Manifold)
        If m Is Nothing OrElse m_Circuits.Count = 0 Then Return
        App.AW.BeginTransaction("Assign Circuits to Manifold")
        For Each c In m_Circuits
            c.OpenForWrite()
            c.Manifold = m
        Next
        App.AW.CommitTransaction()
        If App.AW.CurrentView IsNot Nothing Then App.AW.CurrentView.RefreshView()
    End Sub

End Class
