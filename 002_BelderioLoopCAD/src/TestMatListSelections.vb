' Fills an AdvTree grid with a quotation's selected products. Each product gets one top-level row
' showing part number, description and required quantity. Under each product is one child row per
' selection info, showing location, reason and quantity, with its own child column headers. init
' clears the tree first, so it can be called again to rebuild the grid. Any exception while
' building shows a message box and ends the call.
Imports Belderio.Quotation
Imports DevComponents.AdvTree
Public Class TestMatListSelections
    Public Sub init(ByVal quotation As Belderio.Quotation.Quotation)
        ' Clearing happens before the null check, so a null quotation leaves an empty tree with no
        ' columns.
        Me.AdvTree1.Nodes.Clear()
        Me.AdvTree1.Columns.Clear()
        AdvTree1.GridColumnLines = False
        Try
            If quotation Is Nothing Then Exit Sub

            ' Layout and updates are batched here and released by EndUpdate and ResumeLayout at
            ' the end of the build.
            Me.AdvTree1.SuspendLayout()
            Me.AdvTree1.BeginUpdate()

            Dim partnum As ColumnHeader = New ColumnHeader("PartNum")
            ' Relative widths of 35, 55 and 10 add up to 100, with no absolute width set.
            partnum.Width.Relative = 35
            partnum.Width.Absolute = 0
            Dim description As ColumnHeader = New ColumnHeader("Description")
            description.Width.Relative = 55
            description.Width.Absolute = 0
            Dim requiredQty As ColumnHeader = New ColumnHeader("Total Added Qty")
            requiredQty.Width.Relative = 10
            requiredQty.Width.Absolute = 0
            AdvTree1.Columns.Add(partnum)
            AdvTree1.Columns.Add(description)
            AdvTree1.Columns.Add(requiredQty)

            For Each quoteItem As QuoteItem In quotation.SelectedProducts
                Dim qNode As Node = CreateNode(quoteItem)


                ' Colunm Header #1: Location

                Dim location As ColumnHeader = New ColumnHeader("Location")
                location.Visible = True
                location.Width.Relative = 20
                location.Width.Absolute = 0
                ' Each product node defines its own child columns, with relative widths of 20, 70
                ' and 10.
                qNode.NodesColumns.Add(location)


                ' Colunm Header #2: Reason
                Dim reason As ColumnHeader = New ColumnHeader("Reason")
                reason.Visible = True
                reason.Width.Relative = 70
                reason.Width.Absolute = 0
                qNode.NodesColumns.Add(reason)


                ' Colunm Header #3: Added Qty
                Dim addedQty As ColumnHeader = New ColumnHeader("Added Qty")
                addedQty.Width.Relative = 10
                addedQty.Width.Absolute = 0
                qNode.NodesColumns.Add(addedQty)

                ''''.....This is the information we want to see for the qNode'''''.....
                qNode.Cells.Insert(0, New Cell(quoteItem.PartNumber.ToString()))
                qNode.Cells.Insert(1, New Cell(quoteItem.Description))
                qNode.Cells.Insert(2, New Cell(quoteItem.RequiredIndividualQuantity))

                ' The child column header appears only when the product has at least one selection
                ' info.
                qNode.NodesColumnsHeaderVisible = quoteItem.SelectionInfos.Count > 0
                For Each info As QuoteItem.QuoteSelectionInfo In quoteItem.SelectionInfos
                    Dim subNode As New Node
                    subNode.Cells.Insert(0, New Cell(info.Location))
                    subNode.Cells.Insert(1, New Cell(info.Reason))
                    subNode.Cells.Insert(2, New Cell(info.RequiredIndividualQuantity))
                    ' Tag keeps the selection info so code that reads a child row can reach its
                    ' source object.
                    subNode.Tag = info
                    qNode.Nodes.Add(subNode)
                Next
                Me.AdvTree1.Nodes.Add(qNode)
                ' Nodes are expanded fully and keep a visible expand button.
                qNode.Expand()
                qNode.ExpandAll()
                qNode.ExpandVisibility = eNodeExpandVisibility.Visible
            Next
            ' Failure to select the first row is ignored, so it cannot trigger the error message.
            Try
                If Me.AdvTree1.Nodes.Count > 0 Then
                    Me.AdvTree1.SelectedIndex = 0
                End If
            Catch

            End Try
            AdvTree1.AllowUserToResizeColumns = True
            Me.AdvTree1.EndUpdate()
            Me.AdvTree1.ResumeLayout()
        Catch
            ' The message refers to coils and the coil schedule.
            MsgBox("An error has occurred displaying the coils. Try returning to the 'Coil Schedule' utility and recalculating the circuit mapping." + vbCrLf + vbCrLf + "If the problem persists, please contact technical support.", MsgBoxStyle.Exclamation, "Error!")
            Exit Sub
        End Try
    End Sub

    Private Function CreateNode(ByVal quoteItem As QuoteItem) As Node
        Dim myNode = New Node
        ' Name is set to the quote item's ID, and Tag keeps the item itself.
        myNode.Name = quoteItem.ID
        myNode.Tag = quoteItem
        Return myNode
    End Function


End Class
