Imports Belderio.CAD.Application
Imports Belderio.Quotation
Imports LoopCAD.Tests.LoopCAD
Imports LoopCAD.Tests.MaterialsList

Namespace MaterialsLinks

    ''' <summary>The Materials List's Edit and Details links under the product pane.</summary>
    <Collection("Workspace")>
    Public Class MaterialsLinksTests

        ''' <summary>
        ''' Selects the line with the part number, clicks the link as the user does and returns the
        ''' title of the message it showed, closed meanwhile (Nothing for none).
        ''' </summary>
        Friend Shared Function ClickOnLine(materialsStep As MaterialsListStep, partNumber As String, link As LinkLabel) As String
            Dim grid = materialsStep.MaterialsGridView
            grid.CurrentCell = grid.Rows.Cast(Of DataGridViewRow).Single(Function(r) CType(r.DataBoundItem, QuoteItem).PartNumber = partNumber).Cells(0)
            Return ClickLink(link)
        End Function

        ''' <summary>Clicks the link as the user does and returns the title of the message it showed, closed meanwhile (Nothing for none).</summary>
        Friend Shared Function ClickLink(link As LinkLabel) As String
            Return MaterialsListJobTests.MessageTitle(Sub() GetType(LinkLabel).GetMethod("OnLinkClicked", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(link, {New LinkLabelLinkClickedEventArgs(link.Links(0))}))
        End Function

        ''' <summary>The coil line (1 at $100) edited: "abc" is refused, 3 is applied and the total follows.</summary>
        <Fact>
        Public Sub Edit_refuses_abc_and_applies_the_quantity_typed()
            MaterialsListJobTests.WithRefreshedList(Of NoSaveDesktop)(
                Sub(form, materialsStep)
                    MaterialsListJobTests.Answer(Sub(d) MaterialsListJobTests.SetField(d, "Quantity", "abc"))
                    Assert.Equal("Edit Product", ClickOnLine(materialsStep, "PEX_1_2_C300", materialsStep.EditLink))
                    Assert.Equal("Total Price: $100.00", materialsStep.lblTotalPrice.Text)
                    MaterialsListJobTests.Answer(Sub(d) MaterialsListJobTests.SetField(d, "Quantity", "3"))
                    Assert.Null(ClickOnLine(materialsStep, "PEX_1_2_C300", materialsStep.EditLink))
                    Assert.Equal("Total Price: $300.00", materialsStep.lblTotalPrice.Text)
                End Sub)
        End Sub

        ''' <summary>Details on the coil line, whose component has no document: the step says so.</summary>
        <Fact>
        Public Sub Details_says_so_when_the_product_has_no_page()
            MaterialsListJobTests.WithRefreshedList(Of NoSaveDesktop)(
                Sub(form, materialsStep) Assert.Equal("Product Details", ClickOnLine(materialsStep, "PEX_1_2_C300", materialsStep.DetailsLink)))
        End Sub

    End Class

End Namespace
