Imports Belderio.Quotation.Extensions.Pricing

Namespace Pricing

    ''' <summary>
    ''' The pricing functions the commands call by the namespace's name (Pricing.X, or X where the
    ''' namespace is imported); the work is done by <see cref="AsyncPricingUpdate"/>.
    ''' </summary>
    Public Module PricingModule

        ''' <summary>
        ''' Imports the price list file into the user's pricing store and prices the add-on's
        ''' catalogue with it (the import's message says it is applied); 0 on success, else what did
        ''' not match.
        ''' </summary>
        Public Function ManualImportPriceList(ByVal fileLocation As System.IO.FileInfo) As PriceListFilterMatch
            Dim result = AsyncPricingUpdate.ManualImportPriceList(fileLocation)
            If result = PriceListFilterMatch.Match Then AsyncPricingUpdate.CheckForNewerAndResetComponentData()
            Return result
        End Function

        ''' <summary>The version of the price list in use.</summary>
        Public ReadOnly Property CurrentPricingFileVersion As Version
            Get
                Return AsyncPricingUpdate.CurrentPricingFileVersion
            End Get
        End Property

        ''' <summary>Forgets when prices of the currency were last retrieved.</summary>
        Public Sub ClearLastUpdatedDate(ByVal currencyID As String)
            AsyncPricingUpdate.ClearLastUpdatedDate(currencyID)
        End Sub

    End Module

End Namespace
