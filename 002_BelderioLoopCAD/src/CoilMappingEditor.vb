' A modal dialog for editing, one tube type at a time, a copy of a stock mapping that assigns part
' items to stock coils. Part items carry lengths that come from circuits or manifolds. ShowDialog
' clones the caller's mapping into workingMapping, collects tube types from the circuits, binds
' the combo and builds two AdvTree grids: coils with their parts as child rows, and the unassigned
' parts. Drag and drop, the add-coil and move-to-coil popups, the Delete key and the
' move-to-unassigned commands each change workingMapping and the tree nodes together, then restyle
' coil captions and refresh the label and buttons. Each node's Tag holds the StockItem or PartItem
' it shows, which is how every handler gets from a node back to the model.
Imports DevComponents.AdvTree
Imports DevComponents.DotNetBar
Imports Belderio.Quotation
Imports Belderio.Radiant
Imports Belderio.Radiant.GenericMaterials.MLFramework
Imports Belderio.Radiant.GenericMaterials.Radiant.Components
Imports Belderio.CAD.Application
Imports Belderio.Units

''' <summary>
''' Designer-created controls (two AdvTrees, the tube type combo, labels and popup button items) are
''' wired through Handles clauses. The fields below are set by the ShowDialog overload.
''' </summary>
Public Class CoilMappingEditor

