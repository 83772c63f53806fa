' Checks pricing of a materials list from price list files. A two-part catalogue is priced from a
' price list that is written to text and parsed back, then quote items are added, merged by part
' and totalled. The second test takes the price list library's stored copy through rejected
' imports, a matching import, export to a folder, re-import and removal. Isolated storage outlives
' the test, so that test uses a random OEM name and removes the entry in a Finally block.
Imports System.IO
Imports Belderio.Library
Imports Belderio.Quotation
Imports Belderio.Quotation.Extensions.Pricing

Namespace Quotation

    ''' <summary>A materials list priced from a price list file, and the file's import rules.</summary>
    Public Class QuotationTests

        ''' <summary>
        ''' The coil's prices of 1 and the clip's unset prices are what the price list replaces; the
        ''' clip is quoted in packages of 300.
        ''' </summary>
        Private Shared Function Catalogue() As ComponentCollection
            Dim c As New ComponentCollection
            c.Add(New Component With {.ID = "coil", .PartNumber = "PEX-500", .Description = "1/2 in. PEX, 500 ft coil", .PriceEach = 1, .PricePackage = 1, .ProductGroupName = "Tubing"})
            c.Add(New Component With {.ID = "clip", .PartNumber = "CLIP", .Description = "Tube clip", .PackageQuantity = 300, .QuoteInPackages = True, .ProductGroupName = "Fastening"})
            Return c
        End Function

        ''' <summary>
        ''' Building the list in memory and returning its text makes callers go through the parser;
        ''' the coil's part number is lower case here and upper case in the catalogue.
        ''' </summary>
        Private Shared Function PriceListText(ByVal version As Version) As String
            Dim products As New PriceListProductCollection
            products.Add(New PriceListProduct With {.PartNumber = "pex-500", .PriceEach = 250, .PricePackage = 250, .PackageQuantity = 1, .PackageDescriptor = "coil"})
            products.Add(New PriceListProduct With {.PartNumber = "CLIP", .PriceEach = 0.1, .PricePackage = 25, .PackageQuantity = 300, .PackageDescriptor = "bag", .QuoteInPackages = True})
            ' Only the pricing version varies by caller; the two fixed 4.0 versions are what the
            ' filters' software versions are compared with in the second test.
            Dim header As New PriceListHeader("Net 30", New Version(4, 0), "LOOP", "ACME", New Version(4, 0), "US", "test") With {.VersionNumber = version}
            Return New PriceList(header, products).ToString()
        End Function

        <Fact>
        Public Sub MaterialsListIsPricedFromAPriceListFileReadBack()
            Dim components = Catalogue()
            ' The file is written and read back; part numbers match ignoring case.
            Assert.Equal(2, components.ApplyPriceList(New PriceList(PriceListText(New Version(2, 0)))))

            Dim products As New QuoteItemCollection
            products.Add(components("coil"), 2, False, "Project Coils", "See Coil Schedule")
            ' The same clip part is added twice, for two locations, with 450 and 200 pieces.
            products.Add(components("clip"), 450, False, "Clips", "Level 1")
            products.Add(components("clip"), 200, False, "Clips", "Level 2")
            products.Add(New QuoteItem("warning") With {.Description = "Quick design", .BasePrice = -888, .RequiredIndividualQuantity = 1, .ProductGroupName = "Tubing"})

            ' The clips merge into one line: 650 clips are 3 bags of 300 at $25.
            Dim clips = products.GetProductsByGroupName("Fastening", False).Single()
            Assert.Equal(650, clips.RequiredIndividualQuantity)
            Assert.Equal(2, clips.SelectionInfos.Count)
            ' Packages round up: two bags hold only 600 of the 650 clips.
            Assert.Equal(3, clips.Quantity)
            Assert.Equal(75.0, clips.PriceTotal, 2)
            ' 2 coils at $250 + 3 bags at $25; the unpriced warning adds nothing.
            Assert.Equal("$575.00 US", products.PriceTotalText("US"))
            Assert.Equal(String.Empty, products.Last().PriceTotalText)
            Assert.Equal({"Tubing", "Fastening"}, products.GetProductGroupNames().ToArray())
            Assert.False(products.HasAnyMultipliers)

            products.First().Multiplier = 0.9
            Assert.True(products.HasAnyMultipliers)
            ' The 0.9 multiplier on the coil line turns $500 into $450; with $75 of clips that is
            ' $525.
            Assert.Equal(525.0, products.PriceTotal, 2)
        End Sub

        <Fact>
        Public Sub StoredPriceListIsTakenOnlyWhenTheFilterMatches()
            ' A random OEM keeps this test's stored entry apart from any other in isolated
            ' storage.
            Dim oem = "T" & Guid.NewGuid().ToString("N").Substring(0, 8)
            ' The file's OEM is rewritten to that name so the matching filter agrees with the
            ' file.
            Dim text = PriceListText(New Version(2, 0)).Replace("OEM=""ACME""", "OEM=""" & oem & """")
            Dim library = PriceListLibraryFactory.GetPriceListLibrary()
            Dim filter As New PriceListFilter(oem, "US", "LOOP", New Version(4, 1), New Version(1, 0))
            Try
                Assert.Null(library.ReadPriceListFileFromIsolatedStorage(filter))
                Assert.Equal(PriceListFilterMatch.Error, library.ImportPriceListFileIntoIsolatedStorage("not a price list", filter))
                ' Each of these four filters differs from the file in one field, and the import
                ' reports that field: software 3.9 is below the file's 4.0, and pricing version
                ' 2.1 is above the file's 2.0.
                Assert.Equal(PriceListFilterMatch.OEM, library.ImportPriceListFileIntoIsolatedStorage(text, New PriceListFilter("OTHER", "US", "LOOP", New Version(4, 1), Nothing)))
                Assert.Equal(PriceListFilterMatch.Country, library.ImportPriceListFileIntoIsolatedStorage(text, New PriceListFilter(oem, "CAD", "LOOP", New Version(4, 1), Nothing)))
                Assert.Equal(PriceListFilterMatch.SoftwareMinimum, library.ImportPriceListFileIntoIsolatedStorage(text, New PriceListFilter(oem, "US", "LOOP", New Version(3, 9), Nothing)))
                Assert.Equal(PriceListFilterMatch.PricingVersion, library.ImportPriceListFileIntoIsolatedStorage(text, New PriceListFilter(oem, "US", "LOOP", New Version(4, 1), New Version(2, 1))))
                ' None of the rejected imports stored anything.
                Assert.Null(library.ReadPriceListFileFromIsolatedStorage(filter))

                Assert.Equal(PriceListFilterMatch.Match, library.ImportPriceListFileIntoIsolatedStorage(text, filter))
                Dim stored = library.ReadPriceListFileFromIsolatedStorage(filter)
                Assert.Equal(New Version(2, 0), stored.Header.VersionNumber)
                ' The clip is found by the key "clip" although its part number is CLIP.
                Assert.Equal(25.0, stored.Products("clip").PricePackage)

                ' An exported file imports like any other.
                Dim folder = New DirectoryInfo(Path.Combine(Path.GetTempPath(), oem))
                Dim file = library.WritePriceListToDirectory(stored, folder, String.Empty)
                ' The exported file is named from the OEM and the country.
                Assert.Equal(oem & "_US.plf", file.Name)
                Assert.Equal(PriceListFilterMatch.Match, library.ImportPriceListFileIntoIsolatedStorage(file, filter))
                folder.Delete(True)

                Assert.True(library.RemovePriceListFileFromIsolatedStorage(filter))
                Assert.Null(library.ReadPriceListFileFromIsolatedStorage(filter))
            Finally
                ' This runs even when an assertion fails, so no entry is left behind; its result
                ' is ignored because the entry may already be gone.
                library.RemovePriceListFileFromIsolatedStorage(filter)
            End Try
        End Sub

    End Class

End Namespace
