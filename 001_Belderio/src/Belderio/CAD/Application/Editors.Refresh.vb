Namespace Belderio.CAD.Application

    ' An editor's request to redraw: an editor that changed how its entity looks (a label shown,
    ' a setting switched) asks the views to draw again.
    Partial Public MustInherit Class EntityEditor

        ''' <summary>
        ''' Raised when the editor changed something that is drawn and the view showing it must be
        ''' redrawn.
        ''' </summary>
        Public Event RefreshRequested As EventHandler

        ''' <summary>
        ''' Raises RefreshRequested and redraws the current view of the workspace, if one is open.
        ''' </summary>
        Protected Sub RaiseRefreshEvent()
            RaiseEvent RefreshRequested(Me, EventArgs.Empty)
            If App.AW IsNot Nothing AndAlso App.AW.CurrentView IsNot Nothing Then App.AW.CurrentView.RefreshView()
        End Sub

    End Class

End Namespace
