' Checks that the materials step lists materials through the add-on only when a document is open,
' and that it shows the resulting quotation items. Without a document the refresh never reaches
' the add-on. With one, a single listing yields one shown item, and the total label formats its
' price through QuoteItemCollection.FormatPrice.
Imports Belderio.CAD.Application

Namespace Application

    <Collection("Workspace")>
    Public Class MaterialsListStepTests

        <Fact>
        Public Sub Refreshing_lists_the_materials_again_and_shows_the_quotations_products()
            Dim aw = ApplicationWorkspaceClass.Instance()
            Dim addOn As New TestAddOn
            aw.LoadMainAddon(addOn)
            Using stepView As New MaterialsListStep
                aw.CloseDocument()
                stepView.RefreshMaterials()
                Assert.Equal(0, addOn.MaterialsListed)
                Dim doc = aw.NewDocument()
                stepView.RefreshMaterials()
                Assert.Equal(1, addOn.MaterialsListed)
                Dim shown = stepView.ShownItems.Single()
                Assert.Equal("1/2 in tubing", shown.Description)
                Assert.Equal("Total Price: " & Belderio.Quotation.QuoteItemCollection.FormatPrice(shown.PriceTotal, ""), stepView.lblTotalPrice.Text)
                aw.CloseDocument()
            End Using
        End Sub

    End Class

End Namespace
