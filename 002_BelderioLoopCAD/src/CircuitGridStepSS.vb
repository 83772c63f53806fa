' Shows the water temperatures, manifolds and circuits of a segmented document as a three-level
' grid, and lets the user regroup manifolds and edit water-temperature settings. Each refresh
' builds a fresh materials-list project from the current document. CleanupGridColumns then
' rebuilds the columns and nodes from that project, and each node's Tag holds its
' MLWaterTemperature, MLManifold or MLCircuit; RefreshView fills the labels, icons and cell texts
' from those Tags. User edits change the QuickDesign objects reached through SourceObject, set
' WaterTempsLocked, then run UpdateCalcs and RefreshView in that order; these edits are dropping a
' manifold on another water temperature, and adding, deleting or re-scheming a water temperature.
Imports Belderio.Radiant
Imports Belderio.CAD.Document.DocumentType
Imports Belderio.CAD.Document.DrawingEntities
Imports DevComponents.AdvTree
Imports Belderio.CAD.Application
Imports Belderio.LoopCAD.LoopLayout
Imports Belderio.CAD.Document
Imports Belderio.Library
Imports Belderio.LoopCAD.QuickDesignKeys.LayoutControlKeys
Imports Belderio.Radiant.GenericMaterials
Imports Belderio.Radiant.GenericMaterials.MLFramework
Imports Belderio.Quotation
Imports Belderio.LoopCAD.Materials
Imports Belderio.UI
Imports Belderio.Units

''' <summary>
''' Step page reported under the ID MANIFOLDS_SS. It implements both the view and page-control
''' interfaces, so one ShowStep method and one HideStep method serve both. Several members are
''' Overridable so a derived page can show the water-temperature controls, change labels or swap
''' icons.
''' </summary>
Public Class CircuitGridStepSS
    Implements IViewInterface
    Implements IPageControl

#Region "Constructor"
    Public Sub New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call. 
    End Sub
#End Region

#Region "Constants"

#End Region

#Region "Variables"
    Dim m_entityPropertyControl As Belderio.CAD.Application.IEntityPropertyControl

#End Region


    ''' <summary>
    ''' Only hides the control. The tree and the materials project stay as they are until the next
    ''' ShowStep rebuilds them.
    ''' </summary>
    Public Sub HideStep() Implements Belderio.CAD.Application.IPageControl.HideStep, Belderio.CAD.Application.IViewInterface.HideStep
        Me.Visible = False
    End Sub

#Region "Temperature Control Fields, Methods, and Events"
    ''' <summary>
    ''' The base value keeps the water-temperature control panel hidden even when the add-on
    ''' supports controls. ShowStep needs both this property and HasWaterTempControls to be true
    ''' before it shows the panel.
    ''' </summary>
    Public Overridable ReadOnly Property ShowWaterTempControls() As Boolean
        Get
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Edits the document-wide default control scheme, not the scheme of one water temperature,
    ''' which is done in EditSelectedWaterTempControls. Nothing changes when the dialog result is
    ''' Nothing or carries no Selection.
    ''' </summary>
    Public Overridable Sub OnClickWaterTempControlsButton()
        Dim sresult As WaterTempControlSelectionDialogResult = LoopCADAddOnBase.Instance.SelectWaterTempControlScheme(App.AW.CurrentDocument.RadiantDesignDefaults.DefaultWaterTempControlSchemeSettings, App.AW.CurrentDocument)
        If Not sresult Is Nothing Then
            If Not sresult.Selection Is Nothing Then
                App.AW.BeginTransaction("Edit Temp Controls")
                ' The defaults object is pushed before it is modified, so the undo entry holds its
                ' earlier state. The push has to happen inside the transaction opened just above.
                App.AW.CurrentDocument.UndoManager.PushObjectToUndoStack(App.AW.CurrentDocument.RadiantDesignDefaults)
                App.AW.CurrentDocument.RadiantDesignDefaults.DefaultWaterTempControlSchemeSettings = sresult.Selection
                TempControlTextBox.Text = sresult.Selection.SchemeName
                ' Committed through the no-events variant. The quotation flag, the project
                ' calculation and the grid rebuild that follow are done explicitly here.
                App.AW.CurrentDocument.CommitTransactionNoEvents()
                App.AW.CurrentDocument.Quotation.IsDirty = True
                LoopCADAddOnBase.RadiantCalculations.CalculateProject()

                ' Rebuilds the materials project and the grid from the recalculated document.
                ProcessCircuits()

            End If
        End If
    End Sub
