Imports Belderio.CAD.Application

Namespace Belderio.Quotation.Extensions.Pricing

    ''' <summary>
    ''' The running program's price list filter and its stored price list.
    ''' </summary>
    Public Module PricingFileFunctions

        Private s_Filter As PriceListFilter

        ''' <summary>
        ''' The filter of the running program: the main add-on's maker, currency and ID, the
        ''' add-on's version, and the version of the price list already stored for them. The same
        ''' filter object is returned each time, brought up to date.
        ''' </summary>
        Public Function GetPriceListFilter() As PriceListFilter
            If s_Filter Is Nothing Then s_Filter = New PriceListFilter
            Dim addOn = If(App.AW Is Nothing, Nothing, App.AW.MainAddOn)
            If addOn IsNot Nothing Then
                s_Filter.OEM = addOn.Info.OEMID
                s_Filter.Currency = addOn.Info.CurrencyID
                s_Filter.Application = addOn.AppID
                Dim v As Version = Nothing
                If Version.TryParse(addOn.Info.Version, v) Then s_Filter.SoftwareVersion = v
            End If
            ' Refused as older unless at least as new as the list already stored.
            s_Filter.PricingVersion = Nothing
            Dim stored = PriceListLibraryFactory.GetPriceListLibrary().ReadPriceListFileFromIsolatedStorage(s_Filter)
            If stored IsNot Nothing Then s_Filter.PricingVersion = stored.Header.VersionNumber
            Return s_Filter
        End Function

        ''' <summary>
        ''' Removes the price list stored for the running program, so it prices with the pricing
        ''' it was released with.
        ''' </summary>
        Public Sub ResetStoredPricingFile()
            PriceListLibraryFactory.GetPriceListLibrary().RemovePriceListFileFromIsolatedStorage(GetPriceListFilter())
        End Sub

    End Module

End Namespace
