' Shows the coil mapping for a materials list project and lets the user pick which coil lengths
' each tube type may use before the mapping is recalculated. ShowDialog clones the project's coil
' mapping and materials settings, builds the Allow/Preferred grid, and opens on the results tab.
' Results are recalculated on a BackgroundWorker through StockCutter.MapStock into
' m_coilMappingResults, then drawn as one button per tube type plus a tree of stock items and
' their circuits. An m_isDirty flag links the tabs: editing options, the safety factor or the
' floorplan check box sets it, and entering the results tab while it is set starts a new
' calculation. The caller gets OK only when the solution or settings end up different from what it
' passed in, and then reads CoilMappingResults.
Imports System.Collections.ObjectModel
Imports Belderio.Library
Imports Belderio.Quotation
Imports DevComponents.DotNetBar
Imports Belderio.Radiant
Imports Belderio.UI
Imports DevComponents.AdvTree
Imports System.ComponentModel
Imports Belderio.CAD.Application
Imports Belderio.Radiant.GenericMaterials.MLFramework
Imports Belderio.LoopCAD.Materials
Imports Belderio.Radiant.GenericMaterials.Radiant.Components
Imports Belderio.Units

Public Class CircuitMappingDialog

#Region "Member Variables"
    ''' <summary>
    ''' Coils available for mapping; PopulateGrid queries them by tube type and the worker and the
    ''' mapping editor both receive them.
    ''' </summary>
    Private m_tubingCoils As TubingCoilComponentCollection
    Private m_project As MaterialsListProject
    Private m_tubeTypes As TubeTypeCollection
    ''' <summary>
    ''' Tube types that the project's circuits actually use, so the grid, the row shading and
    ''' validation all skip types with no circuits.
    ''' </summary>
    Private m_usedTubeTypes As TubeTypeCollection
    Private m_preferredColumnIndex As Integer
    Private m_allowColumnIndex As Integer
    ''' <summary>
    ''' Rows bound to the grid, one per coil of a used tube type; duplicates are kept out by the
    ''' collection's Contains check.
    ''' </summary>
    Dim m_coilStockList As New Collection(Of CoilStockListItem)
    ''' <summary>
    ''' Holds the current solution; ClearResults replaces it with a new object, so anything reading
    ''' CoilMappingSolution must reach it through this field.
    ''' </summary>
    Dim m_coilMappingResults As New MaterialsCalculationResult
    ''' <summary>
    ''' Working copy of the project's coil mapping settings; the grid rows and the floorplan check
    ''' box change this copy, not the project's.
    ''' </summary>
    Dim m_coilMappingPreferences As New CoilMappingSettings
    ''' <summary>
    ''' Snapshot used by IsMappingPreferencesDirty; it is retaken each time a recalculation starts
    ''' from ResultsPage_Enter.
    ''' </summary>
    Dim m_savedCoilMappingPreferences As CoilMappingSettings
    ''' <summary>
    ''' Clone taken on opening, compared at the end against the project's live MaterialsSettings to
    ''' spot a changed safety factor.
    ''' </summary>
    Dim m_materialsPreferences As MaterialsSettings
    Dim m_calculated As Boolean
    Dim m_isDirty As Boolean
    ''' <summary>
    ''' True while ShowDialog fills the controls, so value-changed handlers raised by that setup do
    ''' not mark the dialog dirty.
    ''' </summary>
    Dim m_isLoading As Boolean = False
#End Region

#Region "Constructor"
    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()


    End Sub
#End Region