#End Region
    ReadOnly Property Image() As System.Drawing.Image Implements Belderio.CAD.Application.IViewInterface.Image
        Get
            Return Belderio.LoopCAD.ToolIcons.loops_step
        End Get
    End Property
    ''' <summary>
    ''' The panel appears only when both the add-on and this page allow water-temperature controls.
    ''' Its text box is read-only with a white background, and its custom button leads through
    ''' WaterTempButton_Click to OnClickWaterTempControlsButton.
    ''' </summary>
    Public Overridable Sub ShowStep() Implements Belderio.CAD.Application.IPageControl.ShowStep, Belderio.CAD.Application.IViewInterface.ShowStep
        If LoopCADAddOnBase.Instance.HasWaterTempControls And ShowWaterTempControls = True Then
            WaterTempControlPanel.Visible = True
            TempControlTextBox.Text = App.AW.CurrentDocument.RadiantDesignDefaults.DefaultWaterTempControlSchemeSettings.SchemeName
            TempControlTextBox.ReadOnly = True
            TempControlTextBox.BackColor = Color.White
        Else
            WaterTempControlPanel.Visible = False
        End If
        ' The assignment button follows the add-on flag each time the step is shown, so a change
        ' to the flag takes effect at the next ShowStep.
        If LoopCADAddOnBase.Instance.IsSSModeManifoldAssignmentEditorEnabled Then
            AssignManifoldsButton.Visible = True
        Else
            AssignManifoldsButton.Visible = False
        End If

        ' The grid is rebuilt from the current document before the page becomes visible.
        ProcessCircuits()
        Me.Visible = True
    End Sub

    Public ReadOnly Property Title() As String Implements Belderio.CAD.Application.IViewInterface.Title
        Get
            Return "Manifolds/Circuits"
        End Get
    End Property


    ''' <summary>
    ''' Always passes, so this step's own validation never holds the user on the page.
    ''' </summary>
    Public Overridable Function ValidateStep() As Boolean Implements Belderio.CAD.Application.IViewInterface.ValidateStep
        Return True
    End Function

    ReadOnly Property Control() As System.Windows.Forms.Control Implements Belderio.CAD.Application.IViewInterface.Control
        Get
            Return Me
        End Get
    End Property

    Public Overridable Sub LeaveStep() Implements Belderio.CAD.Application.IViewInterface.LeaveStep

    End Sub
    ''' <summary>
    ''' Returns a new, empty collection on every call; the page contributes no tool palettes.
    ''' </summary>
    ReadOnly Property ToolPalettes() As Belderio.CAD.Application.ToolPaletteCollection Implements Belderio.CAD.Application.IViewInterface.ToolPalettes
        Get
            Return New ToolPaletteCollection
        End Get
    End Property
    ''' <summary>
    ''' Removes the untagged placeholder children, such as the "&lt;Drag manifolds here&gt;" node,
    ''' from a water-temperature row and keeps the tagged manifold rows. Children are copied into a
    ''' list first so the node collection is not changed while it is being enumerated.
    ''' </summary>
    Private Sub RemoveDraggableNodes(ByVal wtNode As Node)
        Dim nodesToRemove As New List(Of Node)
        For Each n As Node In wtNode.Nodes
            nodesToRemove.Add(n)
        Next
        For Each n As Node In nodesToRemove
            If n.Tag Is Nothing Then wtNode.Nodes.Remove(n)
        Next
    End Sub
    ''' <summary>
    ''' Returns True only when the tree has rows and every child of every water-temperature row
    ''' passes a check. A child passes if it is a manifold whose WaterTemperature is that row's own
    ''' object (compared by reference), or an untagged node whose text contains "&lt;Drag". Example:
    ''' a manifold row under "WT A" whose manifold points to another water-temperature object
    ''' returns False at once. An empty tree also returns False.
    ''' </summary>
    Private Function CircuitsAssigned() As Boolean
        If Me.CircuitTree.Nodes.Count = 0 Then
            Return False
        End If
        For Each node As Node In CircuitTree.Nodes
            Dim wt As MLWaterTemperature = node.Tag
            For Each man As Node In node.Nodes
                Dim m As MLManifold = man.Tag
                If Not m Is Nothing Then
                    If m.WaterTemperature Is wt Then
                        Continue For
                    Else
                        Return False
                    End If
                Else
                    If Not man.Text.Contains("<Drag") Then
                        Return False
                    End If
                End If
            Next
        Next
        Return True
    End Function
    ''' <summary>
    ''' Text for one cell of a manifold row. The unnamed cell gets GetManifoldNodeText followed by a
    ''' grey count summary in font markup: 1 circuit gives "1 Circuit" and 3 give "3 Circuits". When
    ''' the supply/return length is above zero, ", S/R:" with the formatted length, the unit symbol
    ''' and the tube type is appended. Named cells return the formatted flow, head loss, required
    ''' temperature or load. Unmatched names such as LengthCell or DeltaTCell return an empty
    ''' string.
    ''' </summary>
    Protected Overridable Function GetManifoldCellText(ByVal cell As Cell, ByVal man As MLManifold) As String
        If cell.Name = "" Then
            Dim I As Integer
            Dim circString As String
            If man.Circuits.Count = 1 Then
                I = man.Circuits.Count
                circString = I.ToString & " Circuit"
            Else
                I = man.Circuits.Count
                circString = I.ToString & " Circuits"
            End If

            If man.SRInfo.Length > UnitLength.Zero Then
                Dim srTubeType As TubeType = man.SRInfo.TubeType
                Dim leaderTemplate As IMeasureInputTemplate = LoopCADAddOnBase.MeasureInputTemplates.CircuitLeaderLengthTemplate
                circString &= ", S/R:" & leaderTemplate.Format(man.SRInfo.Length) & leaderTemplate.Unit.Symbol & " - " & srTubeType.Text
            End If

            Return GetManifoldNodeText(man) & " <font color='#505050'>( " & circString & " )</font>"
        Else
            ' In drawing-only mode every named cell of a manifold row is left blank.
            If App.AW.CurrentDocument.DesignSettings.DrawingOnly Then Return String.Empty

            Select Case cell.Name
                Case "FlowrateCell"
                    Return LoopCADAddOnBase.MeasureInputTemplates.CircuitFlowTemplate.ValueText(man.FlowRate)
                Case "HeadlossCell"
                    Return LoopCADAddOnBase.MeasureInputTemplates.PressureTemplate.ValueText(man.MaxHeadloss)
                Case "ReqWaterTempCell"
                    Return LoopCADAddOnBase.MeasureInputTemplates.WaterTemperatureTemplate.ValueText(man.Heating_RequiredTemp)
                Case "TotalLoadCell"
                    Return App.AW.MeasureDisplayTemplates.HeatlossTemplate.ValueText(man.Heating_Load())
                Case ""
                    Return cell.Text
            End Select

            Return String.Empty
        End If
    End Function
    ''' <summary>
    ''' Same scheme as GetManifoldCellText, applied to a water-temperature row. The unnamed cell
    ''' gets GetWaterTemperatureNodeText. Named cells get the water temperature's totals: total
    ''' flow, maximum head loss, heating temperature and total load. They are blank in drawing-only
    ''' mode or when the name has no case.
    ''' </summary>
    Protected Overridable Function GetWTCellText(ByVal cell As Cell, ByVal wt As MLWaterTemperature) As String
        If cell.Name = "" Then
            Return GetWaterTemperatureNodeText(wt)
        Else
            If App.AW.CurrentDocument.DesignSettings.DrawingOnly Then
                Return String.Empty
            End If
            Select Case cell.Name
                Case "FlowrateCell"
                    Return LoopCADAddOnBase.MeasureInputTemplates.CircuitFlowTemplate.ValueText(wt.TotalFlow)
                Case "HeadlossCell"
                    Return LoopCADAddOnBase.MeasureInputTemplates.PressureTemplate.ValueText(wt.MaxHeadloss)
                Case "ReqWaterTempCell"
                    Return LoopCADAddOnBase.MeasureInputTemplates.WaterTemperatureTemplate.ValueText(wt.Heating_Temperature)
                Case "TotalLoadCell"
                    Return App.AW.MeasureDisplayTemplates.HeatlossTemplate.ValueText(wt.Heating_TotalLoad)
                Case ""
                    Return cell.Text
            End Select

            Return String.Empty
        End If
    End Function
    ''' <summary>
    ''' Rebuilt from the current document by RefreshView and ProcessCircuits.
    ''' GetWaterTemperatureNodeText and GetManifoldNodeText read its Settings.DrawingOnly, so it
    ''' must be assigned before either of them is called.
    ''' </summary>
    Private m_materialsListProject As MaterialsListProject
    ''' <summary>
    ''' Name given to the supplies made by CreateNewWaterTemperature. It is protected so a derived
    ''' page can change it.
    ''' </summary>
    Protected m_WaterTempName As String = "Water Temperature"
    ''' <summary>
    ''' Builds the label of a water-temperature row; wt must not be Nothing, because Name and
    ''' Heating_Temperature are read on every path. The scheme name is used only when the add-on has
    ''' water-temperature controls. With a heating temperature and outside drawing-only mode the
    ''' label is "Name (temperature with units) Scheme". Otherwise it is "Name - Scheme", or just
    ''' the name when the scheme name is empty.
    ''' </summary>
    Protected Overridable Function GetWaterTemperatureNodeText(ByVal wt As MLWaterTemperature) As String
        Dim schemeName As String
        If Not wt Is Nothing And LoopCADAddOnBase.Instance.HasWaterTempControls Then
            schemeName = wt.ControlSchemeSettings.SchemeName
        Else
            schemeName = String.Empty
        End If

        Dim text As String
        If Not wt.Heating_Temperature Is Nothing And Not (m_materialsListProject.Settings.DrawingOnly) Then
            text = wt.Name & " (" & LoopCADAddOnBase.UnitTemplates.TemperatureTemplate.ValueUnitsText(wt.Heating_Temperature) & ") " & schemeName

        Else
            If schemeName <> String.Empty Then
                text = wt.Name & " - " & schemeName

            Else
                text = wt.Name
            End If
        End If

        Return text
    End Function

#Region "Draggable Nodes/Manifolds 2"

#End Region
    ''' <summary>
    ''' Rebuilds the grid and then fills in its texts. A fresh materials project is created,
    ''' CleanupGridColumns recreates all columns and nodes from it, and the loops below set labels,
    ''' icons and cell texts from each node's Tag. BeginUpdate and EndUpdate bracket the work so the
    ''' tree is redrawn only once.
    ''' </summary>
    Public Overridable Sub RefreshView() Implements Belderio.CAD.Application.IViewInterface.RefreshView
        m_materialsListProject = MaterialsProjectCreator.CreateMaterialsProject(Belderio.CAD.Application.App.AW.CurrentDocument, LoopCADAddOnBase.RadiantProvider)

        If Not Me.CircuitTree.Nodes Is Nothing Then
            Dim createdDropLocationView As Boolean = False

            CircuitTree.BeginUpdate()
            CleanupGridColumns()
            ' Gate for the circuit head loss, required temperature, load and ΔT values; while it
            ' is False those cells show "?" instead of a number.
            Dim pressureKnown As Boolean = True

            ' Read once for the whole pass. It replaces a circuit's required temperature, ΔT and
            ' flow with "?".
            Dim drawingOnly As Boolean = App.AW.CurrentDocument.DesignSettings.DrawingOnly
            For Each wtNode As Node In CircuitTree.Nodes

                Dim wt As MLWaterTemperature = wtNode.Tag
                wtNode.Text = GetWaterTemperatureNodeText(wt)

                For Each cell As Cell In wtNode.Cells
                    cell.Text = GetWTCellText(cell, wt)
                Next

                ' A water temperature that has manifolds loses any placeholder child. One with no
                ' children gets a disabled, untagged "<Drag manifolds here>" node, so the empty
                ' group stays visible as a drop target.
                If wt.Manifolds.Count > 0 Then
                    RemoveDraggableNodes(wtNode)
                ElseIf wtNode.Nodes.Count = 0 Then
                    Dim ghostNode As New Node
                    ghostNode.Enabled = False
                    ghostNode.Text = "<Drag manifolds here>"
                    wtNode.Nodes.Add(ghostNode)
                    wtNode.Expand()
                End If
                For Each manNode As Node In wtNode.Nodes
                    ' Untagged placeholder children give Nothing here and are skipped.
                    Dim manifold As MLManifold = manNode.Tag
                    If Not manifold Is Nothing Then
                        manNode.Text = GetManifoldNodeText(manifold)

                        If manifold.ManifoldSettings.HasWaterTempControl Then
                            manNode.Image = Belderio.LoopCAD.ToolIcons.ManifoldWithTemp
                        Else
                            manNode.Image = Belderio.LoopCAD.ToolIcons.NoneSpecManifold
                        End If

                        ' This loop also reaches the node's unnamed cell, which
                        ' GetManifoldCellText fills with the label plus the circuit-count summary.
                        For Each cell As Cell In manNode.Cells
                            cell.Text = GetManifoldCellText(cell, manifold)
                        Next

                        ' Each circuit row's icon shows whether the circuit has an actuator. Every
                        ' cell is then filled according to its Name, and a value that is Nothing
                        ' gives an empty text.
                        For Each circNode As Node In manNode.Nodes
                            Dim circuit As MLCircuit = circNode.Tag
                            If circuit.HasActuator Then
                                circNode.Cells(0).Images.Image = Belderio.LoopCAD.ToolIcons.loopsact
                            Else
                                circNode.Cells(0).Images.Image = Belderio.LoopCAD.ToolIcons.loops
                            End If
                            For Each cell As Cell In circNode.Cells
                                Select Case cell.Name
                                    Case "TubeTypeNameCell"
                                        If circuit.TubeType Is Nothing Then
                                            cell.Text = ""
                                        Else
                                            cell.Text = circuit.TubeType.Text
                                        End If
                                    Case "LengthCell"
                                        If circuit.Length Is Nothing Then
                                            cell.Text = ""
                                        Else
                                            cell.Text = LoopCADAddOnBase.MeasureInputTemplates.CircuitLengthTemplate.ValueText(circuit.Length)
                                        End If
                                    Case "HeadlossCell"
                                        If circuit.HeadLoss Is Nothing Then
                                            cell.Text = ""
                                        Else
                                            If pressureKnown Then

                                                cell.Text = LoopCADAddOnBase.MeasureInputTemplates.PressureTemplate.ValueText(circuit.HeadLoss)
                                            Else
                                                cell.Text = "?"
                                            End If
                                        End If
                                    Case "ReqWaterTempCell"
                                        If circuit.Heating_RequiredTemp Is Nothing Then
                                            cell.Text = ""
                                        Else
                                            If pressureKnown And Not drawingOnly Then

                                                cell.Text = LoopCADAddOnBase.MeasureInputTemplates.WaterTemperatureTemplate.ValueText(circuit.Heating_RequiredTemp)
                                            Else
                                                cell.Text = "?"
                                            End If
                                        End If
                                    Case "TotalLoadCell"
                                        If circuit.Heating_Load Is Nothing Then
                                            cell.Text = ""
                                        Else
                                            If pressureKnown Then

                                                cell.Text = LoopCADAddOnBase.MeasureInputTemplates.HeatLossTemplate.ValueText(circuit.Heating_Load)
                                            Else
                                                cell.Text = "?"
                                            End If
                                        End If
                                    ' The cell is blank when the design ΔT is Nothing; otherwise
                                    ' the actual ΔT is formatted.
                                    Case "DeltaTCell"
                                        If circuit.Heating_DesignDeltaT Is Nothing Then
                                            cell.Text = ""
                                        Else
                                            If pressureKnown And Not drawingOnly Then
                                                cell.Text = LoopCADAddOnBase.MeasureInputTemplates.DesignDeltaTUnitTemplate.ValueText(circuit.Heating_ActualDeltaT)
                                            Else
                                                cell.Text = "?"
                                            End If
                                        End If
                                    ' Flow is hidden only by drawing-only mode, not by
                                    ' pressureKnown.
                                    Case "FlowrateCell"
                                        If circuit.FlowRate Is Nothing Then
                                            cell.Text = ""
                                        Else
                                            If Not drawingOnly Then
                                                cell.Text = LoopCADAddOnBase.MeasureInputTemplates.CircuitFlowTemplate.ValueText(circuit.FlowRate)
                                            Else
                                                cell.Text = "?"
                                            End If
                                        End If
                                    Case "CircuitNumberCell"
                                        cell.Text = circuit.Name
                                    Case "ZoneNameCell"
                                        If circuit.Zone Is Nothing Then
                                            cell.Text = ""
                                        Else
                                            cell.Text = circuit.Zone.Name
                                        End If

                                    Case "RoomServedCell"
                                        cell.Text = circuit.RoomsServed
                                End Select
                            Next
                        Next
                    End If
                Next
            Next
            CircuitTree.EndUpdate()
        End If
    End Sub

    ''' <summary>
    ''' Manifold label: the name alone, plus the required temperature in parentheses when the
    ''' manifold has its own water-temperature control and the project is not drawing-only.
    ''' </summary>
    Private Function GetManifoldNodeText(ByVal mlmanifold As MLManifold) As String
        Dim nodeText As String = mlmanifold.Name
        If Not m_materialsListProject.Settings.DrawingOnly AndAlso mlmanifold.ManifoldSettings.HasWaterTempControl Then
            nodeText &= " (" & LoopCADAddOnBase.UnitTemplates.TemperatureTemplate.ValueUnitsText(mlmanifold.Heating_RequiredTemp) & ")"
        End If
        Return nodeText
    End Function

    ''' <summary>
    ''' Every water temperature gets the same icon here; the method is overridable so a derived page
    ''' can vary the icon per water temperature.
    ''' </summary>
    Protected Overridable Function WaterTempImage(ByVal wt As MLWaterTemperature) As System.Drawing.Image
        Return ToolIcons.WaterSource
    End Function


    ''' <summary>
    ''' Recalculates the radiant data of a segmented document. It does nothing when no document is
    ''' open or the document is of another type. With resetMaterials, the document and its quotation
    ''' are marked dirty before the calculation runs. Me.Refresh only repaints the control, so
    ''' callers follow with RefreshView to rebuild the grid.
    ''' </summary>
    Public Sub UpdateCalcs(resetMaterials As Boolean)
        If Not Belderio.CAD.Application.App.AW.CurrentDocument Is Nothing Then
            If Belderio.CAD.Application.App.AW.CurrentDocument.DocumentType = DocumentType.Segmented Then

                Dim calcs As New QuickDesignRadiantCalcs

                'update circuit lengths and tubetypes
                'update the circuit paths
                If resetMaterials = True Then
                    App.AW.CurrentDocument.IsDirty = True
                    Belderio.CAD.Application.App.ApplicationWorkspace.CurrentDocument.Quotation.IsDirty = True
                End If
                calcs.UpdateRadiantCalcs(Belderio.CAD.Application.App.AW.CurrentDocument)

                Me.Refresh()


            End If
        End If
    End Sub
    ''' <summary>
    ''' Rebuilds the whole grid, not just the columns. It clears nodes and columns and inserts ten
    ''' columns whose headers take unit symbols from the current templates. It then adds one row per
    ''' water temperature of m_materialsListProject, with the manifolds sorted by name under it and
    ''' their circuits sorted by number under each manifold. Each row's Tag holds its materials
    ''' object, which RefreshView and the drag, drop and menu handlers rely on.
    ''' </summary>
    Private Sub CleanupGridColumns()
        CircuitTree.Nodes.Clear()
        CircuitTree.Columns.Clear()

        Dim circuitColumn As New ColumnHeader("Circuit #")
        circuitColumn.Width.Relative = 16
        circuitColumn.Width.Absolute = 0

        Dim lengthColumn As New ColumnHeader("Length (" & LoopCADAddOnBase.MeasureInputTemplates.CircuitLengthTemplate.Unit.UnitSymbol & ")")
        lengthColumn.Width.Relative = 6
        lengthColumn.Width.Absolute = 0

        Dim tubeTypeColumn As New ColumnHeader("Tube Type")
        tubeTypeColumn.Width.Relative = 11
        tubeTypeColumn.Width.Absolute = 0


        Dim flowrateColumn As New ColumnHeader("Flow Rate (" & LoopCADAddOnBase.MeasureInputTemplates.CircuitFlowTemplate.Unit.UnitSymbol & ")")
        flowrateColumn.Width.Relative = 8
        flowrateColumn.Width.Absolute = 0

        Dim velocityColumn As New ColumnHeader("Velocity (" & LoopCADAddOnBase.MeasureInputTemplates.CircuitVelocityTemplate.Unit.UnitSymbol & ")")
        velocityColumn.Width.Relative = 8
        velocityColumn.Width.Absolute = 0

        Dim headlossColumn As New ColumnHeader("Head Loss (" & LoopCADAddOnBase.MeasureInputTemplates.PressureTemplate.Unit.UnitSymbol & ")")
        headlossColumn.Width.Relative = 7
        headlossColumn.Width.Absolute = 0

        Dim reqWatTemColumn As New ColumnHeader("Req. Water Temp (" & LoopCADAddOnBase.UnitTemplates.TemperatureTemplate.Unit.UnitSymbol & ")")
        reqWatTemColumn.Width.Relative = 10
        reqWatTemColumn.Width.Absolute = 0

        Dim deltaTColumn As New ColumnHeader("ΔT (" & LoopCADAddOnBase.UnitTemplates.TemperatureDiffTemplate.Unit.UnitSymbol & ")")
        deltaTColumn.Width.Relative = 6
        deltaTColumn.Width.Absolute = 0

        Dim totalLoadColumn As New ColumnHeader("Total Load (" & LoopCADAddOnBase.MeasureInputTemplates.HeatLossTemplate.Unit.UnitSymbol & ")")
        totalLoadColumn.Width.Relative = 9
        totalLoadColumn.Width.Absolute = 0

        Dim zoneserved As New ColumnHeader("Zone Name")
        zoneserved.Width.Relative = 13
        zoneserved.Width.Absolute = 0

        Dim roomserved As New ColumnHeader("Room Served")
        roomserved.Width.Relative = 13
        roomserved.Width.Absolute = 0
        ' The relative widths of the ten inserted columns add up to 16+6+11+8+7+10+6+9+13+13 = 99.
        ' The insert order fixes the column positions, and circuit cells are inserted at the same
        ' positions 0 to 9 so each value lands under its header.
        CircuitTree.Columns.Insert(0, circuitColumn)

        CircuitTree.Columns.Insert(1, lengthColumn)

        CircuitTree.Columns.Insert(2, tubeTypeColumn)

        CircuitTree.Columns.Insert(3, flowrateColumn)

        CircuitTree.Columns.Insert(4, headlossColumn)
        CircuitTree.Columns.Insert(5, reqWatTemColumn)

        CircuitTree.Columns.Insert(6, deltaTColumn)
        CircuitTree.Columns.Insert(7, totalLoadColumn)
        CircuitTree.Columns.Insert(8, zoneserved)
        CircuitTree.Columns.Insert(9, roomserved)


        CircuitTree.GridColumnLines = False

        ' Water-temperature and manifold rows get seven named cells, Length through Total Load,
        ' after the node's own cell, so they line up with columns 1 to 7. The Zone and Room
        ' columns stay empty for these rows.
        For Each wt As MLWaterTemperature In m_materialsListProject.WaterTemperatures
            Dim wtNode As New Node
            wtNode.Text = GetWaterTemperatureNodeText(wt)
            wtNode.Image = WaterTempImage(wt)
            wtNode.Tag = wt
            AddGridColumnCell(wtNode, "LengthCell")
            AddGridColumnCell(wtNode, "TubeTypeNameCell")
            AddGridColumnCell(wtNode, "FlowrateCell")
            AddGridColumnCell(wtNode, "HeadlossCell")
            AddGridColumnCell(wtNode, "ReqWaterTempCell")
            AddGridColumnCell(wtNode, "DeltaTCell")
            AddGridColumnCell(wtNode, "TotalLoadCell")
            CircuitTree.Nodes.Add(wtNode)
            ' Water-temperature rows cannot be dragged; manifold rows can, and circuit rows
            ' cannot.
            wtNode.DragDropEnabled = False
            ' Sorts the project's manifold collection in place before the rows are added, so
            ' manifolds appear in name order.
            wt.Manifolds.SortByName()

            For Each man As MLManifold In wt.Manifolds
                Dim manNode As New Node
                manNode.Text = GetManifoldNodeText(man)
                manNode.DragDropEnabled = True
                manNode.Expand()
                manNode.ExpandAll()
                manNode.FullRowBackground = True
                If man.ManifoldSettings.HasWaterTempControl Then
                    manNode.Image = Belderio.LoopCAD.ToolIcons.ManifoldWithTemp
                Else
                    manNode.Image = Belderio.LoopCAD.ToolIcons.NoneSpecManifold
                End If
                AddGridColumnCell(manNode, "LengthCell")
                AddGridColumnCell(manNode, "TubeTypeNameCell")
                AddGridColumnCell(manNode, "FlowrateCell")
                AddGridColumnCell(manNode, "HeadlossCell")
                AddGridColumnCell(manNode, "ReqWaterTempCell")
                AddGridColumnCell(manNode, "DeltaTCell")
                AddGridColumnCell(manNode, "TotalLoadCell")
                wtNode.Nodes.Add(manNode)
                manNode.Style = New DevComponents.DotNetBar.ElementStyle
                manNode.Style.BackColor = Color.WhiteSmoke
                manNode.FullRowBackground = True

                Dim circuits As MLCircuitCollection = man.Circuits
                ' Circuits are sorted in place by number, which sets the row order under each
                ' manifold.
                circuits.SortByNumber()
                manNode.Tag = man

                For Each circuit As MLCircuit In circuits
                    Dim circNode As New Node
                    circNode.DragDropEnabled = False

                    Dim numberCell As New Cell("")
                    numberCell.Name = "CircuitNumberCell"
                    Dim lengthCell As New Cell("")
                    lengthCell.Name = "LengthCell"
                    Dim tubeTypeCell As New Cell("")
                    tubeTypeCell.Name = "TubeTypeNameCell"
                    Dim flowrateCell As New Cell("")
                    flowrateCell.Name = "FlowrateCell"
                    Dim headlossCell As New Cell("")
                    headlossCell.Name = "HeadlossCell"
                    Dim reqWaterTempCell As New Cell("")
                    reqWaterTempCell.Name = "ReqWaterTempCell"
                    Dim deltaTCell As New Cell("")
                    deltaTCell.Name = "DeltaTCell"
                    Dim totalLoadCell As New Cell("")
                    totalLoadCell.Name = "TotalLoadCell"
                    Dim zoneNameCell As New Cell("")
                    zoneNameCell.Name = "ZoneNameCell"
                    Dim roomServedCell As New Cell("")
                    roomServedCell.Name = "RoomServedCell"

                    If circuit.HasActuator Then
                        numberCell.Images.Image = Belderio.LoopCAD.ToolIcons.loopsact
                    Else
                        numberCell.Images.Image = Belderio.LoopCAD.ToolIcons.loops
                    End If

                    circNode.Cells.Insert(0, numberCell)
                    circNode.Cells.Insert(1, lengthCell)
                    circNode.Cells.Insert(2, tubeTypeCell)
                    circNode.Cells.Insert(3, flowrateCell)
                    circNode.Cells.Insert(4, headlossCell)
                    circNode.Cells.Insert(5, reqWaterTempCell)
                    circNode.Cells.Insert(6, deltaTCell)
                    circNode.Cells.Insert(7, totalLoadCell)
                    circNode.Cells.Insert(8, zoneNameCell)
                    circNode.Cells.Insert(9, roomServedCell)
                    circNode.Expand()
                    circNode.ExpandAll()
                    manNode.Nodes.Add(circNode)
                    circNode.Tag = circuit
                Next
            Next

            wtNode.Expand()
            wtNode.ExpandAll()
        Next
    End Sub
    ''' <summary>
    ''' Adds an empty cell whose Name is the key the cell-text methods switch on.
    ''' </summary>
    Private Sub AddGridColumnCell(ByVal node As Node, ByVal name As String)
        Dim cellLength As New Cell("")
        cellLength.Name = name
        node.Cells.Add(cellLength)

    End Sub
    ''' <summary>
    ''' Entry point used by ShowStep and the control-scheme button. It creates the materials project
    ''' and hands off to RefreshView, which rebuilds the grid.
    ''' </summary>
    Private Sub ProcessCircuits()
        m_materialsListProject = MaterialsProjectCreator.CreateMaterialsProject(Belderio.CAD.Application.App.AW.CurrentDocument, LoopCADAddOnBase.RadiantProvider)
        RefreshView()
    End Sub
    Public ReadOnly Property ID() As String Implements Belderio.CAD.Application.IViewInterface.ID
        Get
            Return "MANIFOLDS_SS"
        End Get
    End Property
    ''' <summary>
    ''' The view is visible only while a document is open and that document is segmented, the same
    ''' test UpdateCalcs applies.
    ''' </summary>
    Public ReadOnly Property IsVisible() As Boolean Implements Belderio.CAD.Application.IViewInterface.IsVisible
        Get
            If Not Belderio.CAD.Application.App.AW.CurrentDocument Is Nothing Then
                If Belderio.CAD.Application.App.AW.CurrentDocument.DocumentType = DocumentType.Segmented Then
                    Return True
                Else
                    Return False
                End If
            Else
                Return False
            End If

        End Get
    End Property

    ''' <summary>
    ''' Runs after a node is dropped. On a water-temperature parent, a dropped manifold is moved by
    ''' writing the target's WaterTempID onto the manifold's QuickDesignManifold. Water temperatures
    ''' are then locked, calculations rerun with materials reset, and the grid is rebuilt. Drops on
    ''' any other parent are cancelled. Example: dragging manifold M from "WT A" to "WT B" sets M's
    ''' WaterTempID to WT B's ID.
    ''' </summary>
    Private Sub CircuitTree_AfterNodeDrop(ByVal sender As Object, ByVal e As DevComponents.AdvTree.TreeDragDropEventArgs) Handles CircuitTree.AfterNodeDrop
        If TypeOf e.NewParentNode.Tag Is MLWaterTemperature Then
            'dropped onto a water temp, 
            Dim wt As MLWaterTemperature = e.NewParentNode.Tag

            Dim childNode As Node = e.Node
            Dim man As MLManifold
            If TypeOf childNode.Tag Is MLManifold Then
                man = childNode.Tag
                ' The move is stored on the QuickDesign objects behind the materials rows, not on
                ' the rows themselves; the rebuild below makes it visible.
                Dim qdMan As QuickDesignManifold = man.SourceObject
                Dim qdWT As QuickDesignWaterTemp = wt.SourceObject
                qdMan.WaterTempID = qdWT.WaterTempID
                ' Marks water temperatures as user-locked; ResetWaterTempsButtom_Click is the
                ' handler that sets this back to False.
                Belderio.CAD.Application.App.AW.CurrentDocument.QuickDesignSettings.WaterTempsLocked = True
                UpdateCalcs(True)
                RefreshView()
            End If
        Else
            e.Cancel = True
        End If


    End Sub

    ''' <summary>
    ''' Edits the control scheme of the selected water temperature only. Nothing happens unless a
    ''' water-temperature row is selected, the dialog returns a Selection, and IsEqualTo finds that
    ''' Selection different from the current settings. An unchanged choice therefore triggers no
    ''' recalculation.
    ''' </summary>
    Private Sub EditSelectedWaterTempControls()
        If Not CircuitTree.SelectedNode Is Nothing AndAlso TypeOf CircuitTree.SelectedNode.Tag Is MLWaterTemperature Then
            Dim wt As MLWaterTemperature = CircuitTree.SelectedNode.Tag
            Dim wtcss = LoopCADAddOnBase.Instance.SelectWaterTempControlScheme(wt.ControlSchemeSettings, App.AW.CurrentDocument)
            If Not wtcss Is Nothing Then
                If Not wtcss.Selection Is Nothing Then
                    Dim qdWT As QuickDesignWaterTemp = wt.SourceObject
                    If qdWT.Settings.IsEqualTo(wtcss.Selection) = False Then
                        qdWT.Settings = wtcss.Selection
                        App.AW.CurrentDocument.QuickDesignSettings.WaterTempsLocked = True
                        UpdateCalcs(True)
                        RefreshView()
                    End If
                End If
            End If
        End If
    End Sub


    ''' <summary>
    ''' Removes the selected water temperature from the document's QuickDesign settings, but only
    ''' when it has no manifolds. The check repeats here even though the menu offers Delete only for
    ''' empty water temperatures.
    ''' </summary>
    Private Sub DeleteSelectedWaterTemp()
        If Not CircuitTree.SelectedNode Is Nothing AndAlso TypeOf CircuitTree.SelectedNode.Tag Is MLWaterTemperature Then
            Dim wt As MLWaterTemperature = CircuitTree.SelectedNode.Tag
            If wt.Manifolds.Count = 0 Then
                Dim qdWT As QuickDesignWaterTemp = wt.SourceObject
                App.AW.CurrentDocument.QuickDesignSettings.WaterTemps.Remove(qdWT)
                UpdateCalcs(True)
                RefreshView()
            End If
        End If
    End Sub
    ''' <summary>
    ''' Acts on right-clicks only. A water-temperature row gets "Delete" when it is empty and
    ''' "Properties..." when the add-on has water-temperature controls, and the popup opens only if
    ''' at least one item was added. A manifold row gets the two SS property commands when its
    ''' source object is a QuickDesignManifold. Other rows get no menu.
    ''' </summary>
    Private Sub CircuitTree_NodeClick(ByVal sender As Object, ByVal e As DevComponents.AdvTree.TreeNodeMouseEventArgs) Handles CircuitTree.NodeClick
        If e.Button = Windows.Forms.MouseButtons.Right Then
            If Not e.Node Is Nothing Then
                If Not e.Node.Tag Is Nothing Then
                    If TypeOf e.Node.Tag Is MLWaterTemperature Then
                        Dim wt As MLWaterTemperature = e.Node.Tag
                        Dim menu As New MenuItemCollection
                        If wt.Manifolds.Count = 0 Then
                            menu.Add(New CommandRouter("Delete", AddressOf DeleteSelectedWaterTemp))

                        End If
                        If LoopCADAddOnBase.Instance.HasWaterTempControls Then
                            menu.AddSeparator()
                            menu.Add(New CommandRouter("Properties...", AddressOf EditSelectedWaterTempControls))
                        End If
                        If menu.Count > 0 Then
                            App.AW.ShowPopup(menu, Cursor.Position, DevComponents.DotNetBar.ePopupSide.Default)
                        End If
                    ElseIf TypeOf e.Node.Tag Is MLManifold Then
                        Dim man As MLManifold = e.Node.Tag
                        Dim menu As New MenuItemCollection
                        Dim qdMan As QuickDesignManifold = man.SourceObject
                        If Not qdMan Is Nothing Then
                            menu.Add(New ShowSSManifoldPropertiesCommand(qdMan, App.AW.CurrentDocument))
                            menu.Add(New ShowSSSupplyReturnPropertiesCommand(qdMan, App.AW.CurrentDocument))
                            App.AW.ShowPopup(menu, Cursor.Position, DevComponents.DotNetBar.ePopupSide.Default)
                        End If

                    ElseIf TypeOf e.Node.Tag Is Circuit Then

                    End If
                End If
            End If
        End If
    End Sub


    ''' <summary>
    ''' Runs the full calculation directly; RefreshView is not called here.
    ''' </summary>
    Private Sub UpdateCalcButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles UpdateCalcButton.Click
        LoopCADAddOnBase.RadiantCalculations.FullCalculation()
    End Sub

    ''' <summary>
    ''' Guard on the drop itself: a drop whose new parent has no Tag, or a Tag that is not a water
    ''' temperature, is cancelled. This covers dropping into a manifold, a circuit or an untagged
    ''' placeholder.
    ''' </summary>
    Private Sub CircuitTree_BeforeNodeDrop(sender As Object, e As TreeDragDropEventArgs) Handles CircuitTree.BeforeNodeDrop

        If e.NewParentNode.Tag Is Nothing OrElse _
                TypeOf e.NewParentNode.Tag IsNot MLWaterTemperature Then
            'Cancel move
            e.Cancel = True
        End If


    End Sub

    Private Sub CircuitTree_NodeDragStart(sender As Object, e As EventArgs) Handles CircuitTree.NodeDragStart
    End Sub

    ''' <summary>
    ''' Drives the drag feedback. A drop is allowed only for a manifold row held over a
    ''' water-temperature parent other than the manifold's current WaterTemperature, compared by
    ''' reference. Example: over its own water temperature no drop is shown; over another water
    ''' temperature the drop is allowed.
    ''' </summary>
    Private Sub CircuitTree_NodeDragFeedback(sender As Object, e As TreeDragFeedbackEventArgs) Handles CircuitTree.NodeDragFeedback

        Dim node As Node = e.DragNode
        If TypeOf node.Tag Is MLManifold Then
            Dim man As MLManifold = node.Tag
            If Not e.ParentNode Is Nothing Then
                If TypeOf e.ParentNode.Tag Is MLWaterTemperature Then
                    If e.ParentNode.Tag IsNot man.WaterTemperature Then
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
        Else
            e.AllowDrop = False
        End If
    End Sub
    ''' <summary>
    ''' Overridable factory for a supply named by m_WaterTempName.
    ''' </summary>
    Protected Overridable Function CreateNewWaterTemperature() As WaterTemperatureSupply
        Return New WaterTemperatureSupply(m_WaterTempName)
    End Function

    ''' <summary>
    ''' Adds a user water temperature with a fresh GUID string as its WaterTempID, locks water
    ''' temperatures and rebuilds. The new entry has no manifolds, so RefreshView shows it with the
    ''' drag placeholder and its menu offers Delete.
    ''' </summary>
    Private Sub AddTemperature(sender As Object, e As EventArgs) Handles AddTemperatureButton.Click
        Dim wt As New QuickDesignWaterTemp(App.AW.CurrentDocument)
        wt.WaterTempID = Guid.NewGuid.ToString
        wt.Name = "Water Temperature"
        App.AW.CurrentDocument.QuickDesignSettings.WaterTemps.Add(wt)
        App.AW.CurrentDocument.QuickDesignSettings.WaterTempsLocked = True
        UpdateCalcs(True)
        RefreshView()
    End Sub

    ''' <summary>
    ''' Undoes the manual settings this page makes. It unlocks water temperatures, clears the user
    ''' heating and cooling flags on every supply, and clears CustomManifoldID on every quick
    ''' circuit, which removes the manual manifold assignments. UpdateCalcs and then FullCalculation
    ''' run only after all flags are cleared; this handler does not call RefreshView.
    ''' </summary>
    Private Sub ResetWaterTempsButtom_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ResetWaterTempsButtom.Click

        App.AW.CurrentDocument.QuickDesignSettings.WaterTempsLocked = False
        'get rid of all user defined water temperatures

        'get rid of any Water Temp connections between Manifolds and Water Temps
        For Each ws As WaterTemperatureSupply In App.AW.CurrentDocument.RadiantHeatingSystem.WaterTempSupplies
            ws.IsUserHeatingTemp = False
            ws.IsUserCoolingTemp = False
        Next

        For Each c As QuickCircuit In App.AW.CurrentDocument.AllQuickDesignPanels.Circuits
            c.CustomManifoldID = String.Empty
        Next


        UpdateCalcs(True)
        LoopCADAddOnBase.RadiantCalculations.FullCalculation()

    End Sub
    ReadOnly Property HelpTopicID() As String Implements Belderio.CAD.Application.IViewInterface.HelpTopicID
        Get
            Return App.AW.RootHelpTopic + "/CAD_and_Data_Views.htm"
        End Get
    End Property


    ReadOnly Property IsEnabled() As Boolean Implements Belderio.CAD.Application.IViewInterface.IsEnabled
        Get
            Return True
        End Get
    End Property

    ''' <summary>
    ''' Forwards the text box's custom button to the overridable handler, so a derived page can
    ''' change what the button does.
    ''' </summary>
    Private Sub WaterTempButton_Click(sender As Object, e As EventArgs) Handles TempControlTextBox.ButtonCustomClick
        OnClickWaterTempControlsButton()
    End Sub


#Region "Grid Expand Collapse"
    ''' <summary>
    ''' Walks the whole tree recursively and expands or collapses only the manifold rows, together
    ''' with their descendants. Water-temperature rows keep their state, so collapsing still leaves
    ''' the list of manifolds visible.
    ''' </summary>
    Private Sub SetExpandCollapse(ByVal nodeCollection As NodeCollection, ByVal expand As Boolean)
        Dim node As Node

        For Each node In nodeCollection
            If Not node.Tag Is Nothing Then
                If TypeOf node.Tag Is MLManifold Then
                    If expand Then
                        node.ExpandAll()
                    Else
                        node.CollapseAll()
                    End If
                End If
            End If
            SetExpandCollapse(node.Nodes, expand)
        Next
    End Sub

    ''' <summary>
    ''' Expands every node in the tree, unlike the collapse link, which changes manifold rows only.
    ''' </summary>
    Private Sub ExpandAllLink_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ExpandAllLink.Click
        CircuitTree.ExpandAll()
    End Sub


    Private Sub CollapseAllLink_Click(ByVal sender As Object, ByVal e As EventArgs) Handles CollapseAllLink.Click
        SetExpandCollapse(CircuitTree.Nodes, False)
    End Sub

    ''' <summary>
    ''' Builds tab-separated text of the whole tree for the clipboard. It starts with a header line
    ''' of column titles, then adds one line per node in depth-first order: water temperature, its
    ''' manifolds, then each manifold's circuits. The header ends with CRLF and every row also
    ''' starts with one, so an empty line sits between the header and the rows.
    ''' </summary>
    Private Sub CopyGridToClipboard()
        'copy the grid to the clipboard
        Dim clibboardText As String = String.Empty
        Dim rowtext As String = String.Empty
        For Each column As ColumnHeader In CircuitTree.Columns
            If clibboardText = String.Empty Then
                clibboardText = column.Text
            Else
                clibboardText &= Chr(9) & column.Text
            End If
        Next
        clibboardText &= Chr(13) & Chr(10)

        For Each node As Node In CircuitTree.Nodes
            rowtext = String.Empty
            For Each cell As Cell In node.Cells
                If rowtext = String.Empty Then
                    rowtext &= cell.Text
                Else
                    rowtext &= Chr(9) & cell.Text
                End If
            Next
            clibboardText &= Chr(13) & Chr(10) & rowtext
            AddToClipboardRecursive(clibboardText, node)

        Next
        My.Computer.Clipboard.SetText(clibboardText)
    End Sub
    ''' <summary>
    ''' Appends each child's row and then recurses into that child, so a manifold's circuits follow
    ''' directly after the manifold line. The clipboard parameter is ByRef, so every append reaches
    ''' the caller's string.
    ''' </summary>
    Private Sub AddToClipboardRecursive(ByRef clipboard As String, ByVal parentNode As Node)
        Dim rowText As String = String.Empty
        ' Use nested looping to loop through the collection objects
        For Each node As Node In parentNode.Nodes
            rowText = String.Empty
            For Each cell As Cell In node.Cells
                If rowText = String.Empty Then
                    rowText &= cell.Text
                Else
                    rowText &= Chr(9) & cell.Text
                End If
            Next

            clipboard &= Chr(13) & Chr(10) & rowText
            AddToClipboardRecursive(clipboard, node)
        Next node
    End Sub

    Private Sub CopyToCliboardLabelX_Click(sender As Object, e As EventArgs) Handles CopyToCliboardLabelX.Click
        CopyGridToClipboard()
    End Sub
