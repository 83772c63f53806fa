Imports Belderio.CAD.Application
Imports Belderio.CAD.Document.DrawingEntities

''' <summary>
''' Numbers a manifold's circuits the other way round: the last becomes 1 and the first the last
''' (names follow when they are "Circuit" and the number), in one undo step.
''' </summary>
Public Class ManifoldReverseCircuitNumbersCommand
    Inherits CommandBase

    Private ReadOnly m_Manifold As Manifold

    Public Sub New(ByVal manifold As Manifold)
        m_Manifold = manifold
    End Sub

    ''' <summary>Only with a manifold that has at least two circuits.</summary>
    Public Overrides Function CanExecute() As Boolean
        Return m_Manifold IsNot Nothing AndAlso m_Manifold.Circuits.Count > 1
    End Function

    Public Overrides Sub Execute()
        If Not CanExecute() Then Exit Sub
        Dim circuits = m_Manifold.Circuits.OrderBy(Function(c) c.Number).ToList()
        Dim numbers = circuits.Select(Function(c) c.Number).ToList()
        App.AW.BeginTransaction("Reverse Circuit Numbers")
        ' A circuit refuses a number another of its manifold has, so each first takes a free one
        ' above the manifold's highest.
        For i = 0 To circuits.Count - 1
            circuits(i).OpenForWrite()
            circuits(i).Number = numbers.Last() + 1 + i
        Next
        For i = 0 To circuits.Count - 1
            Dim c = circuits(i)
            Dim newNumber = numbers(circuits.Count - 1 - i)
            If c.Name = "Circuit " & numbers(i).ToString() Then c.Name = "Circuit " & newNumber.ToString()
            c.Number = newNumber
        Next
        App.AW.CommitTransaction()
        If App.AW.CurrentView IsNot Nothing Then App.AW.CurrentView.RefreshView()
    End Sub

    Public Overrides ReadOnly Property Text As String
        Get
            Return "Reverse Circuit Numbers"
        End Get
    End Property

End Class
