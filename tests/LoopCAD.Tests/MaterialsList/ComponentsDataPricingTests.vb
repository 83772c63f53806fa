' Checks, on a catalogue of two parts, when a stored price list counts as newer than the pricing
' applied, and the order in which the catalogue sorts quote groups.
Imports Belderio.Quotation
Imports Belderio.Quotation.Extensions.Pricing
Imports Belderio.Radiant.GenericMaterials

Namespace MaterialsList

    ''' <summary>The catalogue's pricing: which stored price list is newer, and the order of its quote groups.</summary>
    Public Class ComponentsDataPricingTests

        <Fact>
        Public Sub A_stored_list_is_newer_only_above_the_applied_version_and_groups_follow_the_catalogue()
            Dim data As New ComponentsData
            data.AddToFolder("Parts", New Component With {.ID = "A", .PartNumber = "A", .ProductGroupID = "MAN"})
            data.AddToFolder("Parts", New Component With {.ID = "B", .PartNumber = "B", .ProductGroupID = "TUBE"})
            Dim filter As New PriceListFilter
            ' With nothing applied and no version in the filter, nothing counts as newer.
            Assert.False(data.NewerPricingToLoad(filter))
            filter.PricingVersion = New Version(2, 0)
            Assert.True(data.NewerPricingToLoad(filter))
            data.LoadPricing(New PriceList(New PriceListHeader With {.VersionNumber = New Version(2, 0), .PricingTerms = "Net 30"}, Nothing))
            ' After a 2.0 list is loaded, the same 2.0 filter is no longer newer, so only a
            ' version strictly above the applied one counts.
            Assert.False(data.NewerPricingToLoad(filter))
            Assert.Equal("Net 30", data.PricingTerms)
            filter.PricingVersion = New Version(3, 0)
            Assert.True(data.NewerPricingToLoad(filter))
            Dim groups As New Dictionary(Of String, String) From {{"OTHER", "Other"}, {"TUBE", "Tubing"}, {"MAN", "Manifolds"}}
            ' Given OTHER, TUBE, MAN, the groups come back as MAN and TUBE, in the order parts A
            ' and B were added, then OTHER, which no part uses.
            Assert.Equal({"MAN", "TUBE", "OTHER"}, data.SortDisplayGroups(groups).Keys)
        End Sub

    End Class

End Namespace