#End Region

    ''' <summary>
    ''' The dialog edits clones of the circuits. Only on OK are the CustomManifoldID values copied
    ''' back, matched by ID string; circuits missing from the live collection are skipped. Any
    ''' exception ends the handler and is reported in a message box.
    ''' </summary>
    Private Sub AssignManifoldsButton_Click(sender As Object, e As EventArgs) Handles AssignManifoldsButton.Click
        Try


            'create a dialog where we will have all circuits in the document, circuits will be in a treeview structure grouped by water temps and
            'manifolds. Also radio button if the circuit should be assigned to existing manifold or manual manifold.
            Using manassignmentdlg As New SSModeCircuitAssignmentDialog

            Dim iDs As New List(Of String)

            'create a copy of the quickcircuit collection (to be used in calculations)
            Dim newQuickCircuitCollection As New QuickCircuitsCollection
            iDs = App.AW.CurrentDocument.AllQuickDesignPanels.ManifoldIDs
            For Each oldcircuit As QuickCircuit In App.AW.CurrentDocument.AllQuickDesignPanels.Circuits
                newQuickCircuitCollection.Add(oldcircuit.Clone)
            Next
            'Open the dialog

            Dim managerLocationID As String = String.Empty
            ' Picks the manifold location the dialog starts from. A selected circuit gives its own
            ' ManifoldLocationID, and a selected manifold gives that of its first circuit. With no
            ' selection, a water-temperature row or a manifold without circuits, the ID stays
            ' empty. Any error here is swallowed, so the dialog still opens with an empty ID.
            Try
                Dim manifoldnode As Node = CircuitTree.SelectedNode
                If Not manifoldnode Is Nothing Then
                    If TypeOf manifoldnode.Tag Is MLCircuit Then
                        Dim circuit As MLCircuit = manifoldnode.Tag
                        Dim qdc As QuickCircuit = circuit.SourceObject
                        managerLocationID = qdc.ManifoldLocationID

                    ElseIf TypeOf manifoldnode.Tag Is MLManifold Then
                        Dim manifold As MLManifold = manifoldnode.Tag
                        If manifold.Circuits.Count > 0 Then
                            Dim circuit As MLCircuit = manifold.Circuits(0)
                            Dim qdc As QuickCircuit = circuit.SourceObject
                            managerLocationID = qdc.ManifoldLocationID
                        End If

                    End If
                End If
            Catch ex As Exception

            End Try

            manassignmentdlg.Init(iDs, newQuickCircuitCollection, managerLocationID, App.AW.CurrentDocument)
            If manassignmentdlg.ShowDialog = Windows.Forms.DialogResult.OK Then
                For Each circuit As QuickCircuit In newQuickCircuitCollection
                    If App.AW.CurrentDocument.AllQuickDesignPanels.Circuits.Contains(circuit.ID.ToString) Then
                        App.AW.CurrentDocument.AllQuickDesignPanels.Circuits(circuit.ID.ToString).CustomManifoldID = circuit.CustomManifoldID
                    End If
                Next
                ' After the copy-back, the document and quotation are flagged dirty before the
                ' full calculation runs.
                App.AW.CurrentDocument.IsDirty = True
                App.ApplicationWorkspace.CurrentDocument.Quotation.IsDirty = True
                LoopCADAddOnBase.RadiantCalculations.FullCalculation()
            End If
            End Using

        Catch ex As Exception
            System.Windows.Forms.MessageBox.Show("Manifold assignments could not be applied: " & ex.Message, "Assign Manifolds", System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Warning)
        End Try
    End Sub


End Class
