' Starts a retrieval of newer pricing and refreshes the current view when the provider reports
' that it has finished. Execute creates a new provider on each run and stores it in a WithEvents
' field, which keeps the completion handler attached. The command is available only when the
' add-on instance reports a component database.
Imports Belderio.CAD.Application
Imports Belderio.LoopCAD.Pricing
Imports Belderio.Quotation.Extensions.Pricing


Public Class RetrieveNewerPriceListCommand
    Inherits CommandBase

    Private WithEvents _provider As AsyncPricingUpdate
    Private _filter As Belderio.Quotation.Extensions.Pricing.PriceListFilter

    Public Overrides ReadOnly Property Text As String
        Get
            Return "Retrieve Newer Price List"
        End Get
    End Property

    Public Overrides Function CanExecute() As Boolean
        Return LoopCADAddOnBase.Instance().HasComponentDatabase
    End Function

    Public Overrides Sub Execute()
        _filter = PricingFileFunctions.GetPriceListFilter()
        _provider = New AsyncPricingUpdate()
        _provider.GetNewerPricing(True)
    End Sub

    Private Sub _provider_PricingRetrievalCompleted() Handles _provider.PricingRetrievalCompleted
        App.AW.CurrentView.RefreshView()
    End Sub
End Class