#Region "Constructors"

    ''' <summary>
    ''' Only builds the controls; the model fields stay unset until ShowDialog fills them.
    ''' </summary>
    Public Sub New()
        Me.InitializeComponent()
    End Sub

#End Region

#Region "Private State"
    ''' <summary>
    ''' Catalogue of available coil components. The add-coil popup lists those of the selected tube
    ''' type, and AddCoil_Click copies one into a new StockItem.
    ''' </summary>
    Private coilComponents As TubingCoilComponentCollection
    ''' <summary>
    ''' Clone of the caller's mapping that every edit goes to. ShowDialog compares its SaveState
    ''' with the original's to choose the result.
    ''' </summary>
    Private workingMapping As StockMapping
    ''' <summary>
    ''' Distinct tube types found on the circuits, bound to the combo. It is created with the form,
    ''' so a second ShowDialog on the same instance adds to the existing list instead of starting
    ''' empty.
    ''' </summary>
    Private tubeTypes As New TubeTypeCollection
    ''' <summary>
    ''' Looked up by a part's SourceID to fill the manifold, floorplan and rooms-served cells.
    ''' </summary>
    Private circuitCollection As MLCircuitCollection
    ''' <summary>
    ''' Second lookup, used for parts whose SourceID is not a circuit; those rows leave rooms served
    ''' blank.
    ''' </summary>
    Private manifoldCollection As MLManifoldCollection
#End Region

#Region "Public Methods"

    ''' <summary>
    ''' Shadows the base ShowDialog. It loads state, runs the form modally, then maps the result. OK
    ''' is turned into Cancel when the edited mapping's SaveState equals the original's, so the
    ''' caller sees OK only when the mapping differs. Example: the user opens the dialog and presses
    ''' OK at once; the SaveStates compare equal and Cancel is returned.
    ''' </summary>
    Public Overloads Function ShowDialog(stockMappingSolution As StockMapping, defaultTubeTypeID As String, tubingCoils As TubingCoilComponentCollection, circuits As MLCircuitCollection, manifolds As MLManifoldCollection) As DialogResult
        Me.coilComponents = tubingCoils
        workingMapping = New StockMapping()
        ' The original stays untouched by this field and serves as the baseline for the SaveState
        ' comparison after the dialog closes.
        workingMapping = stockMappingSolution.Clone()
        circuitCollection = circuits
        manifoldCollection = manifolds

        ' Must run before LoadTubeTypeCombo, which binds the combo only when this list is
        ' non-empty.
        FillTubeTypes()

        ' Changing the combo's selection raises SelectedValueChanged, whose handler also loads
        ' both trees; the explicit loads below then rebuild them once more for the selected type.
        LoadTubeTypeCombo(defaultTubeTypeID)

        ' Requires at least one circuit, so that the combo holds a selected TubeType whose ID
        ' drives both tree loads.
        Dim selectedTubeType = DirectCast(TubeTypeComboBoxEx.SelectedItem, TubeType)
        LoadCoilsForTubeType(selectedTubeType.ID)
        LoadUnassignedForTubeType(selectedTubeType.ID)

        ' Checks all unassigned parts of every tube type, not only those shown for the selected
        ' type.
        If workingMapping.UnassignedParts.Count > 0 Then
            UnassignedAdvTree.Select()
        Else
            CoilsAdvTree.Select()
        End If

        ' Blocks until the OK or Cancel handler sets DialogResult and closes the form.
        MyBase.ShowDialog()

        If Me.DialogResult = DialogResult.OK Then
            ' With no original there is nothing to compare against, so OK passes through.
            If stockMappingSolution Is Nothing Then
                Return DialogResult.OK
            Else
                If workingMapping.SaveState.IsEqualTo(stockMappingSolution.SaveState) = True Then
                    Return DialogResult.Cancel
                Else
                    Return DialogResult.OK
                End If
            End If
        Else
            ' Cancel, or closing the window any other way, is passed through unchanged.
            Return Me.DialogResult
        End If

    End Function


    ''' <summary>
    ''' Adds each circuit's TubeType once, in first-seen order, and the collection's Contains
    ''' decides what counts as a duplicate. Example: circuits with types A, B, A give the list [A,
    ''' B].
    ''' </summary>
    Public Sub FillTubeTypes()

        For Each circuit In circuitCollection
            If Not tubeTypes.Contains(circuit.TubeType) Then
                tubeTypes.Add(circuit.TubeType)
            End If
        Next circuit

    End Sub

    ''' <summary>
    ''' Binds the combo and preselects the caller's default tube type when the list has it. An empty
    ''' or unknown ID falls back to the first entry. Example: with types [A, B], the ID "B" selects
    ''' B, while "" or "C" selects A. Nothing is bound when no tube types were found.
    ''' </summary>
    Private Sub LoadTubeTypeCombo(ByVal tubeTypeID As String)
        If tubeTypes.Count > 0 Then
            TubeTypeComboBoxEx.DataSource = tubeTypes
            TubeTypeComboBoxEx.DisplayMember = "Text"
            TubeTypeComboBoxEx.ValueMember = "ID"

            If tubeTypeID.Length > 0 Then
                If tubeTypes.Contains(tubeTypeID) Then
                    TubeTypeComboBoxEx.SelectedItem = tubeTypes.Item(tubeTypeID)
                Else
                    TubeTypeComboBoxEx.SelectedIndex = 0
                End If
            Else
                TubeTypeComboBoxEx.SelectedIndex = 0
            End If
        End If
    End Sub

    ''' <summary>
    ''' Returns the same edited clone the dialog changed, not a copy. The caller reads it after an
    ''' OK result.
    ''' </summary>
    Public ReadOnly Property CoilMapping As StockMapping
        Get
            Return workingMapping
        End Get
    End Property

    ''' <summary>
    ''' Rebuilds the coil tree from workingMapping for one material. Each StockItem of that material
    ''' gets a top-level node, with one child row per part whose SourceID matches a circuit or a
    ''' manifold. A part matching neither gets no row but stays in the coil's Parts. Columns are
    ''' recreated on every call, and any exception shows a message instead of propagating.
    ''' </summary>
    Private Sub LoadCoilsForTubeType(ByVal materialID As String)

        ' Cleared before the Try, so a failed load leaves an empty tree rather than rows of the
        ' previous tube type.
        Me.CoilsAdvTree.Nodes.Clear()
        Me.CoilsAdvTree.Columns.Clear()
        Me.CoilsAdvTree.GridColumnLines = False

        Try

            If workingMapping IsNot Nothing Then

                ' SuspendLayout and BeginUpdate batch the column and node changes until the
                ' matching calls at the end of this block.
                Me.CoilsAdvTree.SuspendLayout()

                Me.CoilsAdvTree.BeginUpdate()

                ' The header's unit symbol comes from the same template that formats the length
                ' cells, so header and values agree.
                Dim column1 As ColumnHeader = New ColumnHeader(String.Format("Length ({0})", LoopCADAddOnBase.MeasureInputTemplates.CircuitLengthTemplate.Unit.UnitSymbol))
                ' Widths are relative shares: 20, 13, 20, 25 and 20 across the five columns.
                column1.Width.Relative = 20
                column1.Width.Absolute = 0

                Dim column2 As ColumnHeader = New ColumnHeader("Circuit #")
                column2.Width.Relative = 13
                column2.Width.Absolute = 0

                Dim column3 As ColumnHeader = New ColumnHeader("Manifold")
                column3.Width.Relative = 20
                column3.Width.Absolute = 0

                Dim column4 As ColumnHeader = New ColumnHeader("Floorplan")
                column4.Width.Relative = 25
                column4.Width.Absolute = 0

                Dim column5 As ColumnHeader = New ColumnHeader("Room Served")
                column5.Width.Relative = 20
                column5.Width.Absolute = 0

                Me.CoilsAdvTree.Columns.Add(column1)
                Me.CoilsAdvTree.Columns.Add(column2)
                Me.CoilsAdvTree.Columns.Add(column3)
                Me.CoilsAdvTree.Columns.Add(column4)
                Me.CoilsAdvTree.Columns.Add(column5)

                ' Only this tube type's coils are shown. The others stay in
                ' workingMapping.StockItems and reappear when their type is selected.
                Dim materialCoils As StockItem.StockItemCollection = workingMapping.StockItems.FilterByMaterial(materialID)

                For Each coil As StockItem In materialCoils

                    Dim stockItemParent As Node = NewStockItemNode(coil)

                    ' Sorts the coil's own Parts in place, so both the row order and the model
                    ' list follow the collection's sort order.
                    coil.Parts.Sort()

                    For Each part As PartItem In coil.Parts

                        Dim partNode As New Node

                        Dim sourceCircuit As MLCircuit

                        ' Circuits are checked first, so a SourceID present in both collections is
                        ' shown as a circuit.
                        If circuitCollection.Contains(part.SourceID) = True Then
                            sourceCircuit = circuitCollection.Item(part.SourceID)

                            Dim length As String = LoopCADAddOnBase.MeasureInputTemplates.CircuitLengthTemplate.ValueText(part.Length)
                            Dim partName As String = part.Name
                            Dim manifold As String = sourceCircuit.Manifold.Name
                            Dim floorPlan As String = sourceCircuit.FloorPlan.Name
                            Dim roomsServed As String = sourceCircuit.RoomsServed

                            ' Cell order matches the five columns: length, part name, manifold,
                            ' floorplan, rooms served.
                            partNode.Cells.Insert(0, New Cell(length))
                            partNode.Cells.Insert(1, New Cell(partName))
                            partNode.Cells.Insert(2, New Cell(manifold))
                            partNode.Cells.Insert(3, New Cell(floorPlan))
                            partNode.Cells.Insert(4, New Cell(roomsServed))

                            ' The Tag links the row to its PartItem; the drop and move handlers
                            ' read it to update the model.
                            partNode.Tag = part

                            stockItemParent.Nodes.Add(partNode)

                        ElseIf manifoldCollection.Contains(part.SourceID) = True Then

                            Dim sourceManifold As MLManifold = manifoldCollection.Item(part.SourceID)

                            Dim length As String = LoopCADAddOnBase.MeasureInputTemplates.CircuitLengthTemplate.ValueText(part.Length)
                            Dim partName As String = part.Name
                            Dim manifold As String = sourceManifold.Name
                            Dim floorPlan As String = sourceManifold.FloorPlan.Name
                            ' A manifold has no rooms served, so that column stays blank.
                            Dim roomsServed As String = String.Empty

                            partNode.Cells.Insert(0, New Cell(length))
                            partNode.Cells.Insert(1, New Cell(partName))
                            partNode.Cells.Insert(2, New Cell(manifold))
                            partNode.Cells.Insert(3, New Cell(floorPlan))
                            partNode.Cells.Insert(4, New Cell(roomsServed))

                            partNode.Tag = part

                            stockItemParent.Nodes.Add(partNode)

                        End If


                    Next

                    CoilsAdvTree.Nodes.Add(stockItemParent)

                    ' Coils start fully expanded, and even a coil with no parts shows the expand
                    ' control.
                    stockItemParent.Expand()
                    stockItemParent.ExpandAll()

                    stockItemParent.ExpandVisibility = DevComponents.AdvTree.eNodeExpandVisibility.Visible

                Next coil

                ' Selects the first coil; a failure here is ignored so it cannot abort the load.
                Try
                    If materialCoils.Count > 0 Then
                        CoilsAdvTree.SelectedIndex = 0
                    End If
                Catch
                    'pass
                End Try

                Me.CoilsAdvTree.AllowUserToResizeColumns = True
                Me.CoilsAdvTree.EndUpdate()

                Me.CoilsAdvTree.ResumeLayout()

            End If


        Catch

            MsgBox("An error has occurred displaying the coils. Try returning to the 'Coil Schedule' utility and recalculating the circuit mapping." & vbCrLf & vbCrLf &
                   "If the problem persists, please contact technical support.", MsgBoxStyle.Exclamation, "Error!")

        End Try


    End Sub

    ''' <summary>
    ''' Creates a top-level coil node with the StockItem in Tag. ApplyStockItemNodeStyle reads that
    ''' Tag, so it must be set before the style call.
    ''' </summary>
    Private Function NewStockItemNode(item As StockItem) As Node

        Dim stockItemNode As New Node

        stockItemNode.Name = item.DisplayID
        stockItemNode.Tag = item

        ApplyStockItemNodeStyle(stockItemNode)

        Return stockItemNode

    End Function

    ''' <summary>
    ''' Recomputes a coil node's caption, icon and text color from its StockItem. Callers invoke it
    ''' after each change to a coil's parts so that the unused length and over-specified state stay
    ''' current. Example: a coil of length 300 with 45 waste reads "DisplayID - 300 (45 unused)",
    ''' with unit symbols added by the template.
    ''' </summary>
    Private Sub ApplyStockItemNodeStyle(stockItemNode As Node)

        Dim item As StockItem = DirectCast(stockItemNode.Tag, StockItem)

        Dim length As Measure(Of UnitLength) = item.Length
        Dim waste As Measure(Of UnitLength) = item.Waste

        Dim newText As String

        newText = item.DisplayID & " - " & LoopCADAddOnBase.MeasureInputTemplates.CircuitLengthTemplate.ValueUnitsText(length) &
                        " (" & LoopCADAddOnBase.MeasureInputTemplates.CircuitLengthTemplate.ValueUnitsText(waste) & " unused)"

        stockItemNode.Text = newText

        ' Over-specified coils get the error icon and red text. Other coils get the coil icon and
        ' the tree's default text color, which also resets a coil that was red before.
        If item.IsOverSpecified = False Then

            stockItemNode.Image = ToolIcons.CustomCoil

            ' The style is copied from the tree's NodeStyle once per node, so setting TextColor
            ' changes only this node and not every node that shares the tree style.
            If stockItemNode.Style Is Nothing _
            Then stockItemNode.Style = Me.CoilsAdvTree.NodeStyle.Copy

            stockItemNode.Style.TextColor = Me.CoilsAdvTree.NodeStyle.TextColor

        Else

            stockItemNode.Image = ToolIcons._error

            If stockItemNode.Style Is Nothing _
            Then stockItemNode.Style = Me.CoilsAdvTree.NodeStyle.Copy

            stockItemNode.Style.TextColor = Color.Red

        End If

    End Sub

    ''' <summary>
    ''' Finds the top-level node whose Tag is this exact StockItem instance, compared by reference
    ''' with Is. Returns Nothing when the coil has no node, for example when it belongs to another
    ''' tube type.
    ''' </summary>
    Private Function GetCoilNode(item As StockItem) As Node

        For Each coilNode As Node In CoilsAdvTree.Nodes
            If coilNode.Tag Is item Then
                item = DirectCast(coilNode.Tag, StockItem)
                Return coilNode
            End If
        Next

        Return Nothing

    End Function


    ''' <summary>
    ''' Lays out the same columns as the coil tree, but as a flat list with one row per unassigned
    ''' part of this material whose source is a known circuit or manifold. Each row's Name is set to
    ''' the source's name. The method ends by updating the label, which compares the visible rows
    ''' with all unassigned parts.
    ''' </summary>
    Private Sub LoadUnassignedForTubeType(ByVal materialID As String)

        Me.UnassignedAdvTree.Nodes.Clear()
        Me.UnassignedAdvTree.Columns.Clear()
        Me.UnassignedAdvTree.GridColumnLines = False

        Try

            If workingMapping IsNot Nothing Then

                Me.UnassignedAdvTree.SuspendLayout()

                Me.UnassignedAdvTree.BeginUpdate()

                Dim column1 As ColumnHeader = New ColumnHeader(String.Format("Length ({0})", LoopCADAddOnBase.MeasureInputTemplates.CircuitLengthTemplate.Unit.UnitSymbol))
                column1.Width.Relative = 20
                column1.Width.Absolute = 0

                Dim column2 As ColumnHeader = New ColumnHeader("Circuit #")
                column2.Width.Relative = 13
                column2.Width.Absolute = 0

                Dim column3 As ColumnHeader = New ColumnHeader("Manifold")
                column3.Width.Relative = 20
                column3.Width.Absolute = 0

                Dim column4 As ColumnHeader = New ColumnHeader("Floorplan")
                column4.Width.Relative = 25
                column4.Width.Absolute = 0

                Dim column5 As ColumnHeader = New ColumnHeader("Room(s) Served")
                column5.Width.Relative = 20
                column5.Width.Absolute = 0

                Me.UnassignedAdvTree.Columns.Add(column1)
                Me.UnassignedAdvTree.Columns.Add(column2)
                Me.UnassignedAdvTree.Columns.Add(column3)
                Me.UnassignedAdvTree.Columns.Add(column4)
                Me.UnassignedAdvTree.Columns.Add(column5)


                ' Only this material's unassigned parts are listed; the label later compares their
                ' row count against the unfiltered total.
                Dim unassignedParts As PartItem.PartItemCollection = workingMapping.UnassignedParts.QueryByMaterial(materialID)
                unassignedParts.Sort()

                For Each part As PartItem In unassignedParts

                    Dim partNode As New Node

                    Dim sourceCircuit As MLCircuit

                    If circuitCollection.Contains(part.SourceID) = True Then
                        sourceCircuit = circuitCollection.Item(part.SourceID)

                        partNode.Name = sourceCircuit.Name

                        Dim length As String = LoopCADAddOnBase.MeasureInputTemplates.CircuitLengthTemplate.ValueText(part.Length)
                        Dim partName As String = part.Name
                        Dim manifold As String = sourceCircuit.Manifold.Name
                        Dim floorPlan As String = sourceCircuit.FloorPlan.Name
                        Dim roomsServed As String = sourceCircuit.RoomsServed

                        partNode.Cells.Insert(0, New Cell(length))
                        partNode.Cells.Insert(1, New Cell(partName))
                        partNode.Cells.Insert(2, New Cell(manifold))
                        partNode.Cells.Insert(3, New Cell(floorPlan))
                        partNode.Cells.Insert(4, New Cell(roomsServed))

                        partNode.Tag = part

                        ' The error icon marks a part that still needs a coil; the move and drop
                        ' paths clear it when the part lands on a coil.
                        partNode.Image = ToolIcons._error

                        Me.UnassignedAdvTree.Nodes.Add(partNode)

                    ElseIf manifoldCollection.Contains(part.SourceID) = True Then

                        Dim sourceManifold As MLManifold = manifoldCollection.Item(part.SourceID)

                        partNode.Name = sourceManifold.Name

                        Dim length As String = LoopCADAddOnBase.MeasureInputTemplates.CircuitLengthTemplate.ValueText(part.Length)
                        Dim partName As String = part.Name
                        Dim manifold As String = sourceManifold.Name
                        Dim floorPlan As String = sourceManifold.FloorPlan.Name
                        Dim roomsServed As String = String.Empty

                        partNode.Cells.Insert(0, New Cell(length))
                        partNode.Cells.Insert(1, New Cell(partName))
                        partNode.Cells.Insert(2, New Cell(manifold))
                        partNode.Cells.Insert(3, New Cell(floorPlan))
                        partNode.Cells.Insert(4, New Cell(roomsServed))

                        partNode.Tag = part

                        partNode.Image = ToolIcons._error

                        Me.UnassignedAdvTree.Nodes.Add(partNode)

                    End If


                Next

                Try
                    If unassignedParts.Count > 0 Then
                        UnassignedAdvTree.SelectedIndex = 0
                    End If
                Catch
                    'pass
                End Try

                Me.UnassignedAdvTree.AllowUserToResizeColumns = True
                Me.UnassignedAdvTree.EndUpdate()

                Me.UnassignedAdvTree.ResumeLayout()

                Me.UpdateUnassignedLabel()

            End If


        Catch

            MsgBox("An error has occurred displaying the unassigned circuit lengths. Try returning to the 'Coil Schedule' utility and recalculating the circuit mapping." & vbCrLf & vbCrLf &
                   "If the problem persists, please contact technical support.", MsgBoxStyle.Exclamation, "Error!")

        End Try


    End Sub

    ''' <summary>
    ''' Shows the visible rows against all unassigned parts of every tube type. Example: 3 rows of
    ''' the selected type out of 7 unassigned in total gives "Unassigned Circuits (showing 3 of 7)".
    ''' Parts skipped for an unknown source lower only the first number.
    ''' </summary>
    Private Sub UpdateUnassignedLabel()
        If workingMapping IsNot Nothing Then
            UnassignedLabelX.Text = ("Unassigned Circuits (showing " & Me.UnassignedAdvTree.Nodes.Count & " of " &
                                    workingMapping.UnassignedParts.Count & ")")
        Else
            UnassignedLabelX.Text = "Unassigned Circuits"""
        End If
    End Sub

    ''' <summary>
    ''' Reloads both trees whenever the tube type changes. Edits made under the previous type
    ''' persist, because they were applied to workingMapping and not only to the nodes. Nothing
    ''' happens while SelectedItem is Nothing.
    ''' </summary>
    Private Sub LoadTubeType_SelectedValueChanged(ByVal sender As Object, ByVal e As EventArgs) Handles TubeTypeComboBoxEx.SelectedValueChanged

        Dim selectedTubeType = DirectCast(TubeTypeComboBoxEx.SelectedItem, TubeType)

        If selectedTubeType IsNot Nothing Then
            LoadCoilsForTubeType(selectedTubeType.ID)
            LoadUnassignedForTubeType(selectedTubeType.ID)
        End If

    End Sub

#End Region

#Region "Local State"

    ''' <summary>
    ''' True as soon as the coil tree has any selected node, whether a coil or a part row; the loop
    ''' only tests that the selection is non-empty.
    ''' </summary>
    Private Function SelectedCoilNode() As Boolean

        SelectedCoilNode = False

        For Each selectedNode As Node In CoilsAdvTree.SelectedNodes

            SelectedCoilNode = True
            Exit Function

        Next

    End Function

    ''' <summary>
    ''' True when the selection holds a part row (level 1) or a coil (level 0) with child rows, that
    ''' is, when moving to unassigned would move something. A selected empty coil alone gives False.
    ''' </summary>
    Private Function SelectedStockItems() As Boolean

        For Each selectedNode As Node In CoilsAdvTree.SelectedNodes
            If selectedNode.Level = 0 AndAlso selectedNode.HasChildNodes Then
                Return True
            ElseIf selectedNode.Level = 1 Then
                Return True
            End If
        Next

        Return False

    End Function

#End Region

#Region "Main DrawingBrush Grid"

    ''' <summary>
    ''' Applies a finished drop in the coil tree to the model. The target coil is the new parent
    ''' node, or the parent of the part row dropped on. When the part's material matches, the part
    ''' is removed from its old coil, or from UnassignedParts when it came from the other tree, then
    ''' added to the target coil, and both coil captions are restyled. A mismatch, a missing target
    ''' or a drop with no parent sets Cancel.
    ''' </summary>
    Private Sub CoilsAdvTree_AfterNodeDrop(ByVal sender As Object, ByVal e As DevComponents.AdvTree.TreeDragDropEventArgs) Handles CoilsAdvTree.AfterNodeDrop

        If e.NewParentNode IsNot Nothing Then

            Dim newParentPartNode As Node = Nothing
            Dim newParentItemNode As Node = Nothing

            Dim movedStockItem As StockItem = Nothing

            ' movedStockItem is not reset between iterations, so every dropped node in one event
            ' goes to the same target coil.
            For Each movedNode In e.Nodes

                If TypeOf movedNode.Tag Is PartItem Then

                    ' Clears the error icon the row carried while it was unassigned.
                    movedNode.Image = Nothing
                    Dim movedPartItem = DirectCast(movedNode.Tag, PartItem)

                    If TypeOf e.NewParentNode.Tag Is StockItem Then

                        newParentItemNode = e.NewParentNode
                        movedStockItem = DirectCast(newParentItemNode.Tag, StockItem)

                    ElseIf TypeOf e.NewParentNode.Tag Is PartItem Then

                        newParentPartNode = e.NewParentNode
                        newParentItemNode = newParentPartNode.Parent
                        Dim newParentItem = DirectCast(newParentPartNode.Tag, PartItem)
                        movedStockItem = DirectCast(newParentItemNode.Tag, StockItem)

                    End If

                    If movedStockItem IsNot Nothing Then

                        If movedPartItem.MaterialID = movedStockItem.MaterialID Then

                            If e.OldParentNode IsNot Nothing Then 'between part coil
                                ' The Contains check keeps the removal harmless if the part is no
                                ' longer in that coil's list.
                                Dim previousStockItem = DirectCast(e.OldParentNode.Tag, StockItem)
                                If previousStockItem.Parts.Contains(movedPartItem) Then
                                    previousStockItem.Parts.Remove(movedPartItem)
                                End If
                                ApplyStockItemNodeStyle(e.OldParentNode)
                            Else 'between unassigned and coil
                                If workingMapping.UnassignedParts.Contains(movedPartItem) Then
                                    workingMapping.UnassignedParts.Remove(movedPartItem)
                                End If
                            End If

                            ' Added only after the removal above, so the part never sits in two
                            ' lists at once.
                            movedStockItem.Parts.Add(movedPartItem)

                            ApplyStockItemNodeStyle(e.NewParentNode)

                        Else

                            MsgBox("An error has occurred. The move operation will been canceled.", MsgBoxStyle.Exclamation, "Operation Failed!")

                            ' Setting Cancel reports the failed move to the tree; the model is
                            ' left unchanged for this node.
                            e.Cancel = True

                        End If

                    Else

                        MsgBox("An error has occurred. The move operation will been canceled.", MsgBoxStyle.Exclamation, "Operation Failed!")

                        e.Cancel = True

                    End If

                End If

            Next

            ' Runs after every node is handled, so the count and the button states reflect the
            ' whole drop.
            UpdateUnassignedLabel()

            UpdateButtonsState()


        Else

            MsgBox("An error has occurred. The move operation will been canceled.", MsgBoxStyle.Exclamation, "Operation Failed!")

            e.Cancel = True

        End If

    End Sub


    Private Sub CoilsAdvTree_AfterNodeSelect(ByVal sender As Object, ByVal e As AdvTreeNodeEventArgs) Handles CoilsAdvTree.AfterNodeSelect
        UpdateButtonsState()
    End Sub

    ''' <summary>
    ''' Delete is enabled only with a selection, and move-to-unassigned only when SelectedStockItems
    ''' finds parts to move. Add, move-to-coil, OK and Cancel stay enabled. Exceptions are
    ''' swallowed.
    ''' </summary>
    Private Sub UpdateButtonsState()
        Try

            DeleteCoilLabelX.Enabled = SelectedCoilNode()
            DeleteButtonItem.Enabled = SelectedCoilNode()

            AddCoilLabelX.Enabled = True

            MoveToUnassignedLabelX.Enabled = SelectedStockItems()
            MoveToUnassignedButtonItem.Enabled = SelectedStockItems()
            MoveToCoilLabelX.Enabled = True

            OKCmdButton.Enabled = True
            CancelCmdButton.Enabled = True

        Catch

            'pass it is just enabling/disabling the controll buttons.

        End Try

    End Sub

    ''' <summary>
    ''' Rebuilds the move-to-coil submenu each time it opens, with one entry per coil of the
    ''' selected tube type. Each entry's Tag holds that coil's tree node, found by GetCoilNode, and
    ''' MoveToCoil_Click passes it on as the target.
    ''' </summary>
    Public Sub ShowMoveToCoilPopup()

        MoveToCoilButtonItem.SubItems.Clear()

        If TubeTypeComboBoxEx.SelectedItem IsNot Nothing Then

            Dim selectedType = DirectCast(TubeTypeComboBoxEx.SelectedItem, TubeType)

            Dim materialCoils As StockItem.StockItemCollection = workingMapping.StockItems.FilterByMaterial(selectedType.ID)

            For Each coil As StockItem In materialCoils

                Dim subItem As New ButtonItem

                subItem.Name = CAD.Application.App.AW.MeasureDisplayTemplates.LongLengthTemplate.ValueUnitsText(coil.Length)
                subItem.Tag = GetCoilNode(coil)

                subItem.Text = (coil.DisplayID & " - " &
                                LoopCADAddOnBase.MeasureInputTemplates.CircuitLengthTemplate.ValueUnitsText(coil.Length) &
                                " (" & LoopCADAddOnBase.MeasureInputTemplates.CircuitLengthTemplate.ValueUnitsText(coil.Waste) & " unused)")

                MoveToCoilButtonItem.SubItems.Add(subItem)

                ' The handler is attached to a new ButtonItem each time, because the previous
                ' items were cleared at the top.
                AddHandler subItem.Click, AddressOf MoveToCoil_Click

                subItem.AutoCollapseOnClick = True

            Next

        End If

    End Sub


    ''' <summary>
    ''' Rebuilds the add-coil submenu each time it opens. It shows a caption label with the tube
    ''' type name, then one entry per catalogue coil of that type, shortest first. Each entry's Tag
    ''' is the component ID that AddCoil_Click looks up.
    ''' </summary>
    Public Sub ShowAddCoilPopup()

        AddCoilButtonItem.SubItems.Clear()

        If TubeTypeComboBoxEx.SelectedItem IsNot Nothing Then

            Dim selectedType = DirectCast(TubeTypeComboBoxEx.SelectedItem, TubeType)

            AddCoilButtonItem.SubItems.Add(New LabelItem("AddTubeType", selectedType.Text))

            Dim coils As TubingCoilComponentCollection = coilComponents.QueryByTubeType(selectedType.ID)

            coils = coils.SortByLength(SortOrder.Ascending)

            For Each coil In coils

                Dim subItem As New ButtonItem

                subItem.Name = CAD.Application.App.AW.MeasureDisplayTemplates.LongLengthTemplate.ValueUnitsText(coil.Length)
                subItem.Tag = coil.ID
                subItem.Text = CAD.Application.App.AW.MeasureDisplayTemplates.LongLengthTemplate.ValueUnitsText(coil.Length)

                AddCoilButtonItem.SubItems.Add(subItem)

                AddHandler subItem.Click, AddressOf AddCoil_Click

                subItem.AutoCollapseOnClick = True

            Next

        End If

    End Sub

    ''' <summary>
    ''' Creates an empty StockItem from the chosen catalogue coil, copying its length, material,
    ''' description, stock ID and part number. It names the item, adds it to workingMapping and
    ''' appends a node for it. Any failure shows a message.
    ''' </summary>
    Private Sub AddCoil_Click(ByVal sender As Object, ByVal e As EventArgs)
        Try

            Dim clickedItem = DirectCast(sender, ButtonItem)

            ' Tag was set to the component ID string in ShowAddCoilPopup; the assignment from
            ' Object to String relies on that.
            Dim tubingCoilComponentID As String = clickedItem.Tag
            Dim tubingCoil = coilComponents.Item(tubingCoilComponentID)

            Dim newStockItem As New StockItem

            newStockItem.Length = tubingCoil.Length
            newStockItem.MaterialID = tubingCoil.TubeType.ID
            newStockItem.MaterialName = tubingCoil.TubeType.Text
            newStockItem.StockDescription = tubingCoil.Description
            newStockItem.StockID = tubingCoil.ID
            newStockItem.StockPartNumber = tubingCoil.PartNumber

            Dim materialCoils As StockItem.StockItemCollection = workingMapping.StockItems.FilterByMaterial(newStockItem.MaterialID)
            Dim newCoilNumber As Integer = workingMapping.StockItems.Count + 1
            ' The display name is generated by the stock collection from the "Coil" prefix.
            newStockItem.DisplayID = workingMapping.StockItems.GetNewStockName("Coil")

            workingMapping.StockItems.Add(newStockItem)


            ' The node is built after the item joins the mapping, and its caption shows the new
            ' coil's full length as unused.
            Dim coilNode As Node = NewStockItemNode(newStockItem)

            CoilsAdvTree.Nodes.Add(coilNode)

            Try
                CoilsAdvTree.SelectedNode = coilNode
            Catch
                'pass
            End Try

            AddCoilButtonItem.ClosePopup()

        Catch
            MsgBox("The 'Add Coil' operation has failed. A coil could not be added.", MsgBoxStyle.Exclamation, "Operation Failed!")
        End Try

    End Sub


    ''' <summary>
    ''' Moves every selected unassigned row onto the coil node stored in the clicked entry's Tag. A
    ''' Nothing Tag, for a coil without a node, is reported by MovePartNodesToCoilNode.
    ''' </summary>
    Private Sub MoveToCoil_Click(ByVal sender As Object, ByVal e As EventArgs)

        Try

            Dim clickedItem = DirectCast(sender, ButtonItem)

            MovePartNodesToCoilNode(DirectCast(clickedItem.Tag, Node), UnassignedAdvTree.SelectedNodes)

            MoveToCoilButtonItem.ClosePopup()

        Catch

            MsgBox("The move operation has failed.  Please review that the mapping is complete.", MsgBoxStyle.Exclamation, "Operation Failed!")

        End Try

    End Sub

    ''' <summary>
    ''' Moves unassigned rows into a coil one at a time, updating the model and both trees for each
    ''' row. The selection is first copied to a list, so the loop does not depend on a collection
    ''' that changes as nodes are removed. Moving stops at the first material mismatch, and rows
    ''' moved before it stay moved. Example: with parts P1 (material A) and P2 (material B) selected
    ''' for an A coil, P1 moves and P2 raises the message.
    ''' </summary>
    Private Sub MovePartNodesToCoilNode(ByVal coilParentNode As Node, ByVal movedPartNodes As NodeCollection)

        Dim movedToSent As New List(Of Node)

        If coilParentNode IsNot Nothing Then

            Dim materialCoil = DirectCast(coilParentNode.Tag, StockItem)

            For Each partNode As Node In movedPartNodes
                movedToSent.Add(partNode)
            Next

            For Each movedNode In movedToSent

                Dim movedPartItem = DirectCast(movedNode.Tag, PartItem)

                movedNode.Image = Nothing

                If materialCoil.MaterialID = movedPartItem.MaterialID Then

                    UnassignedAdvTree.Nodes.Remove(movedNode)
                    workingMapping.UnassignedParts.Remove(movedPartItem)

                    coilParentNode.Nodes.Add(movedNode)
                    materialCoil.Parts.Add(movedPartItem)

                    coilParentNode.Expand()

                    ApplyStockItemNodeStyle(coilParentNode)

                Else

                    MsgBox("The move operation has failed.  Please review that the mapping is complete.", MsgBoxStyle.Exclamation, "Operation Failed!")
                    Exit For

                End If
            Next

        Else

            MsgBox("A valid coil option was not selected.  Select a valid coil and try again.", MsgBoxStyle.Exclamation, "Operation Failed!")

        End If

        ' Runs on every path, including the failure messages, so the label and buttons match
        ' whatever did move.
        UpdateUnassignedLabel()
        UpdateButtonsState()
    End Sub

    ''' <summary>
    ''' Returns selected parts to the unassigned tree. A selected coil sends all of its part rows,
    ''' and a selected part row sends only itself. prevNodes records each node once, so a coil
    ''' selected together with one of its rows does not move that part twice, in either order. With
    ''' deleteEmptyCoils, a coil left without parts is also removed from the model and the tree.
    ''' Every coil caption is restyled at the end.
    ''' </summary>
    Public Sub MoveToUnassigned(selectedNodes As NodeCollection, deleteEmptyCoils As Boolean)
        Dim CircuitNode As Node = Nothing
        Dim prevNodes As New List(Of Node)
        Dim materialCoil As StockItem = Nothing

        For Each selectedNode As Node In selectedNodes
            If TypeOf selectedNode.Tag Is StockItem Then

                materialCoil = DirectCast(selectedNode.Tag, StockItem)

                ' Move all circuits associated with this coil back to unassigned node.
                For Each CircuitNode In selectedNode.Nodes
                    If Not prevNodes.Contains(CircuitNode) Then
                        prevNodes.Add(CircuitNode)

                        ' Only the model changes in this first loop. Nodes move in the later loop,
                        ' so the selection being walked is not changed while it is read.
                        materialCoil.Parts.Remove(CircuitNode.Tag)
                        workingMapping.UnassignedParts.Add(CircuitNode.Tag)
                    End If
                Next

                ' Example: a coil with two part rows and deleteEmptyCoils True loses both parts,
                ' Parts.Count becomes 0 and the coil node is queued for removal. A coil whose
                ' Parts list also holds parts without rows keeps a non-zero count and stays.
                If deleteEmptyCoils AndAlso materialCoil.Parts.Count = 0 AndAlso Not prevNodes.Contains(selectedNode) Then
                    prevNodes.Add(selectedNode)
                    workingMapping.StockItems.Remove(selectedNode.Tag)
                End If

            ElseIf TypeOf selectedNode.Tag Is PartItem AndAlso Not prevNodes.Contains(selectedNode) Then

                ' A part row's parent node is its coil, which holds the StockItem.
                materialCoil = DirectCast(selectedNode.Parent.Tag, StockItem)
                prevNodes.Add(selectedNode)
                materialCoil.Parts.Remove(selectedNode.Tag)
                workingMapping.UnassignedParts.Add(selectedNode.Tag)

            End If
        Next

        ' Remove circuits from coil nodes, add them to unassigned node.

        For Each prevNode As Node In prevNodes
            ' Remove detaches each node from its tree. Part rows are re-added to the unassigned
            ' tree with the error icon, and deleted coil nodes are simply dropped.
            prevNode.Remove()

            If TypeOf prevNode.Tag Is PartItem Then
                prevNode.Image = ToolIcons._error
                UnassignedAdvTree.Nodes.Add(prevNode)
            End If
        Next

        ' Every coil is restyled, because several coils may have lost parts in one call.
        For Each coilNode As Node In CoilsAdvTree.Nodes
            ApplyStockItemNodeStyle(coilNode)
        Next

        CoilsAdvTree.Refresh()
        CoilsAdvTree.ResumeLayout()

        UpdateUnassignedLabel()
        UpdateButtonsState()
    End Sub

    ''' <summary>
    ''' Used by the Delete key and the delete commands: the same as move-to-unassigned, but coils
    ''' left empty are deleted.
    ''' </summary>
    Private Sub MovePartNodesToUnassigned(movedCoilNodes As NodeCollection)
        MoveToUnassigned(movedCoilNodes, True)

    End Sub


    ''' <summary>
    ''' ShowDialog reads DialogResult after the modal loop ends, so it is set before Close.
    ''' </summary>
    Private Sub CancelCmdButton_Click(ByVal sender As Object, ByVal e As EventArgs) Handles CancelCmdButton.Click
        Me.DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub


    ''' <summary>
    ''' Sets OK; ShowDialog may still turn it into Cancel when nothing changed.
    ''' </summary>
    Private Sub OKCmdButton_Click(ByVal sender As Object, ByVal e As EventArgs) Handles OKCmdButton.Click
        Me.DialogResult = DialogResult.OK
        Me.Close()
    End Sub

#End Region

#Region "Context Menu IHandler"

    ''' <summary>
    ''' This command keeps coils even when they end up empty, unlike the delete paths.
    ''' </summary>
    Private Sub MoveToUnassignedLabelX_Click(ByVal sender As Object, ByVal e As EventArgs) Handles MoveToUnassignedLabelX.Click, MoveToUnassignedButtonItem.Click
        MoveToUnassigned(CoilsAdvTree.SelectedNodes, False)
    End Sub

    ''' <summary>
    ''' Pops up only when a tube type is selected, because the submenu is built from it; opening
    ''' raises PopupOpen, which fills the entries.
    ''' </summary>
    Private Sub MoveToCoilLabelX_Click(ByVal sender As Object, ByVal e As EventArgs) Handles MoveToCoilLabelX.Click
        If TubeTypeComboBoxEx.SelectedItem IsNot Nothing Then
            MoveToCoilButtonItem.Popup(Cursor.Position)
        End If
    End Sub

    ''' <summary>
    ''' Fills the submenu fresh each time, so it reflects the current coils.
    ''' </summary>
    Private Sub MoveToCoilButtonItem_PopupOpen(ByVal sender As Object, ByVal e As PopupOpenEventArgs) Handles MoveToCoilButtonItem.PopupOpen
        ShowMoveToCoilPopup()
    End Sub

    ''' <summary>
    ''' Fills the submenu fresh each time from the catalogue for the selected tube type.
    ''' </summary>
    Private Sub AddCoilButtonItem_PopupOpen(ByVal sender As Object, ByVal e As EventArgs) Handles AddCoilButtonItem.PopupOpen
        ShowAddCoilPopup()
    End Sub

    ''' <summary>
    ''' The submenu is built from the selected tube type, so it pops up only when one exists.
    ''' </summary>
    Private Sub AddCoilLabelItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles AddCoilLabelX.Click
        If TubeTypeComboBoxEx.SelectedItem IsNot Nothing Then
            AddCoilButtonItem.Popup(Cursor.Position)
        End If
    End Sub

#End Region

#Region "Coil Advtree Menu Events"


    ''' <summary>
    ''' Delete removes parts from the selected coils and deletes coils left empty.
    ''' </summary>
    Private Sub CoilsAdvTree_KeyUp(ByVal sender As System.Object, e As System.Windows.Forms.KeyEventArgs) Handles CoilsAdvTree.KeyUp

        If e.KeyCode = Keys.Delete Then
            MovePartNodesToUnassigned(CoilsAdvTree.SelectedNodes)
        End If

    End Sub

    ''' <summary>
    ''' A right click opens the coil context menu at the cursor; failures are ignored.
    ''' </summary>
    Private Sub CoilsAdvTree_MouseClick(ByVal sender As Object, ByVal e As MouseEventArgs) Handles CoilsAdvTree.MouseClick
        Try
            If e.Button = Windows.Forms.MouseButtons.Right Then
                CoilsPopupButtonItem.Popup(Cursor.Position)
            End If

        Catch
            'pass
        End Try
    End Sub

    ''' <summary>
    ''' Accepts a drop into the unassigned tree only at top level, which
    ''' UnassignedAdvTree_NodeDragFeedback arranges by clearing the target parent. Each dropped part
    ''' leaves its old coil's Parts, joins UnassignedParts and gets the error icon, and the old coil
    ''' is restyled. Any other drop is cancelled.
    ''' </summary>
    Private Sub UnassignedAdvTree_AfterNodeDrop(ByVal sender As Object, ByVal e As DevComponents.AdvTree.TreeDragDropEventArgs) Handles UnassignedAdvTree.AfterNodeDrop
        If e.NewParentNode Is Nothing Then

            Dim oldStockItemNode As Node = e.OldParentNode

            For Each movedNode In e.Nodes
                If TypeOf movedNode.Tag Is PartItem Then
                    movedNode.Image = ToolIcons._error

                    ' The old parent must be a coil node; rows dragged here come from the coil
                    ' tree, where a part's parent holds the StockItem.
                    Dim oldStockItem = DirectCast(oldStockItemNode.Tag, StockItem)

                    oldStockItem.Parts.Remove(movedNode.Tag)
                    workingMapping.UnassignedParts.Add(movedNode.Tag)
                    ApplyStockItemNodeStyle(oldStockItemNode)
                End If
            Next

            UpdateUnassignedLabel()

        Else

            e.Cancel = True

        End If

        UpdateButtonsState()

    End Sub

    Private Sub UnassignedAdvTree_MouseClick(ByVal sender As Object, ByVal e As MouseEventArgs) Handles UnassignedAdvTree.MouseClick
        Try
            If e.Button = Windows.Forms.MouseButtons.Right Then
                UnassignedPopupButtonItem.Popup(Cursor.Position)
            End If

        Catch
            'pass
        End Try
    End Sub

    'this selects the parent node of the drop item
    Private Sub CoilsAdvTree_NodeDragFeedback(ByVal sender As Object, ByVal e As DevComponents.AdvTree.TreeDragFeedbackEventArgs) Handles CoilsAdvTree.NodeDragFeedback

        ' Within the coil tree, coils cannot be dragged, and a part cannot drop onto its own coil
        ' or a sibling row. For other drops, a part-row target is swapped for its coil, so the
        ' drop handler always receives a coil as the parent.
        Dim dragNode = e.DragNode

        If dragNode.TreeControl Is CoilsAdvTree Then

            If TypeOf e.DragNode.Tag Is StockItem Then
                e.AllowDrop = False

            Else

                If e.ParentNode IsNot Nothing Then


                    'end: to suppress move on same coil
                    If e.DragNode.Parent Is e.ParentNode.Parent Then
                        e.AllowDrop = False

                        'end: to suppress move on same coil
                    ElseIf e.DragNode.Parent Is e.ParentNode Then
                        e.AllowDrop = False

                    Else

                        ' No material check is done for moves between coils here;
                        ' CoilsAdvTree_AfterNodeDrop checks the material and cancels a mismatch.
                        If TypeOf e.ParentNode.Tag Is PartItem Then
                            e.ParentNode = e.ParentNode.Parent
                        End If

                    End If
                Else
                    ' A drop with no parent would make the part a top-level node, so it is
                    ' refused.
                    e.AllowDrop = False
                End If
            End If

        Else

            If e.ParentNode Is Nothing Then
                e.AllowDrop = False

            Else

                ' For rows dragged from the unassigned tree, the target is normalized to a coil
                ' first. Example: dragging a material-A part over a row in a material-B coil makes
                ' the B coil the target, and the drop is refused.
                If TypeOf e.ParentNode.Tag Is PartItem Then
                    e.ParentNode = e.ParentNode.Parent
                End If

                If TypeOf e.ParentNode.Tag Is StockItem Then

                    Dim parentCoilItem = DirectCast(e.ParentNode.Tag, StockItem)

                    If TypeOf dragNode.Tag Is PartItem Then
                        Dim dragPart = DirectCast(dragNode.Tag, PartItem)
                        If dragPart.MaterialID = parentCoilItem.MaterialID Then
                            e.AllowDrop = True
                        Else
                            e.AllowDrop = False
                        End If

                    Else
                        e.AllowDrop = False
                    End If

                Else
                    e.AllowDrop = False
                End If

            End If
        End If

    End Sub

    ''' <summary>
    ''' ExpandAll on the tree opens every node, coils and rows alike.
    ''' </summary>
    Private Sub CoilsAdvTree_ExpandAllClick(ByVal sender As System.Object, e As System.EventArgs) Handles ExpandLabelX.Click

        Me.CoilsAdvTree.ExpandAll()

    End Sub

    ''' <summary>
    ''' Walks the whole tree, collapsing each coil node.
    ''' </summary>
    Private Sub UnassignedCoilsAdvTree_CollapseAllClick(ByVal sender As System.Object, e As System.EventArgs) Handles CollapseLabelX.Click

        CoilsAdvTree_ExpandCollapsClick(CoilsAdvTree.Nodes, False)

    End Sub

    ''' <summary>
    ''' Recurses into every node's children whatever its Tag is; only nodes tagged with a StockItem
    ''' are expanded or collapsed. Part rows have no children, so the recursion ends there.
    ''' </summary>
    Private Sub CoilsAdvTree_ExpandCollapsClick(ByVal nodeCrawl As NodeCollection, ByVal expand As Boolean)
        For Each snode As Node In nodeCrawl
            If Not snode.Tag Is Nothing Then
                If TypeOf snode.Tag Is StockItem Then
                    If expand Then
                        snode.ExpandAll()
                    Else
                        snode.CollapseAll()
                    End If
                End If
            End If
            CoilsAdvTree_ExpandCollapsClick(snode.Nodes, expand)
        Next
    End Sub


#End Region

#Region "Unassigned Advtree Menu Events"

    ''' <summary>
    ''' Rows cannot be rearranged within the unassigned tree. Part rows from the coil tree are
    ''' accepted, and their target parent is cleared so they land at top level, which the
    ''' AfterNodeDrop handler requires.
    ''' </summary>
    Private Sub UnassignedAdvTree_NodeDragFeedback(ByVal sender As Object, ByVal e As DevComponents.AdvTree.TreeDragFeedbackEventArgs) Handles UnassignedAdvTree.NodeDragFeedback

        Dim dragNode = e.DragNode

        If dragNode.TreeControl Is UnassignedAdvTree Then

            e.AllowDrop = False

        Else

            If TypeOf dragNode.Tag Is PartItem Then

                e.AllowDrop = True
                If e.ParentNode IsNot Nothing Then
                    e.ParentNode = Nothing
                End If

            Else
                e.AllowDrop = False

            End If
        End If

    End Sub

#End Region

    ''' <summary>
    ''' Like the Delete key, this deletes coils that end up empty.
    ''' </summary>
    Private Sub DeleteCoilLabelX_Click(ByVal sender As Object, ByVal e As EventArgs) Handles DeleteCoilLabelX.Click, DeleteButtonItem.Click
        MovePartNodesToUnassigned(CoilsAdvTree.SelectedNodes)
    End Sub

    ''' <summary>
    ''' Opens the coil schedule topic in the help file set on the help provider.
    ''' </summary>
    Private Sub DlgButtonHelp_Click(ByVal sender As System.Object, e As System.EventArgs) Handles DlgButtonHelp.Click
        System.Windows.Forms.Help.ShowHelp(Me, BelderioHelpProvider1.HelpNamespace, HelpNavigator.Topic,
        "Materials/Coil_Schedule.htm")
    End Sub

    ''' <summary>
    ''' Repeats the focus choice from ShowDialog once the form is visible. The Try absorbs the case
    ''' where workingMapping was never set.
    ''' </summary>
    Private Sub CoilMappingEditor_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        Try
            If workingMapping.UnassignedParts.Count > 0 Then
                UnassignedAdvTree.Select()
            Else
                CoilsAdvTree.Select()
            End If
        Catch

        End Try
    End Sub

End Class
