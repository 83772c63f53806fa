' Moves one manifold onto a supply of its own. Execute adds a new water temperature supply to the
' system, lets it clean its state against the manifold and assigns it to the manifold. It then
' locks the supply list and reruns the full radiant calculation before committing.
Imports Belderio.CAD.Application
Imports Belderio.CAD.Document
Imports Belderio.CAD.Document.DrawingEntities

Public Class MoveManifoldToNewWaterTempCommand
    Inherits CommandBase

    Private mManifold As Manifold

    Public Sub New(man As Manifold)
        mManifold = man
    End Sub

    Public Overrides Function CanExecute() As Boolean
        ' The supply's manifold count must exceed one, so a manifold that is the only one on its
        ' supply is never moved.
        Return Not App.AW.CurrentDocument Is Nothing AndAlso Not mManifold Is Nothing AndAlso mManifold.WaterTemperatureSupply.Manifolds.Count > 1
    End Function

    Public Overrides Sub Execute()
        If CanExecute() Then
            ' Run inside a caller's change (a fluid pick), the move is part of it and the caller commits.
            Dim ownTransaction = Not App.AW.CurrentDocument.IsTransactionOpen
            App.AW.BeginTransaction("Edit Manifold")
            App.AW.CurrentDocument.RadiantHeatingSystem.OpenForWrite()
            Dim NewWT As WaterTemperatureSupply = New WaterTemperatureSupply
            With mManifold
                .OpenForWrite()

                App.AW.CurrentDocument.RadiantHeatingSystem.WaterTempSupplies.Add(NewWT)
                ' The supply is added to the system before it is cleaned and assigned to the
                ' manifold.
                NewWT.CleanWaterTempToManifoldState(mManifold)
                mManifold.WaterTemperatureSupply = NewWT
            End With
            App.AW.CurrentDocument.RadiantHeatingSystem.WaterTempSupplies.IsLocked = True
            ' The full calculation runs inside the transaction, so its results become part of the
            ' same change.
            LoopCADAddOnBase.RadiantCalculations.FullCalculation()
            If ownTransaction Then App.AW.CommitTransaction()
            App.AW.MainForm.CurrentView.RefreshView()
        End If
    End Sub

    Public Overrides ReadOnly Property Text As String
        Get
            Return "Move To New Temperature"
        End Get
    End Property
End Class
