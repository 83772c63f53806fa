Imports Belderio.Quotation
Imports Belderio.Radiant.GenericMaterials

Namespace Belderio.CAD.Application

    ' The materials list step's buttons: products added from the catalogue or as one-time items,
    ' prices updated, lines deleted, price multipliers, grid and image views, the list copied or
    ' exported, and the reports.
    Partial Public Class MaterialsListStep

#Region "Products"
        ''' <summary>The line of the grid's current row, or Nothing.</summary>
        Private ReadOnly Property CurrentItem As QuoteItem
            Get
                If Me.MaterialsGridView.CurrentRow Is Nothing Then Return Nothing
                Return TryCast(Me.MaterialsGridView.CurrentRow.DataBoundItem, QuoteItem)
            End Get
        End Property

        ''' <summary>The products of the current project's quotation, or Nothing without a project.</summary>
        Private ReadOnly Property Products As QuoteItemCollection
            Get
                If App.AW.CurrentDocument Is Nothing Then Return Nothing
                Return App.AW.CurrentDocument.Quotation.SelectedProducts
            End Get
        End Property

        Private Sub AddFromCatalogBtn_Click(ByVal sender As Object, ByVal e As EventArgs) Handles AddFromCatalogBtn.Click
            Dim catalog = App.AW.AvailableComponentDatas.OfType(Of ComponentsData)().FirstOrDefault()
            If Products Is Nothing OrElse catalog Is Nothing Then Exit Sub
            Dim components = catalog.Components.Where(Function(c) c.IsAvailable).ToArray()
            Using dialog As New MaterialsItemDialog("Add Product From Catalog", {"Quantity"}, {"1"}, components)
                If dialog.ShowDialog(Me) <> DialogResult.OK OrElse dialog.SelectedChoice Is Nothing Then Exit Sub
                Products.Add(CType(dialog.SelectedChoice, Component), dialog.IntegerValue(0), False)
                App.AW.CurrentDocument.IsDirty = True
            End Using
            ShowMaterials()
        End Sub

        Private Sub AddOneTimeItemBtn_Click(ByVal sender As Object, ByVal e As EventArgs) Handles AddOneTimeItemBtn.Click
            If Products Is Nothing Then Exit Sub
            Dim fields = {"Part Number", "Description", "Quantity", "Price"}
            Using dialog As New MaterialsItemDialog("One Time Item", fields, {"", "", "1", "0.00"}, Nothing)
                Dim quantity As Integer, price As Double
                If dialog.ShowDialog(Me) <> DialogResult.OK OrElse Not TryQuantityAndPrice(dialog, fields, quantity, price) Then Exit Sub
                Products.Add(New QuoteItem(Guid.NewGuid().ToString()) With {.PartNumber = dialog.Values(0), .Description = dialog.Values(1),
                             .RequiredIndividualQuantity = quantity, .BasePrice = price, .ProductGroupName = "One Time Items"})
                App.AW.CurrentDocument.IsDirty = True
            End Using
            ShowMaterials()
        End Sub

        ''' <summary>Prices the lines (all, or the current one) at their catalogue components' current prices, after the newest stored price list.</summary>
        Private Sub UpdatePrices(ByVal lines As IEnumerable(Of QuoteItem))
            Dim materials = TryCast(App.AW.MainAddOn, IMaterialsList)
            If materials IsNot Nothing Then materials.ResetComponentData()
            Dim catalog = App.AW.AvailableComponentDatas.OfType(Of ComponentsData)().FirstOrDefault()
            For Each line In lines.Where(Function(q) q IsNot Nothing AndAlso q.Component IsNot Nothing)
                line.BasePrice = If(catalog IsNot Nothing AndAlso catalog.Components.Contains(line.SourceComponentID), catalog.Components(line.SourceComponentID), line.Component).DisplayPrice
            Next
            App.AW.CurrentDocument.IsDirty = True
            ShowMaterials()
        End Sub

        Private Sub UpdateAllPricesBtn_Click(ByVal sender As Object, ByVal e As EventArgs) Handles UpdateAllPricesBtn.Click
            If Products IsNot Nothing Then UpdatePrices(Products)
        End Sub

        Private Sub UpdateCurrentPriceBtn_Click(ByVal sender As Object, ByVal e As EventArgs) Handles UpdateCurrentPriceBtn.Click
            If CurrentItem IsNot Nothing Then UpdatePrices({CurrentItem})
        End Sub

        Private Sub DeleteProductBtn_Click(ByVal sender As Object, ByVal e As EventArgs) Handles DeleteProductBtn.Click
            Dim line = CurrentItem
            If line Is Nothing OrElse Products Is Nothing Then Exit Sub
            Products.Remove(line)
            App.AW.CurrentDocument.IsDirty = True
            ShowMaterials()
        End Sub

        ''' <summary>Changes the current line's quantity (and the part number, description and price of a line with no catalogue component) in the item dialog.</summary>
        Private Sub EditLink_LinkClicked(ByVal sender As Object, ByVal e As LinkLabelLinkClickedEventArgs) Handles EditLink.LinkClicked
            Dim line = CurrentItem
            If line Is Nothing Then Exit Sub
            Dim oneTime = line.Component Is Nothing
            Dim fields = If(oneTime, {"Part Number", "Description", "Quantity", "Price"}, {"Quantity"})
            Dim values = If(oneTime, {line.PartNumber, line.Description, line.RequiredIndividualQuantity.ToString(), line.BasePrice.ToString("0.00")}, {line.RequiredIndividualQuantity.ToString()})
            Using dialog As New MaterialsItemDialog("Edit Product", fields, values, Nothing)
                Dim quantity As Integer, price As Double
                If dialog.ShowDialog(Me) <> DialogResult.OK OrElse Not TryQuantityAndPrice(dialog, fields, quantity, price) Then Exit Sub
                line.RequiredIndividualQuantity = quantity
                If oneTime Then
                    line.PartNumber = dialog.Values(0)
                    line.Description = dialog.Values(1)
                    line.BasePrice = price
                End If
                App.AW.CurrentDocument.IsDirty = True
            End Using
            ShowMaterials()
        End Sub

        ''' <summary>Reads the dialog's quantity and (where it asks one) price; says so and returns False when one is not a number.</summary>
        Private Shared Function TryQuantityAndPrice(ByVal dialog As MaterialsItemDialog, ByVal fields As String(), ByRef quantity As Integer, ByRef price As Double) As Boolean
            Dim message = If(Not Integer.TryParse(dialog.Values(Array.IndexOf(fields, "Quantity")), quantity), "Enter a whole number for the quantity.",
                             If(fields.Contains("Price") AndAlso Not dialog.TryDoubleValue(Array.IndexOf(fields, "Price"), price), "Enter a number for the price.", Nothing))
            If message IsNot Nothing Then MsgBox(message, MsgBoxStyle.Exclamation, dialog.Text)
            Return message Is Nothing
        End Function

        ''' <summary>Opens the current line's product page, its component's first document; says so when it has none.</summary>
        Private Sub DetailsLink_LinkClicked(ByVal sender As Object, ByVal e As LinkLabelLinkClickedEventArgs) Handles DetailsLink.LinkClicked
            Dim line = CurrentItem
            If line Is Nothing Then Exit Sub
            Dim address = If(line.Component Is Nothing, Nothing, line.Component.Documents.Select(Function(d) d.URL).FirstOrDefault())
            If String.IsNullOrEmpty(address) Then
                MsgBox("No product page is known for " & line.PartNumber & ".", MsgBoxStyle.Information, "Product Details")
            ElseIf Not Belderio.UI.ExternalURI.OpenURI(address) Then
                MsgBox("The page " & address & " could not be opened.", MsgBoxStyle.Exclamation, "Product Details")
            End If
        End Sub

        ''' <summary>Asks a multiplier and applies it to every priced line.</summary>
        Private Sub MultipliersButtonItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles MultipliersButtonItem.Click
            If Products Is Nothing Then Exit Sub
            Dim current = Products.Where(Function(q) q.IsPriced).Select(Function(q) q.Multiplier).DefaultIfEmpty(1).First()
            Using dialog As New MaterialsItemDialog("Price Multipliers", {"Multiplier"}, {current.ToString()}, Nothing)
                If dialog.ShowDialog(Me) <> DialogResult.OK Then Exit Sub
                Dim multiplier As Double
                If Not dialog.TryDoubleValue(0, multiplier) Then
                    MsgBox("Enter a number for the multiplier.", MsgBoxStyle.Exclamation, dialog.Text)
                    Exit Sub
                End If
                For Each line In Products.Where(Function(q) q.IsPriced)
                    line.Multiplier = multiplier
                Next
                App.AW.CurrentDocument.IsDirty = True
            End Using
            ShowMaterials()
        End Sub
#End Region

#Region "Views, export and reports"
        Private Sub GridViewButtonItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles GridViewButtonItem.Click
            Me.ProductsAsyncListView.Visible = False
            Me.MaterialsGridView.Visible = True
            Me.GridViewButtonItem.Checked = True
            Me.ImageViewButtonItem.Checked = False
        End Sub

        ''' <summary>Shows the lines as pictures (the image list's placeholder where a product has none), each with its part number, description and quantity.</summary>
        Private Sub ImageViewButtonItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ImageViewButtonItem.Click
            Dim view = Me.ProductsAsyncListView
            If view.NoPictureImage Is Nothing Then view.NoPictureImage = New Bitmap(64, 64)
            view.Items.Clear()
            view.View = System.Windows.Forms.View.LargeIcon
            For Each line In ShownItems
                view.Items.Add(New ListViewItem(line.PartNumber & " - " & line.Description & " (" & line.Quantity & ")") With {.ImageKey = Belderio.UI.AsyncImageListView.NoPictureKey, .Tag = line})
            Next
            If view.Parent IsNot Me.GridPanel Then Me.GridPanel.Controls.Add(view)
            view.Dock = DockStyle.Fill
            view.Visible = True
            Me.MaterialsGridView.Visible = False
            view.BringToFront()
            Me.GridViewButtonItem.Checked = False
            Me.ImageViewButtonItem.Checked = True
        End Sub

        ''' <summary>Makes the picture clicked the current line, as a row clicked in the grid: the product pane, Edit and Details take it.</summary>
        Private Sub ProductsAsyncListView_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles ProductsAsyncListView.SelectedIndexChanged
            If Me.ProductsAsyncListView.SelectedItems.Count > 0 Then Me.BindingSource1.Position = Me.BindingSource1.IndexOf(Me.ProductsAsyncListView.SelectedItems(0).Tag)
        End Sub

        ''' <summary>The list as text: a header line, then one tab-separated line per product and the total.</summary>
        Public Function MaterialsText() As String
            Dim text As New System.Text.StringBuilder
            text.AppendLine(String.Join(vbTab, "Part #", "Description", "Qty", "Price", "Multiplier", "Total"))
            For Each line In ShownItems
                text.AppendLine(String.Join(vbTab, line.PartNumber, line.Description, line.Quantity, line.BasePriceText, line.Multiplier, line.PriceTotalText))
            Next
            text.AppendLine(Me.lblTotalPrice.Text)
            Return text.ToString()
        End Function

        Private Sub CopyToClipboardButtonItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles CopyToClipboardButtonItem.Click
            If App.AW.CurrentDocument IsNot Nothing Then Clipboard.SetText(MaterialsText())
        End Sub

        ''' <summary>Exports the project with the add-on's Excel exporter (its Materials sheet holds the list), to a file the user picks.</summary>
        Private Sub ExportToExcelButtonItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ExportToExcelButtonItem.Click
            Dim exporter = App.AW.FileExporters.FirstOrDefault(Function(x) x.FileExtension.StartsWith("xls", StringComparison.OrdinalIgnoreCase))
            If exporter IsNot Nothing AndAlso App.AW.MainForm IsNot Nothing Then App.AW.MainForm.ExportDocument(exporter)
        End Sub

        Private Sub ReportsButtonItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ReportsButtonItem.Click
            If App.AW.CurrentDocument Is Nothing Then Exit Sub
            Using dialog As New ReportsDialog(App.AW.PrintReports())
                dialog.ShowDialog(Me)
            End Using
        End Sub
#End Region

    End Class

    ''' <summary>
    ''' Asks the values of a materials list action: one text box per field and, when choices are
    ''' given, a list to pick one of them from.
    ''' </summary>
    Public Class MaterialsItemDialog
        Inherits Form

        Private ReadOnly m_Boxes As New List(Of TextBox)
        Private ReadOnly m_Choices As New ListBox With {.Dock = DockStyle.Fill, .Name = "Choices"}

        Public Sub New(ByVal title As String, ByVal fields As String(), ByVal values As String(), ByVal choices As IEnumerable(Of Object))
            Me.Text = title
            Me.StartPosition = FormStartPosition.CenterParent
            Me.ClientSize = New Size(420, If(choices Is Nothing, 60, 360) + 30 * fields.Length)
            Dim table As New TableLayoutPanel With {.Dock = DockStyle.Bottom, .ColumnCount = 2, .Height = 30 * fields.Length + 36}
            For i = 0 To fields.Length - 1
                Dim box As New TextBox With {.Text = values(i), .Width = 280, .Name = fields(i)}
                table.Controls.Add(New System.Windows.Forms.Label With {.Text = fields(i), .AutoSize = True})
                table.Controls.Add(box)
                m_Boxes.Add(box)
            Next
            Dim ok As New Button With {.Text = "OK", .DialogResult = DialogResult.OK}
            Dim cancel As New Button With {.Text = "Cancel", .DialogResult = DialogResult.Cancel}
            table.Controls.Add(ok)
            table.Controls.Add(cancel)
            Me.AcceptButton = ok
            Me.CancelButton = cancel
            If choices IsNot Nothing Then
                m_Choices.Items.AddRange(choices.ToArray())
                Me.Controls.Add(m_Choices)
            End If
            Me.Controls.Add(table)
        End Sub

        ''' <summary>The texts entered, in the order of the fields.</summary>
        Public ReadOnly Property Values As String()
            Get
                Return m_Boxes.Select(Function(b) b.Text.Trim()).ToArray()
            End Get
        End Property

        ''' <summary>The value of field i as a whole number (0 when it is none).</summary>
        Public Function IntegerValue(ByVal i As Integer) As Integer
            Dim result As Integer
            Integer.TryParse(Values(i), result)
            Return result
        End Function

        ''' <summary>Reads field i as a number into result; False when it holds none.</summary>
        Public Function TryDoubleValue(ByVal i As Integer, ByRef result As Double) As Boolean
            Return Double.TryParse(Values(i), Globalization.NumberStyles.Float, Globalization.CultureInfo.CurrentCulture, result)
        End Function

        ''' <summary>The choice picked, or Nothing.</summary>
        Public ReadOnly Property SelectedChoice As Object
            Get
                Return m_Choices.SelectedItem
            End Get
        End Property

    End Class

End Namespace
