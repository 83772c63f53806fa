Imports Belderio.Quotation

Namespace Belderio.CAD.Application

    Partial Public Class MaterialsListStep

        ''' <summary>
        ''' Shows the selected products of the current project's quotation (part number, description,
        ''' quantity, price and total), the project, designer and customer names and the total price; empties
        ''' the grid without a project.
        ''' </summary>
        Private Sub ShowMaterials()
            Dim doc = App.AW.CurrentDocument
            If doc Is Nothing Then
                Me.BindingSource1.DataSource = GetType(QuoteItem)
                Me.lblTotalPrice.Text = ""
                Exit Sub
            End If
            If Me.MaterialsGridView.Columns.Count = 0 Then
                Me.MaterialsGridView.AutoGenerateColumns = False
                ' The list is changed through the step's buttons: the grid adds no rows of its own.
                Me.MaterialsGridView.AllowUserToAddRows = False
                For Each column In {New With {.Name = "PartNumber", .Header = "Part #"}, New With {.Name = "Description", .Header = "Description"},
                                    New With {.Name = "Quantity", .Header = "Qty"}, New With {.Name = "BasePriceText", .Header = "Price"},
                                    New With {.Name = "PriceTotalText", .Header = "Total"}}
                    Me.MaterialsGridView.Columns.Add(New DataGridViewTextBoxColumn With {.DataPropertyName = column.Name, .HeaderText = column.Header, .Name = column.Name, .ReadOnly = True})
                Next
            End If
            Dim products = doc.Quotation.SelectedProducts
            Me.BindingSource1.DataSource = If(CType(products, Object), GetType(QuoteItem))
            Me.MaterialsGridView.DataSource = Me.BindingSource1
            Me.BindingSource1.ResetBindings(False)
            ' Image View, when shown, pictures the lines as they are now.
            If Me.ImageViewButtonItem.Checked Then ImageViewButtonItem_Click(Me, EventArgs.Empty)
            ' In the quotation's currency (the culture's "C2" has none under an invariant culture).
            Me.lblTotalPrice.Text = "Total Price: " & If(products, New QuoteItemCollection).PriceTotalText(doc.Quotation.Currency)
            Me.lblProjectVal.Text = doc.Header.Name
            Me.lblNameVal.Text = If(doc.Quotation.User Is Nothing, "", doc.Quotation.User.FullName)
            Me.LabelCustomerVal.Text = If(doc.Quotation.Customer Is Nothing, "", doc.Quotation.Customer.FullName)
            Me.PricingTextLabel.Text = MainMenuPricingUpdateControl.PricingText()
            BindingSource1_CurrentChanged(Me, EventArgs.Empty)
        End Sub

        ''' <summary>Shows the current line's part number and description in the product details pane (empty for none).</summary>
        Private Sub BindingSource1_CurrentChanged(ByVal sender As Object, ByVal e As EventArgs) Handles BindingSource1.CurrentChanged
            Dim line = TryCast(Me.BindingSource1.Current, QuoteItem)
            ' The part number keeps its right edge (the designer's label grows to the right).
            Dim right = Me.CompPartnum.Right
            Me.CompPartnum.Text = If(line Is Nothing, "", line.PartNumber)
            Me.CompPartnum.Left = right - Me.CompPartnum.Width
            Me.CompDescription.Text = If(line Is Nothing, "", line.Description)
        End Sub

        ''' <summary>The quote items shown, in grid order.</summary>
        Public ReadOnly Property ShownItems As IEnumerable(Of QuoteItem)
            Get
                Return Me.BindingSource1.List.OfType(Of QuoteItem)()
            End Get
        End Property
    End Class

End Namespace
