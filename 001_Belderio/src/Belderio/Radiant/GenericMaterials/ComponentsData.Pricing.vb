Imports Belderio.Quotation.Extensions.Pricing

Namespace Belderio.Radiant.GenericMaterials

    Partial Public Class ComponentsData

        ''' <summary>
        ''' The pricing terms of the price list stored for the running program (the quotes and an
        ''' exported price list carry them); empty while the program prices with its own data.
        ''' </summary>
        Public Function PricingTerms() As String
            Dim stored = PriceListLibraryFactory.GetPriceListLibrary().ReadPriceListFileFromIsolatedStorage(GetPriceListFilter())
            Return If(stored Is Nothing, String.Empty, stored.Header.PricingTerms)
        End Function

    End Class

End Namespace
