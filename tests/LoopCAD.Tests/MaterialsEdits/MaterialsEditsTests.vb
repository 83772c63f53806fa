' Drives the Materials List step of a started program that has a refreshed list, through the
' helpers shared with the MaterialsList and MaterialsLinks tests. It covers three things: the
' edits that must mark the project changed, the Image View pictures following selection, Edit and
' Delete, and the refusal of a price or quantity that is not a number. Each Answer call comes just
' before the click that opens the dialog it fills. Each run uses a NoSaveDesktop, whose save
' question always answers No, so the project's changes are dropped when the program closes.
Imports Belderio.CAD.Application
Imports Belderio.Quotation
Imports LoopCAD.Tests.MaterialsLinks
Imports LoopCAD.Tests.LoopCAD
Imports LoopCAD.Tests.MaterialsList

Namespace MaterialsEdits

    ''' <summary>The Materials List's edits kept at Exit, its Image View pick and its refusals.</summary>
    <Collection("Workspace")>
    Public Class MaterialsEditsTests

        ''' <summary>Edit, Add Product, One Time Item and Delete each mark the project changed, so that Exit and Close ask.</summary>
        <Fact>
        Public Sub Edit_add_one_time_item_and_delete_make_Exit_and_Close_ask()
            MaterialsListJobTests.WithRefreshedList(Of NoSaveDesktop)(
                Sub(form, materialsStep)
                    ' Clears the changed flag, runs one edit, and fails naming that edit if the
                    ' flag is not set again, so each edit is checked on its own.
                    Dim asks = Sub(name As String, edit As Action)
                                   App.AW.CurrentDocument.IsDirty = False
                                   edit()
                                   Assert.True(App.AW.CurrentDocument.IsDirty, name)
                               End Sub
                    ' Edit's dialog gets Quantity 4 for the MANBRASS-2 line clicked next.
                    MaterialsListJobTests.Answer(Sub(d) MaterialsListJobTests.SetField(d, "Quantity", "4"))
                    asks("Edit", Sub() MaterialsLinksTests.ClickOnLine(materialsStep, "MANBRASS-2", materialsStep.EditLink))
                    ' Add Product's dialog gets the first catalog choice picked.
                    MaterialsListJobTests.Answer(Sub(d)
                                                     Dim list = DirectCast(d.Controls.Find("Choices", True).Single(), ListBox)
                                                     list.SelectedIndex = 0
                                                 End Sub)
                    asks("Add Product", AddressOf materialsStep.AddFromCatalogBtn.RaiseClick)
                    ' One Time Item's dialog gets part number OT-1.
                    MaterialsListJobTests.Answer(Sub(d) MaterialsListJobTests.SetField(d, "Part Number", "OT-1"))
                    asks("One Time Item", AddressOf materialsStep.AddOneTimeItemBtn.RaiseClick)
                    asks("Delete", AddressOf materialsStep.DeleteProductBtn.RaiseClick)
                End Sub)
        End Sub

        ''' <summary>In Image View the manifold's picture clicked is the line the product pane shows and Edit changes; the pictures follow the list.</summary>
        <Fact>
        Public Sub Image_View_pane_and_Edit_take_the_picture_clicked()
            MaterialsListJobTests.WithRefreshedList(Of NoSaveDesktop)(
                Sub(form, materialsStep)
                    ' Image View switches the product list to pictures; selecting the MANBRASS-2
                    ' picture makes it the line the pane shows.
                    materialsStep.ImageViewButtonItem.RaiseClick()
                    materialsStep.ProductsAsyncListView.Items.Cast(Of ListViewItem).Single(Function(i) CType(i.Tag, QuoteItem).PartNumber = "MANBRASS-2").Selected = True
                    Assert.Equal("MANBRASS-2", materialsStep.CompPartnum.Text)
                    MaterialsListJobTests.Answer(Sub(d) MaterialsListJobTests.SetField(d, "Quantity", "4"))
                    MaterialsLinksTests.ClickLink(materialsStep.EditLink)
                    ' Only the MANBRASS-2 line changed, to 4; the coil line before it keeps its
                    ' quantity of 1.
                    Assert.Equal({"PEX_1_2_C300 1", "MANBRASS-2 4"}, materialsStep.ShownItems.Take(2).Select(Function(q) q.PartNumber & " " & q.Quantity))
                    ' Delete in Image View: the pictures are the lines left.
                    materialsStep.DeleteProductBtn.RaiseClick()
                    ' After Delete, the pictures, read through their tags, equal the lines the
                    ' step shows, in the same order.
                    Assert.Equal(materialsStep.ShownItems, materialsStep.ProductsAsyncListView.Items.Cast(Of ListViewItem).Select(Function(i) CType(i.Tag, QuoteItem)))
                End Sub)
        End Sub

        ''' <summary>A price or quantity "abc" is refused by One Time Item and a price "abc" by Edit, and the list is kept.</summary>
        <Fact>
        Public Sub One_Time_Item_and_Edit_refuse_a_price_or_quantity_that_is_not_a_number()
            MaterialsListJobTests.WithRefreshedList(Of NoSaveDesktop)(
                Sub(form, materialsStep)
                    ' Each bad field is tried alone, and the refusal is a message titled One Time
                    ' Item, whose title MessageTitle returns.
                    For Each field In {"Quantity", "Price"}
                        MaterialsListJobTests.Answer(Sub(d) MaterialsListJobTests.SetField(d, field, "abc"))
                        Assert.Equal("One Time Item", MaterialsListJobTests.MessageTitle(AddressOf materialsStep.AddOneTimeItemBtn.RaiseClick))
                    Next
                    ' Neither refusal added a line: the list still has its 4 lines.
                    Assert.Equal(4, materialsStep.ShownItems.Count())
                    MaterialsListJobTests.Answer(Sub(d)
                                                     MaterialsListJobTests.SetField(d, "Part Number", "OT-1")
                                                     MaterialsListJobTests.SetField(d, "Price", "25.5")
                                                 End Sub)
                    ' The total checked below, $125.50, is the coil line's $100 plus this item's
                    ' $25.50.
                    materialsStep.AddOneTimeItemBtn.RaiseClick()
                    MaterialsListJobTests.Answer(Sub(d) MaterialsListJobTests.SetField(d, "Price", "abc"))
                    ' Edit refuses the price abc with a message titled Edit Product, and the total
                    ' keeps the item's $25.50.
                    Assert.Equal("Edit Product", MaterialsLinksTests.ClickOnLine(materialsStep, "OT-1", materialsStep.EditLink))
                    Assert.Equal("Total Price: $125.50", materialsStep.lblTotalPrice.Text)
                End Sub)
        End Sub

    End Class

End Namespace