#Region "Methods"
    ''' <summary>
    ''' Returns OK only if the user confirmed and something changed; confirming with an unchanged
    ''' solution and settings returns Cancel, so the caller can skip applying results.
    ''' </summary>
    Public Overloads Function ShowDialog(ByVal project As MaterialsListProject, ByVal stockMappingSolution As StockMapping, ByVal tubeTypes As TubeTypeCollection, ByVal tubingCoils As TubingCoilComponentCollection, ByVal allowEditMapping As Boolean) As DialogResult
        m_isLoading = True

        m_project = project
        m_tubeTypes = tubeTypes
        m_tubingCoils = tubingCoils

        m_usedTubeTypes = New TubeTypeCollection()
        ' Collect the tube type of each circuit summary entry; only these types get grid rows and
        ' take part in validation.
        Dim tubeTypeSummary As Radiant.GenericMaterials.MLFramework.CircuitTubeTypeSummaryCollection = project.TubingSummary_AllCircuits_NoSR_NoPipeNetwork
        For Each ItemObject As Radiant.GenericMaterials.MLFramework.CircuitTubeTypeSummary In tubeTypeSummary

            m_usedTubeTypes.Add(ItemObject.TubeType)

        Next
        ' Sorting fixes the order in which PopulateGrid and CreatePanelItems walk tube types, so
        ' rows and buttons appear in the same order.
        m_tubeTypes.Sort()

        ' Start with every control enabled; the same routine restores them after a calculation
        ' finishes.
        HideProgressDisplays()

        EditMappingButton.Visible = allowEditMapping

        ' Two separate clones of the coil preferences: one is edited, the other is the reference
        ' for the dirty check.
        m_coilMappingPreferences = m_project.Settings.CoilMappingPreferences.Clone()
        m_materialsPreferences = m_project.Settings.MaterialsSettings.Clone()
        m_savedCoilMappingPreferences = m_project.Settings.CoilMappingPreferences.Clone()

        ' Master CircuitMapping node state 
        If stockMappingSolution Is Nothing Then
            m_isDirty = True
        Else
            m_coilMappingResults.CoilMappingSolution = stockMappingSolution.Clone
            ' An existing solution with no stock items and no unassigned parts is treated as empty
            ' and recalculated as well.
            If stockMappingSolution.StockItems.Count = 0 And stockMappingSolution.UnassignedParts.Count = 0 Then
                m_isDirty = True
            End If
        End If

        ' Populate the grid
        Call PopulateGrid()

        ' Set while m_isLoading is True; the check box handler only marks dirty when the change
        ' did not come from code.
        MapFPIndividuallyCheckBoxX.Checked = m_coilMappingPreferences.MapFloorplansIndividually

        SafetyPercentDoubleInput.DataBindings.Clear()
        ' Assigned while m_isLoading is True, so the ValueChanged handler writes the value back
        ' but leaves m_isDirty untouched.
        SafetyPercentDoubleInput.Value = m_project.Settings.MaterialsSettings.SafetyFactorPercent

        m_isLoading = False

        ' Open on the results tab; its Enter handler either recalculates (when dirty) or redraws
        ' the existing solution.
        TabControl.SelectedTab = ResultsPage

        ' Modal; returns once OK, Cancel or the dirty prompt closes the form and sets
        ' DialogResult.
        MyBase.ShowDialog()

        If Me.DialogResult = Windows.Forms.DialogResult.OK Then

            If m_coilMappingResults IsNot Nothing Then
                If stockMappingSolution Is Nothing Then
                    Return Windows.Forms.DialogResult.OK
                Else
                    ' All three save states must match for Cancel. For example, changing only the
                    ' safety factor writes into the project's MaterialsSettings, so it no longer
                    ' equals the clone taken on opening and OK is returned.
                    If m_coilMappingResults.CoilMappingSolution.SaveState.IsEqualTo(stockMappingSolution.SaveState) = True And m_coilMappingPreferences.SaveState.IsEqualTo(project.Settings.CoilMappingPreferences.SaveState) = True And m_materialsPreferences.SaveState.IsEqualTo(project.Settings.MaterialsSettings.SaveState) = True Then
                        Return Windows.Forms.DialogResult.Cancel
                    Else
                        Return Windows.Forms.DialogResult.OK
                    End If
                End If
            Else
                Return Windows.Forms.DialogResult.Cancel
            End If
        Else
            Return Me.DialogResult
        End If


    End Function

    ''' <summary>
    ''' Builds one grid row per coil of each used tube type, ordered by tube type and then by
    ''' ascending coil length, and then applies the row shading.
    ''' </summary>
    Private Sub PopulateGrid()

        For Each tubeType As TubeType In m_tubeTypes
            If m_usedTubeTypes.Contains(tubeType.ID) Then
                Dim ItemObject As TubeType = m_usedTubeTypes.Item(tubeType.ID)
                Dim tuneTypeID As String = ItemObject.ID
                Dim tubeTypeName As String = ItemObject.Text

                Dim lengthList As Radiant.GenericMaterials.Radiant.Components.TubingCoilComponentCollection = m_tubingCoils.QueryByTubeType(tuneTypeID)

                ' Ascending length order makes each tube type's rows run from the shortest coil to
                ' the longest.
                Dim lengthListSorted As TubingCoilComponentCollection = lengthList.SortByLength(SortOrder.Ascending)

                If lengthListSorted Is Nothing = False Then

                    ' True once any coil of this tube type is not on the disallowed list.
                    Dim HasPrefList As Boolean = False

                    For Each TCComponent As TubingCoilComponent In lengthListSorted

                        If CoilMappingPreferences.NotAllowedCoilIDs.Contains(TCComponent.ID) = False Then
                            HasPrefList = True
                            Exit For
                        End If

                    Next

                    ' If every coil of the type is disallowed, all of them are re-allowed; e.g.
                    ' coils of 250, 300 and 500 ft all disallowed become all allowed, so each type
                    ' starts with at least one usable length.
                    If HasPrefList = False Then

                        For Each TCComponent As TubingCoilComponent In lengthListSorted

                            If CoilMappingPreferences.NotAllowedCoilIDs.Contains(TCComponent.ID) = True Then
                                CoilMappingPreferences.NotAllowedCoilIDs.Remove(TCComponent.ID)
                            End If
                        Next
                    End If

                    For Each TCComponent As TubingCoilComponent In lengthListSorted
                        ' A coil is allowed unless it is on the disallowed list, and preferred
                        ' only if it is on the preferred list, so one coil can be both.
                        Dim allowProp As Boolean = Not CoilMappingPreferences.NotAllowedCoilIDs.Contains(TCComponent.ID)
                        Dim preferred As Boolean = CoilMappingPreferences.PreferedCoilIDs.Contains(TCComponent.ID)

                        ' The row gets the working preferences object as well as its starting
                        ' Allow and Preferred values.
                        Dim coilStockListItem As New CoilStockListItem(TCComponent, allowProp, preferred, CoilMappingPreferences)


                        If m_coilStockList.Contains(coilStockListItem) = False Then
                            m_coilStockList.Add(coilStockListItem)
                        End If
                    Next

                End If

            End If

        Next

        If m_coilStockList Is Nothing = False Then

            ' Columns are generated from CoilStockListItem's public properties, and the column
            ' names used below must match them.
            ' Through a BindingSource: Mono's grid leaves the Allow and Preferred checkboxes read-only
            ' on a plain list.
            Me.TubeTypesGridView.DataSource = New BindingSource(m_coilStockList, Nothing)
            Me.TubeTypesGridView.AllowUserToAddRows = False
            Me.TubeTypesGridView.AllowUserToDeleteRows = False

            With Me.TubeTypesGridView
                .Columns("TubeType").DisplayIndex = 0
                .Columns("TubeType").HeaderText = "Tube Type"
                .Columns("TubeType").ReadOnly = True

                .Columns("DisplayLength").DisplayIndex = 1
                .Columns("DisplayLength").DefaultCellStyle.Alignment = System.Windows.Forms.DataGridViewContentAlignment.NotSet
                .Columns("DisplayLength").HeaderText = "Length (" + LoopCADAddOnBase.MeasureInputTemplates.CircuitLengthTemplate.Unit.UnitSymbol + ")"
                .Columns("DisplayLength").ReadOnly = True

                .Columns("Allow").DisplayIndex = 2
                ' Column indexes are taken after binding because the columns are generated from
                ' the bound item's properties.
                m_allowColumnIndex = .Columns("Allow").Index

                .Columns("Preferred").DisplayIndex = 3
                m_preferredColumnIndex = .Columns("Preferred").Index

                ' These properties are still bound but hidden; the code reads TubeTypeID from the
                ' bound item to group rows by tube type.
                .Columns("TubeTypeID").Visible = False
                .Columns("Length").Visible = False
                .Columns("Coil").Visible = False

            End With

        End If

        ' Shading runs after binding so the rows exist to be coloured.
        PopulateResults()

        Me.TubeTypesGridView.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.Fill

    End Sub

    ''' <summary>
    ''' Shades the grid in bands, one band per used tube type, alternating WhiteSmoke and White;
    ''' each cell's Tag keeps its band colour so it can be restored later.
    ''' </summary>
    Private Sub PopulateResults()

        ' The first tube type gets WhiteSmoke, the second White, the third WhiteSmoke again, and
        ' so on in m_usedTubeTypes order.
        Dim shadedRow = False

        Me.TubeTypesGridView.Refresh()

        For Each tubeType As TubeType In m_usedTubeTypes
            For Each tubeRow As DataGridViewRow In Me.TubeTypesGridView.Rows
                Dim tubeTypeListItem As CoilStockListItem = CType(tubeRow.DataBoundItem, CoilStockListItem)
                Dim tubeTypeId As String = tubeTypeListItem.TubeTypeID
                If tubeTypeId = tubeType.ID Then
                    ' The colour is also stored in Tag because CreateTubeTypeNodes may paint the
                    ' row red and the dirty-state handler puts the Tag colour back.
                    For Each C As DataGridViewCell In tubeRow.Cells
                        If shadedRow = True Then
                            C.Style.BackColor = System.Drawing.Color.White
                            C.Tag = System.Drawing.Color.White
                        Else
                            C.Style.BackColor = System.Drawing.Color.WhiteSmoke
                            C.Tag = System.Drawing.Color.WhiteSmoke
                        End If
                    Next

                End If
            Next
            ' The band flips after every used tube type, even one that had no rows in the grid.
            If shadedRow = True Then
                shadedRow = False
            Else
                shadedRow = True
            End If

        Next

    End Sub


    ''' <summary>
    ''' With unsaved option changes, Yes stays in the dialog and goes to the results tab, which
    ''' recalculates because m_isDirty is still set; No closes with Cancel and loses the edits.
    ''' </summary>
    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click

        If m_isDirty = True Then

            ' 8783 Message
            Dim messg As String = "You have changed your mapping options without regenerating the circuit mapping.  Do you want to re-generate the circuit mapping and go to the 'Results' tab?" & vbNewLine & vbNewLine & "If you select 'No', you will leave the dialog and any changes to the options and/or mapping will be lost."

            If MsgBox(messg, MsgBoxStyle.Exclamation + MsgBoxStyle.YesNo, CAD.Application.App.AW.AppName) = MsgBoxResult.Yes Then

                Me.TabControl.SelectedTab = Me.ResultsPage

            Else

                Me.DialogResult = Windows.Forms.DialogResult.Cancel
                Me.Close()

            End If

        Else

            ' Reached only when the shown results match the current options.
            Me.DialogResult = Windows.Forms.DialogResult.OK

            Me.Close()

        End If


    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click

        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()


    End Sub

    ''' <summary>
    ''' Returns the project's live materials settings, which the safety factor input writes to
    ''' directly, not the clone taken on opening.
    ''' </summary>
    Public ReadOnly Property MaterialsPreferences As MaterialsSettings
        Get
            Return m_project.Settings.MaterialsSettings
        End Get
    End Property
    ''' <summary>
    ''' The working copy that the grid, the check box and the worker use; the caller can read it
    ''' after OK.
    ''' </summary>
    Public ReadOnly Property CoilMappingPreferences As CoilMappingSettings
        Get
            Return Me.m_coilMappingPreferences
        End Get
    End Property

    ''' <summary>
    ''' The caller reads the mapping solution from here after an OK result.
    ''' </summary>
    Public ReadOnly Property CoilMappingResults As MaterialsCalculationResult
        Get
            Return m_coilMappingResults
        End Get
    End Property

    Private Sub Calculate_Button_Results_Click(sender As Object, e As EventArgs) Handles Calculate_Button_Results.Click
        CreateTubeTypeNodes()

    End Sub

    ''' <summary>
    ''' Validates the Allow choices and, if every used tube type has at least one allowed coil,
    ''' starts the mapping on the BackgroundWorker; the previous results are cleared first in either
    ''' case.
    ''' </summary>
    Private Sub CreateTubeTypeNodes()
        Dim allAllowed As Boolean = False
        Dim notAllowed As Boolean = False
        ClearMapResults()

        For Each tubeType In m_usedTubeTypes
            ' allAllowed here means at least one row of this tube type has Allow checked.
            allAllowed = False
            For Each tubeTypeRow As DataGridViewRow In Me.TubeTypesGridView.Rows
                Dim tubeTypeListItem As CoilStockListItem = CType(tubeTypeRow.DataBoundItem, CoilStockListItem)
                If tubeTypeListItem.TubeTypeID = tubeType.ID Then
                    If tubeTypeListItem.Allow Then
                        allAllowed = True
                        Exit For
                    End If
                End If
            Next

            ' Every row of a tube type with no allowed coil turns red; the Tag colour is left as
            ' it was so the band colour can come back once a box is checked.
            If allAllowed = False Then
                notAllowed = True
                For Each tubeTypeRow As DataGridViewRow In Me.TubeTypesGridView.Rows
                    Dim tubeTypeListItem As CoilStockListItem = CType(tubeTypeRow.DataBoundItem, CoilStockListItem)
                    If tubeTypeListItem.TubeTypeID = tubeType.ID Then
                        For Each C As DataGridViewCell In tubeTypeRow.Cells
                            C.Style.BackColor = System.Drawing.Color.Red
                        Next
                    End If
                Next

            End If


        Next

        ' Validation failure sends the user to the options page and starts no calculation.
        If notAllowed Then
            Me.TabControl.SelectedTab = ProjectOptionsPage
            MsgBox("At least one coil length for each tube type must be selected.", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, "Incomplete Selections")
            Exit Sub
        End If


        ' Controls are locked before the worker starts; the RunWorkerCompleted handler unlocks
        ' them.
        ShowProgressDisplayCalculating()


        ' Errors inside the mapping itself are caught in DoWork; this catch only covers starting
        ' the worker.
        Try

            ' A worker that is already running is left alone and no second calculation is queued.
            If BackgroundWorker.IsBusy <> True Then
                BackgroundWorker.RunWorkerAsync()
            End If

        Catch ex As Exception

            MsgBox("An error occurred during the circuit mapping.  The coil materials will need to be verified.", MsgBoxStyle.Exclamation, "Error Occurred!")
            ClearMapResults()


        End Try


    End Sub

    ''' <summary>
    ''' Adds tube type buttons to the ItemPanel.  Also creates an empty ItemPanel if no tube type.
    ''' </summary>
    Private Sub CreatePanelItems()

        TubeTypeItemPanel.Items.Clear()

        Try

            If m_coilMappingResults IsNot Nothing Then

                ' Totals start at zero feet and stay so when the solution has no parts, in which
                ' case the labels are blanked instead.
                Dim totalCircuitLength As Measure(Of UnitLength) = 0 * UnitLength.Feet
                Dim totalStockLength As Measure(Of UnitLength) = 0 * UnitLength.Feet
                Dim totalWasteLength As Measure(Of UnitLength) = 0 * UnitLength.Feet
                Dim totalPartCount As Integer = 0
                Dim totalStockCount As Integer = 0
                Dim totalWastePercent As Double = 0
                Dim mapping As StockMapping = m_coilMappingResults.CoilMappingSolution


                If m_coilMappingResults.CoilMappingSolution.GetPartsAll.Count > 0 Then

                    ' Buttons follow the sorted m_tubeTypes order, and only tube types that have
                    ' parts in the solution get one.
                    For Each tubeType In m_tubeTypes

                        If mapping.AllPartsMaterials.ContainsKey(tubeType.ID) Then

                            Dim itemButton As New ButtonItem
                            ' The button shows the value stored for that tube type ID in
                            ' AllPartsMaterials.
                            itemButton.Text = mapping.AllPartsMaterials.Item(tubeType.ID).Value

                            itemButton.Visible = True
                            itemButton.AutoCheckOnClick = True
                            ' A shared OptionGroup makes the buttons mutually exclusive, so
                            ' SelectedItems holds at most the one checked button.
                            itemButton.OptionGroup = "TUBE TYPES"
                            ' Tag holds the tube type ID that MergeResultsData and the mapping
                            ' editor filter by.
                            itemButton.Tag = tubeType.ID
                            itemButton.ButtonStyle = eButtonStyle.ImageAndText
                            TubeTypeItemPanel.Items.Add(itemButton)

                            'Set Warning Icon if some parts of this tube type are not mapped.
                            If m_coilMappingResults.CoilMappingSolution.UnassignedParts.QueryByMaterial(tubeType.ID).Count > 0 Then
                                Try

                                    ' GetHicon creates an unmanaged icon handle; the icon is
                                    ' cloned so it no longer depends on that handle once it is
                                    ' destroyed below.
                                    Dim hIcon As IntPtr = ToolIcons._error.GetHicon
                                    Try
                                        Dim icon As System.Drawing.Icon = CType(System.Drawing.Icon.FromHandle(hIcon).Clone(), System.Drawing.Icon)
                                        itemButton.Icon = icon
                                    Finally
                                        ' Mono outside Windows has no user32 to release the handle with.
                                        If Environment.OSVersion.Platform = PlatformID.Win32NT Then DestroyIcon(hIcon)
                                    End Try


                                Catch

                                    itemButton.Icon = Nothing

                                End Try

                            Else
                                itemButton.Icon = Nothing
                            End If

                        End If

                    Next

                    totalStockLength = mapping.TotalStockLength
                    totalCircuitLength = mapping.TotalCircuitLength
                    totalPartCount = mapping.TotalPartCount
                    totalStockCount = mapping.StockItems.Count
                    totalWasteLength = mapping.TotalWaste
                    ' Totals come straight from the solution; the dialog does no arithmetic of its
                    ' own.
                    totalWastePercent = mapping.PercentWaste

                    TotalCoilLengthValLabel.Text = LoopCADAddOnBase.MeasureInputTemplates.CircuitLengthTemplate.ValueUnitsText(totalStockLength)
                    TotalCircuitLengthValLabel.Text = LoopCADAddOnBase.MeasureInputTemplates.CircuitLengthTemplate.ValueUnitsText(totalCircuitLength)
                    TotalWasteValLabel.Text = LoopCADAddOnBase.MeasureInputTemplates.CircuitLengthTemplate.ValueUnitsText(totalWasteLength)
                    ' Two decimals, e.g. a waste of 12.3456 percent shows as 12.35%.
                    TotalWastePercentValLabel.Text = FormatNumber(totalWastePercent, 2) & "%"

                    NumCircuitsValLabel.Text = totalPartCount
                    NumCoilsValLabel.Text = totalStockCount


                Else
                    TotalCoilLengthValLabel.Text = ""
                    TotalCircuitLengthValLabel.Text = ""
                    TotalWasteValLabel.Text = ""
                    TotalWastePercentValLabel.Text = ""

                    NumCircuitsValLabel.Text = ""
                    NumCoilsValLabel.Text = ""

                End If

            End If

        Catch

            ClearMapResults()

        End Try


        Me.TubeTypeItemPanel.Refresh()

    End Sub

    ''' <summary>
    ''' Frees the icon handle made by GetHicon in CreatePanelItems.
    ''' </summary>
    Private Declare Auto Function DestroyIcon Lib "user32.dll" (ByVal hIcon As IntPtr) As Boolean

    ''' <summary>
    ''' Redraws buttons and totals, checks the first tube type button and fills the tree for it;
    ''' this is how a finished calculation or an edit is displayed.
    ''' </summary>
    Private Sub CreatePanelItemsAndSelectFirst()

        CreatePanelItems()

        Try

            If Me.TubeTypeItemPanel.Items Is Nothing = False AndAlso Me.TubeTypeItemPanel.Items.Count > 0 Then

                Dim aButtonItem As ButtonItem = Me.TubeTypeItemPanel.Items.Item(0)
                aButtonItem.Checked = True

                ' Checking the button from code is followed by an explicit MergeResultsData call
                ' so the tree is filled for it.
                Me.MergeResultsData(aButtonItem)

            End If

        Catch

            ClearMapResults()
            MsgBox("An error occurred during the circuit mapping.  The coil materials will need to be verified.", MsgBoxStyle.Exclamation, "Error Occurred!")

        End Try

        Me.TubeTypeItemPanel.Refresh()
        ' Cleared even when showing the results failed, so the shown state counts as up to date
        ' with the options.
        m_isDirty = False


    End Sub

    Private Sub TubeTypeItemPanel_ItemClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TubeTypeItemPanel.ItemClick

        ' Acts only when exactly one button is selected; the option group keeps it at one or none.
        If Me.TubeTypeItemPanel.SelectedItems.Count = 1 Then
            MergeResultsData(CType(Me.TubeTypeItemPanel.SelectedItems.Item(0), ButtonItem))
        End If

    End Sub

    ''' <summary>
    ''' Fills the results tree for the tube type ID in the button's Tag: an Unassigned Circuits
    ''' group first if any, then one expanded parent per stock item of that material with a row per
    ''' assigned part.
    ''' </summary>
    Private Sub MergeResultsData(ByVal selectedButton As ButtonItem)

        Dim itemButton As ButtonItem = selectedButton
        Dim materialsId As String = itemButton.Tag
        ResultsTitleText.Text = itemButton.Text
        Me.ResultsAdvTree.Nodes.Clear()
        Me.ResultsAdvTree.Columns.Clear()

        Me.ResultsAdvTree.GridColumnLines = False

        Try

            If m_coilMappingResults IsNot Nothing Then

                Me.ResultsAdvTree.SuspendLayout()
                ' Layout and painting stay suspended until every node is added and are resumed at
                ' the end of this branch.
                Me.ResultsAdvTree.BeginUpdate()

                Dim circuitLength As New ColumnHeader("Length (" & LoopCADAddOnBase.MeasureInputTemplates.CircuitLengthTemplate.Unit.UnitSymbol & ")")
                ' Relative widths 20, 13, 20, 25 and 20 share the tree's width; Absolute 0 leaves
                ' the relative value in charge.
                circuitLength.Width.Relative = 20
                circuitLength.Width.Absolute = 0


                Dim circuitNum As New ColumnHeader("Circuit #")
                circuitNum.Width.Relative = 13
                circuitNum.Width.Absolute = 0

                Dim Manifold As New ColumnHeader("Manifold")
                Manifold.Width.Relative = 20
                Manifold.Width.Absolute = 0

                Dim FloorPlan As New ColumnHeader("Floorplan")
                FloorPlan.Width.Relative = 25
                FloorPlan.Width.Absolute = 0

                Dim RoomsServed As New ColumnHeader("Room Served")
                RoomsServed.Width.Relative = 20
                RoomsServed.Width.Absolute = 0

                Me.ResultsAdvTree.Columns.Add(circuitLength)
                Me.ResultsAdvTree.Columns.Add(circuitNum)
                Me.ResultsAdvTree.Columns.Add(Manifold)
                Me.ResultsAdvTree.Columns.Add(FloorPlan)
                Me.ResultsAdvTree.Columns.Add(RoomsServed)

                ' Parts of this material that no stock item could take.
                Dim unassignedparts As Belderio.Quotation.PartItem.PartItemCollection = m_coilMappingResults.CoilMappingSolution.UnassignedParts.QueryByMaterial(materialsId)

                If unassignedparts.Count > 0 Then

                    Dim node As New Node
                    node.Name = "Unassigned Circuits"
                    node.Text = "Unassigned Circuits"
                    node.Image = ToolIcons._error

                    unassignedparts.Sort()

                    For Each ItemPartItem As Belderio.Quotation.PartItem In unassignedparts
                        Dim childNode As New Node
                        Dim circuitLen As String = LoopCADAddOnBase.MeasureInputTemplates.CircuitLengthTemplate.ValueUnitsText(ItemPartItem.Length)
                        Dim cktnum As String
                        Dim man As String
                        Dim fp As String
                        Dim rooms As String

                        ' A part's SourceID is looked up first as a circuit and then as a
                        ' manifold; manifold parts have no rooms, and a part found as neither gets
                        ' no row in this group.
                        If m_project.CircuitsAll.Contains(ItemPartItem.SourceID) = True Then

                            Dim ckt As Radiant.GenericMaterials.MLFramework.MLCircuit = m_project.CircuitsAll.Item(ItemPartItem.SourceID)

                            circuitLen = LoopCADAddOnBase.MeasureInputTemplates.CircuitLengthTemplate.ValueText(ItemPartItem.Length)
                            cktnum = ItemPartItem.Name
                            man = ckt.Manifold.Name
                            fp = ckt.FloorPlan.Name
                            rooms = ckt.RoomsServed

                            childNode.Cells.Insert(0, New Cell(circuitLen))
                            childNode.Cells.Insert(1, New Cell(cktnum))
                            childNode.Cells.Insert(2, New Cell(man))
                            childNode.Cells.Insert(3, New Cell(fp))
                            childNode.Cells.Insert(4, New Cell(rooms))


                            node.Nodes.Add(childNode)


                        ElseIf m_project.ManifoldsAll.Contains(ItemPartItem.SourceID) = True Then

                            Dim manItem As Radiant.GenericMaterials.MLFramework.MLManifold = m_project.ManifoldsAll.Item(ItemPartItem.SourceID)

                            circuitLen = LoopCADAddOnBase.MeasureInputTemplates.CircuitLengthTemplate.ValueText(ItemPartItem.Length)
                            cktnum = ItemPartItem.Name
                            man = manItem.Name
                            fp = manItem.FloorPlan.Name
                            rooms = String.Empty

                            childNode.Cells.Insert(0, New Cell(circuitLen))
                            childNode.Cells.Insert(1, New Cell(cktnum))
                            childNode.Cells.Insert(2, New Cell(man))
                            childNode.Cells.Insert(3, New Cell(fp))
                            childNode.Cells.Insert(4, New Cell(rooms))

                            node.Nodes.Add(childNode)

                        End If

                    Next

                    node.Expand()
                    node.ExpandAll()


                    node.ExpandVisibility = eNodeExpandVisibility.Visible

                    Me.ResultsAdvTree.Nodes.Add(node)

                End If

                ' Only stock items of the selected material are listed.
                For Each stockItem As Belderio.Quotation.StockItem In m_coilMappingResults.CoilMappingSolution.StockItems.FilterByMaterial(materialsId)
                    Dim parentNode As New Node
                    Dim stockLength As Measure(Of UnitLength) = stockItem.Length
                    Dim waste As Measure(Of UnitLength) = stockItem.Waste
                    ' For a stock item shown as C1 with 300 ft of coil and 20 ft left over, the
                    ' text reads like "C1 - 300 ft (20 ft unused)", given how the template formats
                    ' values.
                    Dim stockItemText As String = stockItem.DisplayID & " - " _
                                                   & LoopCADAddOnBase.MeasureInputTemplates.CircuitLengthTemplate.ValueUnitsText(stockLength) _
                                                   & " (" & LoopCADAddOnBase.MeasureInputTemplates.CircuitLengthTemplate.ValueUnitsText(waste) & " unused)"

                    parentNode.Name = stockItemText
                    parentNode.Text = stockItemText

                    ' Over-specified stock items get the error icon instead of the coil icon.
                    If Not stockItem.IsOverSpecified Then
                        parentNode.Image = ToolIcons.CustomCoil
                    Else
                        parentNode.Image = ToolIcons._error
                    End If

                    ' Parts are sorted in place within the solution's stock item before rows are
                    ' made.
                    stockItem.Parts.Sort()

                    For Each assignedpart As Belderio.Quotation.PartItem In stockItem.Parts

                        Dim childNode As New Node
                        Dim circuitLen As String
                        Dim cktnum As String
                        Dim man As String
                        Dim fp As String
                        Dim rooms As String

                        If m_project.CircuitsAll.Contains(assignedpart.SourceID) = True Then

                            Dim cktItem As Radiant.GenericMaterials.MLFramework.MLCircuit = m_project.CircuitsAll.Item(assignedpart.SourceID)
                            circuitLen = LoopCADAddOnBase.MeasureInputTemplates.CircuitLengthTemplate.ValueText(assignedpart.Length)
                            cktnum = assignedpart.Name
                            man = cktItem.Manifold.Name
                            fp = cktItem.FloorPlan.Name
                            rooms = cktItem.RoomsServed

                            childNode.Cells.Insert(0, New Cell(circuitLen))
                            childNode.Cells.Insert(1, New Cell(cktnum))
                            childNode.Cells.Insert(2, New Cell(man))
                            childNode.Cells.Insert(3, New Cell(fp))
                            childNode.Cells.Insert(4, New Cell(rooms))

                        ElseIf m_project.ManifoldsAll.Contains(assignedpart.SourceID) = True Then

                            Dim manItem As Radiant.GenericMaterials.MLFramework.MLManifold = m_project.ManifoldsAll.Item(assignedpart.SourceID)
                            circuitLen = LoopCADAddOnBase.MeasureInputTemplates.CircuitLengthTemplate.ValueText(assignedpart.Length)
                            cktnum = assignedpart.Name
                            man = manItem.Name
                            fp = manItem.FloorPlan.Name
                            rooms = String.Empty

                            childNode.Cells.Insert(0, New Cell(circuitLen))
                            childNode.Cells.Insert(1, New Cell(cktnum))
                            childNode.Cells.Insert(2, New Cell(man))
                            childNode.Cells.Insert(3, New Cell(fp))
                            childNode.Cells.Insert(4, New Cell(rooms))

                        End If

                        ' In this loop the child is added whatever the lookups found, unlike the
                        ' unassigned group.
                        parentNode.Nodes.Add(childNode)

                    Next


                    Me.ResultsAdvTree.Nodes.Add(parentNode)
                    parentNode.Expand()
                    parentNode.ExpandAll()


                    parentNode.ExpandVisibility = eNodeExpandVisibility.Visible

                Next


                Me.ResultsAdvTree.AllowUserToResizeColumns = True

                Me.ResultsAdvTree.EndUpdate()
                Me.ResultsAdvTree.ResumeLayout()

            End If


        Catch

            MsgBox("An error occurred displaying the mapping results.  The coil materials will need to be verified.", MsgBoxStyle.Exclamation, "Error Occurred!")
            ClearMapResults()

        End Try

    End Sub

    ''' <summary>
    ''' Commits check box edits at once so the bound item and preferences change immediately, then
    ''' restores that tube type's band colour to clear any red warning and recomputes m_isDirty.
    ''' </summary>
    Private Sub TubeTypesGridView_CurrentCellDirtyStateChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TubeTypesGridView.CurrentCellDirtyStateChanged

        If Me.TubeTypesGridView.IsCurrentCellDirty Then

            ' Commit change before color change
            Me.TubeTypesGridView.CommitEdit(DataGridViewDataErrorContexts.Commit)
            Me.TubeTypesGridView.Update()
            Dim tubeTypeListItem As CoilStockListItem = CType(Me.TubeTypesGridView.CurrentRow.DataBoundItem, CoilStockListItem)
            Dim tubeTypeId As String = tubeTypeListItem.TubeTypeID

            For Each tubeRow As DataGridViewRow In Me.TubeTypesGridView.Rows
                tubeTypeListItem = CType(tubeRow.DataBoundItem, CoilStockListItem)
                ' Every row sharing the edited row's tube type gets its colour back, since the red
                ' warning covers the whole tube type.
                If tubeTypeListItem.TubeTypeID = tubeTypeId Then
                    For Each C As DataGridViewCell In tubeRow.Cells
                        Dim cellStyle As System.Windows.Forms.DataGridViewCellStyle = C.Style
                        ' Tag holds the band colour saved by PopulateResults.
                        Dim colorSaved As Color = C.Tag

                        cellStyle.BackColor = colorSaved
                    Next
                End If
            Next

            Me.TubeTypesGridView.Refresh()

            ' Dirty is recomputed instead of just set, so undoing an edit makes the dialog clean
            ' again.
            Me.m_isDirty = IsMappingPreferencesDirty()

        End If

    End Sub

    ''' <summary>
    ''' Compares the working preferences with the snapshot from opening or from the last
    ''' recalculation; the safety factor and floorplan flag set m_isDirty by other paths.
    ''' </summary>
    Protected Function IsMappingPreferencesDirty() As Boolean
        Dim dirty As Boolean = False
        If Not m_coilMappingPreferences.IsEqualTo(m_savedCoilMappingPreferences) Then
            dirty = True
        End If

        Return dirty
    End Function

    ''' <summary>
    ''' The main trigger for calculation: the Calculate buttons and the OK prompt just set m_isDirty
    ''' and switch to this tab.
    ''' </summary>
    Private Sub ResultsPage_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles ResultsPage.Enter

        If Me.m_isDirty = True Then
            CreateTubeTypeNodes()

            ' The snapshot is taken when the calculation starts, so later grid edits count as
            ' dirty against these options.
            Me.m_savedCoilMappingPreferences = Me.m_coilMappingPreferences.Clone

        Else

            ' Nothing changed, so the existing solution is only redrawn.
            CreatePanelItemsAndSelectFirst()

        End If

    End Sub


    Private Sub MapFPIndividuallyCheckBoxX_CheckedChangedEx(sender As Object, e As DevComponents.DotNetBar.Controls.CheckBoxXChangeEventArgs) Handles MapFPIndividuallyCheckBoxX.CheckedChangedEx

        ' The working preferences follow the check box whatever caused the change.
        Me.m_coilMappingPreferences.MapFloorplansIndividually = Me.MapFPIndividuallyCheckBoxX.Checked

        ' Changes made from code, such as the setup in ShowDialog, do not mark the dialog dirty.
        If e.EventSource <> DevComponents.DotNetBar.eEventSource.Code Then
            Me.m_isDirty = True
        End If

    End Sub
#End Region

#Region "Worker Methods"

    ''' <summary>
    ''' Runs off the UI thread; the result object passed to MapStock is the one CreatePanelItems
    ''' reads once the worker completes.
    ''' </summary>
    Private Sub BackgroundWorker_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles BackgroundWorker.DoWork

        Try


            StockCutter.MapStock(m_project, m_coilMappingPreferences, m_tubeTypes, m_tubingCoils, m_coilMappingResults)

        Catch

            ' Any exception is turned into a cancelled result, so RunWorkerCompleted sees
            ' Cancelled rather than an Error.
            e.Cancel = True

        End Try

    End Sub

    ''' <summary>
    ''' Runs on the UI thread after the worker, unlocks the controls, then shows either the new
    ''' solution or an error.
    ''' </summary>
    Private Sub BackgroundWorker_RunWorkerCompleted(sender As Object, e As RunWorkerCompletedEventArgs) Handles BackgroundWorker.RunWorkerCompleted

        Me.ProgressBar.Visible = False
        HideProgressDisplays()

        If e.Cancelled = True Then

            ' Clearing replaces the result object, so the error below goes into a fresh, empty
            ' solution.
            ClearMapResults()
            Dim errString As String = "An error occurred during the circuit mapping and coil selection could not be completed.  Please verify your materials list."
            Me.m_coilMappingResults.CoilMappingSolution.MappingErrors.Add(New MaterialsError(errString, ErrorSeverity.Tertiary))
            MsgBox("An error occurred during the circuit mapping and coil selection could not be completed.", MsgBoxStyle.Exclamation, "Mapping Error!")

        Else
            CreatePanelItemsAndSelectFirst()
        End If

    End Sub
#End Region

#Region "Expand/Collapse Links"
    Private Sub ExpandLabelX_Click(sender As Object, e As EventArgs) Handles ExpandLabelX.Click

        ResultsAdvTree.ExpandAll()

    End Sub

    Private Sub CollapseLabelX_Click(sender As Object, e As EventArgs) Handles CollapseLabelX.Click
        ' Collapses each top-level node and everything under it.
        ExpandCollapseTreeRecursively(ResultsAdvTree.Nodes, False)
    End Sub

    Private Sub ExpandCollapseTreeRecursively(ByVal nodes As NodeCollection, ByVal expand As Boolean)
        For Each node As Node In nodes
            If expand = True Then
                node.ExpandAll()
            Else
                node.CollapseAll()
            End If
        Next node
    End Sub

#End Region

#Region "Coil Mapping Editor"

    ''' <summary>
    ''' Opens the manual mapping editor on the current solution only when no calculation is running;
    ''' an accepted edit replaces the solution with a copy, flagged as a user edit.
    ''' </summary>
    Private Sub EditMappingButton_Click(sender As Object, e As EventArgs) Handles EditMappingButton.Click

        Dim dlg As New CoilMappingEditor

        Dim selectedMat As String = String.Empty

        If Me.BackgroundWorker.IsBusy <> True Then

            If TubeTypeItemPanel.SelectedItems.Count > 0 Then

                ' The editor opens on the tube type whose button is checked, or with an empty ID
                ' when none is.
                selectedMat = Me.TubeTypeItemPanel.SelectedItems.Item(0).Tag

            End If

            Dim result As DialogResult = dlg.ShowDialog(m_coilMappingResults.CoilMappingSolution, _
                                     selectedMat, _
                                     m_tubingCoils, _
                                     m_project.CircuitsAll, _
                                     m_project.ManifoldsAll)

            If result = Windows.Forms.DialogResult.OK Then
                ' A clone is stored so the solution does not depend on the editor, which is
                ' disposed below.
                m_coilMappingResults.CoilMappingSolution = dlg.CoilMapping.Clone()
                m_coilMappingResults.CoilMappingSolution.IsUserEdit = True

                CreatePanelItemsAndSelectFirst()


            End If

        End If

        ' Disposed on every path, including when the worker was busy and the editor was never
        ' shown.
        dlg.Dispose()

    End Sub

    ''' <summary>
    ''' Sets m_isDirty and switches to the results tab; the tab's Enter handler does the
    ''' calculation.
    ''' </summary>
    Private Sub Calculate_Button_Click(sender As Object, e As EventArgs) Handles Calculate_Button.Click

        Me.m_isDirty = True
        Me.TabControl.SelectedTab = Me.ResultsPage

    End Sub

    Private Sub CalculateButtonSettings_Click(sender As Object, e As EventArgs) Handles Calculate_ButtonSettings.Click

        Me.m_isDirty = True
        Me.TabControl.SelectedTab = Me.ResultsPage

    End Sub

#End Region

#Region "Progress Display"
    ''' <summary>
    ''' Locks out OK, the grid, the Calculate buttons, the mapping options and Edit Mapping while
    ''' the worker runs, so coil choices and the result object are not changed under it.
    ''' </summary>
    Private Sub ShowProgressDisplayCalculating()

        Me.ProgressBar.Visible = True
        Me.Calculate_Button.Enabled = False
        Me.OK_Button.Enabled = False
        Me.TubeTypesGridView.Enabled = False
        Me.Calculate_Button_Results.Enabled = False
        Me.Calculate_Button_Results.Visible = False
        Me.EditMappingButton.Enabled = False
        Me.Calculate_ButtonSettings.Enabled = False
        Me.MapFPIndividuallyCheckBoxX.Enabled = False
        Me.SafetyPercentDoubleInput.Enabled = False
        m_calculated = False

    End Sub

    ''' <summary>
    ''' Undoes ShowProgressDisplayCalculating; it runs on opening and after every worker run, so the
    ''' controls are left enabled in both cases.
    ''' </summary>
    Private Sub HideProgressDisplays()

        Me.ProgressBar.Visible = False
        Me.Calculate_Button.Enabled = True
        Me.OK_Button.Enabled = True
        Me.TubeTypesGridView.Enabled = True
        Me.Calculate_Button_Results.Enabled = True
        ' The results Calculate button is hidden while a calculation runs and shown again here.
        Me.Calculate_Button_Results.Visible = True
        Me.EditMappingButton.Enabled = True
        Me.Calculate_ButtonSettings.Enabled = True
        Me.MapFPIndividuallyCheckBoxX.Enabled = True
        Me.SafetyPercentDoubleInput.Enabled = True


    End Sub

#End Region

#Region "Safety Factor"
    ''' <summary>
    ''' Writes the safety factor straight into the project's settings; ShowDialog later compares
    ''' those against the clone taken on opening to decide on its result.
    ''' </summary>
    Private Sub SafetyPercentDoubleInput_ValueChanged(sender As Object, e As EventArgs) Handles SafetyPercentDoubleInput.ValueChanged

        If sender Is Me.SafetyPercentDoubleInput Then

            Me.m_project.Settings.MaterialsSettings.SafetyFactorPercent = Me.SafetyPercentDoubleInput.Value
            ' Values set during loading are copied but do not make the dialog dirty.
            If Me.m_isLoading = False Then
                Me.m_isDirty = True
            End If

        End If

    End Sub

    ''' <summary>
    ''' Empties the buttons, tree, totals and title, then replaces the result object with a new
    ''' empty one.
    ''' </summary>
    Private Sub ClearMapResults()

        TubeTypeItemPanel.Items.Clear()
        TubeTypeItemPanel.Refresh()

        ResultsAdvTree.Nodes.Clear()
        ResultsAdvTree.Columns.Clear()

        ResultsAdvTree.Refresh()

        TotalCoilLengthValLabel.Text = String.Empty
        TotalCircuitLengthValLabel.Text = String.Empty
        TotalWasteValLabel.Text = String.Empty
        TotalWastePercentValLabel.Text = String.Empty
        NumCircuitsValLabel.Text = String.Empty
        NumCoilsValLabel.Text = String.Empty
        ResultsTitleText.Text = String.Empty

        ClearResults()
    End Sub

    Private Sub ClearResults()

        ' A new object instead of clearing the old one, so code holding the previous result keeps
        ' its data.
        m_coilMappingResults = New MaterialsCalculationResult()
    End Sub

#End Region

#Region "Help"

    Private Sub DlgButtonHelp_Click(sender As Object, e As EventArgs) Handles DlgButtonHelp.Click

        ' Opens the coil schedule topic from the help provider's help file.
        System.Windows.Forms.Help.ShowHelp(Me, BelderioHelpProvider1.HelpNamespace, HelpNavigator.Topic, "Materials/Coil_Schedule.htm")

    End Sub


#End Region

End Class
