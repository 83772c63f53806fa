Namespace Belderio.CAD.Application

    Partial Public Class EntityEditor

        ''' <summary>Raised when the editor changed what is drawn and the view should be drawn again.</summary>
        Public Event RefreshRequested As EventHandler

        ''' <summary>Raises RefreshRequested and draws the current view again.</summary>
        Protected Sub RaiseRefreshEvent()
            RaiseEvent RefreshRequested(Me, EventArgs.Empty)
            If App.AW IsNot Nothing AndAlso App.AW.CurrentView IsNot Nothing Then App.AW.CurrentView.RefreshView()
        End Sub

    End Class

End Namespace
