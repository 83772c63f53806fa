' Shows one step of a step-by-step view as a multi-column tree with three levels: water
' temperature supplies, the manifolds each supply feeds, and the circuits of each manifold (or
' per-circuit rows of quick-design panels). RebuildTree clears the tree and builds nodes and
' columns. RefreshView calls it only when ReorderEnabled finds the tree no longer matches the
' document, and otherwise refills the text of the existing nodes. Dragging a manifold onto another
' supply node reassigns it in the document inside a transaction and then refreshes. Buttons,
' context menus and links add, delete or reset supplies, pick a control scheme, recalculate,
' expand or collapse, and copy the tree as tab-separated text. m_FluidOverridePresent and
' m_MatProject are caches that RefreshView resets and the text builders read.
Imports Belderio.CAD.Application
Imports Belderio.CAD.Document
Imports Belderio.Library
Imports Belderio.CAD.Document.DrawingEntities
Imports Belderio.LoopCAD.Materials
Imports Belderio.Radiant.GenericMaterials

''' <summary>
''' The host drives the view through the IViewInterface members: ShowStep and LeaveStep add and
''' remove the Edit menu commands, RefreshView redraws, and the private properties give the title,
''' icon, ID, help page and visibility.
''' </summary>
Public Class CircuitGridStep
    Implements IViewInterface

    Private m_EntityPropertyControl As IEntityPropertyControl

    ''' <summary>
    ''' InitializeComponent must run first because it creates CircuitTree and the other controls
    ''' that the rest of the class uses.
    ''' </summary>
    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' The commands collection holds the Edit menu entries for this step, and ShowStep and
        ' LeaveStep add and remove them as one set.
        commands.Add(New MapManifoldsToIndividualWaterTempsCommand())

    End Sub

    Public Sub HideStep() Implements IViewInterface.HideStep
        Me.Visible = False
    End Sub

    ''' <summary>
    ''' This class returns False, so the water temperature control panel stays hidden unless a
    ''' derived class overrides this property to return True.
    ''' </summary>
    Public Overridable ReadOnly Property ShowWaterTempControls() As Boolean
        Get
            Return False
        End Get
    End Property


    ''' <summary>
    ''' Lets the user pick the project's default water temperature control scheme. The result is
    ''' applied only when the picker returns a non-null selection, so a cancelled pick changes
    ''' nothing.
    ''' </summary>
    Public Overridable Sub OnClickWaterTempControlsButton()
        Dim result = LoopCADAddOnBase.Instance.SelectWaterTempControlScheme(AW.CurrentDocument.RadiantDesignDefaults.DefaultWaterTempControlSchemeSettings, AW.CurrentDocument)
        If result IsNot Nothing AndAlso result.Selection IsNot Nothing Then
            AW.BeginTransaction("Edit Temp Controls")
            ' The defaults object is pushed onto the undo stack before its scheme is overwritten,
            ' so an Undo of this transaction restores the previous scheme.
            AW.CurrentDocument.UndoManager.PushObjectToUndoStack(AW.CurrentDocument.RadiantDesignDefaults)
            AW.CurrentDocument.RadiantDesignDefaults.DefaultWaterTempControlSchemeSettings = result.Selection
            TempControlTextBox.Text = result.Selection.SchemeName
            AW.CurrentDocument.CommitTransactionNoEvents()
            ' The transaction is committed without events, so the quotation is marked dirty here
            ' and the project is recalculated by hand before the tree is rebuilt.
            AW.CurrentDocument.Quotation.IsDirty = True
            LoopCADAddOnBase.RadiantCalculations.CalculateProject()

            ' UpdateCalc rebuilds the tree from scratch and then refreshes it, so the new scheme
            ' shows in every supply and manifold row.
            UpdateCalc()
        End If
    End Sub

    Private ReadOnly Property Image As System.Drawing.Image Implements IViewInterface.Image
        Get
            Return ToolIcons.loops_step
        End Get
    End Property

    ''' <summary>
    ''' The panel is shown only when both conditions hold. Or here evaluates both sides, and either
    ''' one being False hides the panel. The scheme box is read-only and is filled only through the
    ''' picker button.
    ''' </summary>
    Public Overridable Sub ShowStep() Implements IViewInterface.ShowStep
        If Not LoopCADAddOnBase.Instance.HasWaterTempControls Or Not ShowWaterTempControls Then
            WaterTempControlPanel.Visible = False
        Else
            WaterTempControlPanel.Visible = True
            TempControlTextBox.Text = AW.CurrentDocument.RadiantDesignDefaults.DefaultWaterTempControlSchemeSettings.SchemeName
            TempControlTextBox.ReadOnly = True
            TempControlTextBox.BackColor = Drawing.Color.White
        End If

        ' Each time the step is shown, the tree is rebuilt in full rather than reconciled, so it
        ' always starts from the current document.
        UpdateCalc()
        Me.Visible = True
        ' These commands must be removed again in LeaveStep, which removes the same collection, or
        ' they would stay in the Edit menu after the user moves to another step.
        AW.MainForm.MenuSites.EditMenu.AddCommands(Me.commands)
    End Sub

    Private ReadOnly Property Title() As String Implements IViewInterface.Title
        Get
            Return "Manifolds/Circuits"
        End Get
    End Property

    ''' <summary>
    ''' Always True, so this step never keeps the user from moving on.
    ''' </summary>
    Public Overridable Function ValidateStep() As Boolean Implements IViewInterface.ValidateStep
        Return True
    End Function

    Private ReadOnly Property Control() As System.Windows.Forms.Control Implements IViewInterface.Control
        Get
            Return Me
        End Get
    End Property

    Public Overridable Sub LeaveStep() Implements IViewInterface.LeaveStep
        AW.MainForm.MenuSites.EditMenu.RemoveCommands(Me.commands)
    End Sub

    ''' <summary>
    ''' Returns a new, empty collection on each call, so this step adds no tool palettes.
    ''' </summary>
    Private ReadOnly Property ToolPalettes() As ToolPaletteCollection Implements IViewInterface.ToolPalettes
        Get
            Return New ToolPaletteCollection()
        End Get
    End Property

    ''' <summary>
    ''' Removes every child without a Tag, which in this tree means the "&lt;Drag manifolds
    ''' here&gt;" placeholder. RefreshView calls it once a supply has at least one manifold.
    ''' </summary>
    Private Sub RemoveNullTagNodes(ByVal node As DevComponents.AdvTree.Node)
        ' The children are copied into a separate list first so that nodes are removed while
        ' looping over the copy, not while enumerating node.Nodes itself.
        Dim removeList As List(Of DevComponents.AdvTree.Node) = New List(Of DevComponents.AdvTree.Node)
        For Each n As DevComponents.AdvTree.Node In node.Nodes
            removeList.Add(n)
        Next
        For Each n As DevComponents.AdvTree.Node In removeList
            If n.Tag Is Nothing Then
                node.Nodes.Remove(n)
            End If
        Next

    End Sub

    ''' <summary>
    ''' Returns True only when the existing tree still matches the document. Its supply nodes must
    ''' be the document's supplies in order, each supply node must hold the manifolds the supply
    ''' feeds (in any order, a drag keeps its place), every manifold node must sit under the node
    ''' of the supply it points to and (outside quick design) hold the manifold's circuits in order, and
    ''' the only untagged children allowed are the "&lt;Drag" placeholders. An empty tree returns
    ''' False, so RefreshView rebuilds it.
    ''' </summary>
    Private Function ReorderEnabled() As Boolean

        If (CircuitTree.Nodes.Count = 0) Then
            Return False
        End If

        ' A supply added or taken away (Add Temperature, its Undo or Redo) needs a rebuild as well.
        If Not CircuitTree.Nodes.Cast(Of DevComponents.AdvTree.Node)().Select(Function(n) n.Tag).SequenceEqual(AW.CurrentDocument.RadiantHeatingSystem.WaterTempSupplies) Then
            Return False
        End If

        For Each wtnode As DevComponents.AdvTree.Node In CircuitTree.Nodes
            ' This cast is valid because the SequenceEqual check above has already matched every
            ' top-level Tag to a supply in the document.
            Dim wt As WaterTemperatureSupply = wtnode.Tag
            Dim manifolds = wt.Manifolds
            ' A manifold placed or taken out (or its Undo or Redo) needs a rebuild too.
            If wtnode.Nodes.Cast(Of DevComponents.AdvTree.Node)().Count(Function(n) n.Tag IsNot Nothing) <> manifolds.Count Then
                Return False
            End If
            For Each manifoldNode As DevComponents.AdvTree.Node In wtnode.Nodes
                ' A child of a supply node is either a manifold node or an untagged placeholder,
                ' so a Nothing tag sends control to the placeholder check below.
                Dim man As Manifold = manifoldNode.Tag
                If man IsNot Nothing Then
                    If man.WaterTemperatureSupply IsNot wt OrElse Not manifolds.Contains(man) Then
                        Return False
                    End If
                    ' Circuits taken out or brought back (Delete, Auto Connect, their Undo or Redo) need a rebuild too.
                    If Not AW.CurrentDocument.RadiantQuickDesign AndAlso Not manifoldNode.Nodes.Cast(Of DevComponents.AdvTree.Node)().Select(Function(n) n.Tag).SequenceEqual(man.Circuits) Then
                        Return False
                    End If
                Else
                    ' Any other untagged child is unexpected, so the tree is rebuilt.
                    If Not manifoldNode.Text.Contains("<Drag") Then
                        Return False
                    End If
                End If
            Next
        Next

        Return True

    End Function

    ''' <summary>
    ''' Gets the cell text for the given cell and manifold
    ''' </summary>
    Protected Overridable Function GetManifoldCellText(ByVal cell As DevComponents.AdvTree.Cell, ByVal man As Manifold) As String


        ' For a manifold node's unnamed cell, this returns the full label with the circuit count.
        ' Named cells get the computed values, and they are blank while the design is invalid or
        ' drawing-only.
        Dim mr As ManifoldRow = New ManifoldRow(man)

        If cell.Name = "" Then
            ' The noun follows the count. With 1 circuit the text is "1 Circuit"; with 4 it is "4
            ' Circuits".
            Dim circuitCount = If(man.NumberOfCircuits = 1, man.NumberOfCircuits & " Circuit", man.NumberOfCircuits & " Circuits")

            ' The supply/return part is added only when the leader length is above zero. For
            ' example, with 4 circuits this gives "4 Circuits, S/R:" followed by the formatted
            ' length, its unit symbol, " - " and the tube type text.
            If (man.SupplyReturnInfo.Length > Units.UnitLength.Zero) Then

                Dim tt = LoopCADAddOnBase.RadiantProvider.SafeGetSRTubeType(man.SupplyReturnInfo.TubeTypeID)
                Dim leaderTemp = LoopCADAddOnBase.MeasureInputTemplates.CircuitLeaderLengthTemplate
                circuitCount &= ", S/R:" & leaderTemp.Format(man.SupplyReturnInfo.Length) & leaderTemp.Unit.Symbol & " - " & tt.Text

            End If

            ' The count goes in gray font markup after the plain manifold label, so the tree must
            ' render this text as markup.
            Return GetManifoldText(man) & " <font color='#505050'>( " & circuitCount & " )</font>"
        End If

        ' Or evaluates both sides. If the design is invalid or the document is drawing-only, every
        ' named value cell is left empty.
        If Not App.AW.CurrentDocument.RadiantHeatingSystem.IsRadiantDesignValid Or App.AW.CurrentDocument.DesignSettings.DrawingOnly Then
            Return String.Empty
        End If

        Select Case cell.Name
            Case "FlowrateCell"
                Return LoopCADAddOnBase.MeasureInputTemplates.CircuitFlowTemplate.ValueText(man.FlowRate)
            Case "HeadlossCell"
                Return LoopCADAddOnBase.MeasureInputTemplates.PressureTemplate.ValueText(man.MaxHeadloss)
            Case "ReqWaterTempCell"
                Return mr.SupplyWaterTemp_CombinedHeatingAndCooling
            Case "TotalLoadCell"
                Return mr.TotalLoad_CombinedHeatingAndCooling
            Case "DeltaTCell"
                ' The delta T value is drawn bold and blue so it stands out from the other
                ' columns.
                Return "<b><font color='#003AFF'>" & mr.DeltaT_CombinedHeatingAndCooling & "</font></b>"
            Case ""
                Return cell.Text
            Case Else
                Return String.Empty
        End Select

    End Function

    ''' <summary>
    ''' Gets the cell text for the given cell and supply
    ''' </summary>
    Protected Overridable Function GetWTCellText(ByVal cell As DevComponents.AdvTree.Cell, ByVal wt As WaterTemperatureSupply) As String

        Dim wsr As WaterSupplyRow = New WaterSupplyRow(wt)

        ' The unnamed cell of a supply node gets the full supply label. The named cells follow the
        ' same blank-when-invalid rule as the manifold cells.
        If cell.Name = "" Then
            Return GetWaterTemperatureNodeText(wt)
        End If

        If Not App.AW.CurrentDocument.RadiantHeatingSystem.IsRadiantDesignValid Or App.AW.CurrentDocument.DesignSettings.DrawingOnly Then
            Return String.Empty
        End If

        Select Case cell.Name
            Case "FlowrateCell"
                ' At supply level the flow column shows the supply's total flow, while the
                ' manifold and circuit levels show their own flow rates.
                Return LoopCADAddOnBase.MeasureInputTemplates.CircuitFlowTemplate.ValueText(wt.TotalFlow)
            Case "HeadlossCell"
                Return LoopCADAddOnBase.MeasureInputTemplates.PressureTemplate.ValueText(wt.MaxHeadloss)
            Case "ReqWaterTempCell"
                Return wsr.RequiredWaterTemp_CombinedHeatingAndCooling
            Case "TotalLoadCell"
                Return wsr.TotalLoad_CombinedHeatingAndCooling
            Case ""
                Return cell.Text
            Case Else
                Return String.Empty
        End Select

    End Function

    ''' <summary>
    ''' Builds the supply label as name, temperatures and fluid in parentheses. It is used both when
    ''' nodes are created and on every refresh.
    ''' </summary>
    Protected Overridable Function GetWaterTemperatureNodeText(ByVal wt As WaterTemperatureSupply) As String

        Dim fluidText As String
        ' A supply with its own fluid override shows that fluid. If any supply in the tree has an
        ' override, the others show their inherited fluid too, so the labels can be compared. With
        ' no overrides anywhere, no fluid is shown.
        If wt.FluidOverride IsNot Nothing Then
            fluidText = " : " & wt.FluidOverride.Name
        ElseIf m_FluidOverridePresent Then
            fluidText = " : " & wt.Fluid.Name
        Else
            fluidText = String.Empty
        End If

        ' In drawing-only documents, and for supplies with no manifolds, no temperature is known,
        ' so the label becomes "Name ( ? )" plus any fluid text.
        If wt.Document.DesignSettings.DrawingOnly Then
            Return wt.Name & " ( ? " & fluidText & ")"
        Else
            Dim manCountText As String = String.Empty
            If (wt.Manifolds.Count > 0) Then

                Dim tempText As String
                ' In a heating-only project where this supply does not cool, only the heating
                ' value is shown with no prefix. Otherwise the prefixed parts are joined, for
                ' example "Heating: x / Cooling: y", and the cooling part uses ValueUnitsText.
                If wt.Document.RadiantDesignDefaults.IsHeatingEnabled = True And Not wt.Document.RadiantDesignDefaults.IsCoolingEnabled And Not wt.IsCoolingEnabled Then
                    tempText = LoopCADAddOnBase.UnitTemplates.TemperatureTemplate.ValueText(wt.Heating_Temperature)
                Else
                    If wt.IsHeatingEnabled Then
                        tempText = "Heating: " & LoopCADAddOnBase.UnitTemplates.TemperatureTemplate.ValueText(wt.Heating_Temperature)
                    Else
                        tempText = String.Empty
                    End If
                    If wt.IsCoolingEnabled Then
                        If Not String.IsNullOrEmpty(tempText) Then
                            tempText &= " / "
                        End If
                        tempText &= "Cooling: " & LoopCADAddOnBase.UnitTemplates.TemperatureTemplate.ValueUnitsText(wt.Cooling_Temperature)
                    End If
                End If

                Return wt.Name & " (" & tempText & manCountText & fluidText & ")"
            Else
                Return wt.Name & " ( ? " & fluidText & ")"
            End If
        End If
    End Function

#Region "Rebuig Tree"

    ''' <summary>
    ''' The base name given to new supplies and used in the add and delete transaction names. It is
    ''' Protected, so derived steps can change it.
    ''' </summary>
    Protected m_WaterTempName As String = "Water Temperature"

    ''' <summary>
    ''' Set by CheckForFluidOverrides before the labels are refreshed, and read by
    ''' GetWaterTemperatureNodeText to decide whether supplies without an override still show their
    ''' fluid.
    ''' </summary>
    Protected m_FluidOverridePresent As Boolean = False

    ''' <summary>
    ''' Stops at the first supply node with a fluid override. It assumes every top-level node is
    ''' tagged with a supply, which RebuildTree and AddTemperatureButton_Click ensure.
    ''' </summary>
    Private Sub CheckForFluidOverrides()
        m_FluidOverridePresent = False
        For Each wtnode As DevComponents.AdvTree.Node In CircuitTree.Nodes
            Dim wt As WaterTemperatureSupply = wtnode.Tag
            If wt.FluidOverride IsNot Nothing Then
                m_FluidOverridePresent = True
                Return
            End If
        Next
    End Sub

    ''' <summary>
    ''' Materials project that AddQuickDesignRows builds lazily. It is shared by all manifolds in
    ''' one refresh and is cleared at the start of each RefreshView so the next one rebuilds it from
    ''' the current document.
    ''' </summary>
    Private m_MatProject As MLFramework.MaterialsListProject

    ''' <summary>
    ''' Refills all labels and cells from the document. The nodes are kept when ReorderEnabled
    ''' confirms that their structure still matches, so a manifold dragged within its supply keeps
    ''' the position it was dropped in.
    ''' </summary>
    Public Overridable Sub RefreshView() Implements IViewInterface.RefreshView

        m_MatProject = Nothing

        If CircuitTree.Nodes Is Nothing Then
            Return
        End If

        Dim manifoldIsEmpty = False

        ' The tree is rebuilt only when a supply, manifold or circuit was added, removed or moved
        ' in the document. If the structure matches, the node objects are kept and only their text
        ' changes below.
        If Not ReorderEnabled() Then
            RebuildTree()
        End If

        Dim validSystem As Boolean = App.AW.CurrentDocument.RadiantHeatingSystem.IsRadiantDesignValid
        Dim drawingOnly As Boolean = App.AW.CurrentDocument.DesignSettings.DrawingOnly

        ' This must run before the labels are refreshed, because GetWaterTemperatureNodeText reads
        ' the flag it sets.
        CheckForFluidOverrides()

        For Each wtNode As DevComponents.AdvTree.Node In CircuitTree.Nodes

            Dim wt As WaterTemperatureSupply = wtNode.Tag
            wtNode.Text = GetWaterTemperatureNodeText(wt)

            For Each cell As DevComponents.AdvTree.Cell In wtNode.Cells
                cell.Text = GetWTCellText(cell, wt)
            Next

            ' A supply with manifolds loses its placeholder. A supply that has no children at all
            ' gets a disabled "<Drag manifolds here>" node, and it is expanded so that node is
            ' visible as a drop target.
            If wt.Manifolds.Count > 0 Then
                RemoveNullTagNodes(wtNode)
            Else
                If wtNode.Nodes.Count = 0 Then
                    Dim node2 As DevComponents.AdvTree.Node = New DevComponents.AdvTree.Node()
                    node2.Enabled = False
                    node2.Text = "<Drag manifolds here>"
                    wtNode.Nodes.Add(node2)
                    wtNode.Expand()
                End If
            End If

            For Each node As DevComponents.AdvTree.Node In wtNode.Nodes
                Dim man As Manifold = node.Tag
                If man Is Nothing Then
                    Continue For
                End If
                node.Text = GetManifoldText(man)
                If man.ManifoldSettings.HasWaterTempControl Then
                    node.Image = ToolIcons.ManifoldWithTemp
                Else
                    node.Image = ToolIcons.NoneSpecManifold
                End If

                ' Cells are matched by name, not by position, so each GetManifoldCellText case
                ' fills the right column whatever the cell order.
                For Each cell As DevComponents.AdvTree.Cell In node.Cells
                    cell.Text = GetManifoldCellText(cell, man)
                Next

                ' In quick design, the children of a manifold are panel rows built by
                ' BuildQuickDesignRows, so the circuit-based code below does not apply to them.
                If man.Document.RadiantQuickDesign Then
                    AddQuickDesignRows(node)
                Else

                    For Each circuitNode As DevComponents.AdvTree.Node In node.Nodes

                        ' Outside quick design, every child of a manifold node is a circuit node
                        ' built by RebuildTree, and ReorderEnabled has checked that these tags
                        ' match man.Circuits.
                        Dim cir As Circuit = circuitNode.Tag

                        Dim row As CircuitRow = New CircuitRow(cir)

                        Dim prop = New PropertyViews.CircuitPropertyView(cir)

                        If (cir.HasActuator) Then
                            circuitNode.Cells(0).Images.Image = ToolIcons.loopsact
                        Else
                            circuitNode.Cells(0).Images.Image = ToolIcons.loops
                        End If


                        For Each c As DevComponents.AdvTree.Cell In circuitNode.Cells

                            Select Case c.Name

                                Case "TubeTypeNameCell"
                                    If (row.TubeTypeName Is Nothing) Then
                                        c.Text = ""
                                    Else
                                        c.Text = row.TubeTypeName
                                    End If
                                Case "FlowrateCell"
                                    If (row.FlowRate Is Nothing) Then
                                        c.Text = ""
                                    Else
                                        ' While the design is invalid, a value that exists is
                                        ' shown as "?" instead of stale numbers. A value that is
                                        ' Nothing is left blank.
                                        If validSystem Then
                                            c.Text = row.FlowRate
                                        Else
                                            c.Text = "?"
                                        End If
                                    End If
                                Case "HeadlossCell"
                                    If (row.Headloss Is Nothing) Then
                                        c.Text = ""
                                    Else
                                        If validSystem Then
                                            c.Text = row.Headloss
                                        Else
                                            c.Text = "?"
                                        End If
                                    End If
                                Case "ReqWaterTempCell"
                                    If (row.RequiredWaterTemp_CombinedHeatingAndCooling Is Nothing) Then
                                        c.Text = ""
                                    Else
                                        ' The temperature and delta T cells also show "?" in
                                        ' drawing-only documents. Flow, head loss and load show
                                        ' "?" only while the design is invalid.
                                        If validSystem And Not drawingOnly Then
                                            c.Text = row.RequiredWaterTemp_CombinedHeatingAndCooling
                                        Else
                                            c.Text = "?"
                                        End If
                                    End If
                                Case "DeltaTCell"
                                    If (row.DeltaT_CombinedHeatingAndCooling Is Nothing) Then
                                        c.Text = ""
                                    Else
                                        If validSystem And Not drawingOnly Then
                                            c.Text = row.DeltaT_CombinedHeatingAndCooling
                                        Else
                                            c.Text = "?"
                                        End If
                                    End If
                                Case "TotalLoadCell"
                                    If (row.TotalLoad_CombinedHeatingAndCooling Is Nothing) Then
                                        c.Text = ""
                                    Else
                                        If validSystem Then
                                            c.Text = row.TotalLoad_CombinedHeatingAndCooling
                                        Else
                                            c.Text = "?"
                                        End If
                                    End If
                                Case "ZoneNameCell"
                                    If (row.ZoneName Is Nothing) Then
                                        c.Text = ""
                                    Else
                                        c.Text = row.ZoneName
                                    End If
                                Case "CircuitNumberCell"
                                    If (row.CircuitNumber Is Nothing) Then
                                        c.Text = ""
                                    Else
                                        c.Text = "Circuit " & row.CircuitNumber
                                    End If
                                Case "RoomServedCell"
                                    If (cir.RoomsServed.Names Is Nothing) Then
                                        c.Text = ""
                                    Else
                                        c.Text = cir.RoomsServed.Names
                                    End If
                                Case "LengthCell"
                                    If (row.Length Is Nothing) Then
                                        c.Text = ""
                                    Else
                                        c.Text = row.Length
                                    End If
                                Case "ReynoldsCell"
                                    If (prop.ReynoldsNumber > 0) Then
                                        ' Reynolds numbers more than 100 below the laminar limit
                                        ' are drawn in bold red. If the limit were 2000, then 1850
                                        ' would be red and 1950 plain. Zero or negative values
                                        ' leave the cell blank.
                                        If (prop.ReynoldsNumber < LoopCADAddOnBase.RadiantCalculations.LaminarReynoldsNumber - 100) Then
                                            c.Text = "<font color='#AA0000'><b>" & prop.ReynoldsNumber & "</b></font>"
                                        Else
                                            c.Text = prop.ReynoldsNumber
                                        End If
                                    Else
                                        c.Text = ""
                                    End If
                            End Select

                        Next

                    Next
                End If

            Next

        Next

    End Sub

    ''' <summary>
    ''' The plain manifold label. In non-drawing-only documents, a manifold with a water temperature
    ''' control also shows its heating supply temperature in parentheses.
    ''' </summary>
    Private Function GetManifoldText(ByVal manifold_ As Manifold) As String

        Dim manNodeText As String = manifold_.Name
        If manifold_.Document.DesignSettings.DrawingOnly = False AndAlso manifold_.HasWaterTempControl Then
            manNodeText &= " (" & LoopCADAddOnBase.UnitTemplates.TemperatureTemplate.ValueUnitsText(manifold_.Heating_SupplyTemperature) & ")"
        End If
        Return manNodeText

    End Function

    ''' <summary>
    ''' Overridable so a derived step can give supplies a different icon. RebuildTree and the drop
    ''' handler use it for supplies that are not in error.
    ''' </summary>
    Protected Overridable Function WaterTempImage(ByVal wt As WaterTemperatureSupply) As System.Drawing.Image
        Return ToolIcons.WaterSource
    End Function

    ''' <summary>
    ''' Rebuilds the whole tree.   Old tree is cleared out.
    ''' </summary>
    Private Sub RebuildTree()

        ' The columns are cleared and recreated on every rebuild, so their unit symbols and the "
        ' [H / C]" suffix follow the current settings.
        CircuitTree.Nodes.Clear()
        CircuitTree.Columns.Clear()

        Dim designMode As String
        ' When any supply has cooling enabled, the temperature, load and delta T headers get " [H
        ' / C]", because those cells then show "heating / cooling" pairs.
        If App.AW.CurrentDocument.RadiantHeatingSystem.WaterTempSupplies.HasAnyCoolingEnabled Then
            designMode = " [H / C]"
        Else
            designMode = String.Empty
        End If

        Dim circuitColumn As DevComponents.AdvTree.ColumnHeader = New DevComponents.AdvTree.ColumnHeader("Circuit #")
        circuitColumn.Width.Relative = 24
        circuitColumn.Width.Absolute = 0

        Dim lengthColumn As DevComponents.AdvTree.ColumnHeader = New DevComponents.AdvTree.ColumnHeader("Length (" & LoopCADAddOnBase.MeasureInputTemplates.CircuitLengthTemplate.Unit.UnitSymbol & ")")
        lengthColumn.Width.Relative = 4
        lengthColumn.Width.Absolute = 0

        Dim tubeTypeColumn As DevComponents.AdvTree.ColumnHeader = New DevComponents.AdvTree.ColumnHeader("Tube Type")
        tubeTypeColumn.Width.Relative = 10
        tubeTypeColumn.Width.Absolute = 0

        Dim flowColumn As DevComponents.AdvTree.ColumnHeader = New DevComponents.AdvTree.ColumnHeader("Flow Rate (" & LoopCADAddOnBase.MeasureInputTemplates.CircuitFlowTemplate.Unit.UnitSymbol & ")")
        flowColumn.Width.Relative = 6
        flowColumn.Width.Absolute = 0

        Dim velocityColumn As DevComponents.AdvTree.ColumnHeader = New DevComponents.AdvTree.ColumnHeader("Velocity (" & LoopCADAddOnBase.MeasureInputTemplates.CircuitVelocityTemplate.Unit.UnitSymbol & ")")
        velocityColumn.Width.Relative = 6
        velocityColumn.Width.Absolute = 0

        Dim headlossColumn As DevComponents.AdvTree.ColumnHeader = New DevComponents.AdvTree.ColumnHeader("Head Loss (" & LoopCADAddOnBase.MeasureInputTemplates.PressureTemplate.Unit.UnitSymbol & ")")
        headlossColumn.Width.Relative = 6
        headlossColumn.Width.Absolute = 0

        Dim reqwatertempColumn As DevComponents.AdvTree.ColumnHeader = New DevComponents.AdvTree.ColumnHeader("Req. Water Temp (" & LoopCADAddOnBase.UnitTemplates.TemperatureTemplate.Unit.UnitSymbol & ")" & designMode)
        reqwatertempColumn.Width.Relative = 9
        reqwatertempColumn.Width.Absolute = 0

        Dim totalloadColumn As DevComponents.AdvTree.ColumnHeader = New DevComponents.AdvTree.ColumnHeader("Total Load (" & LoopCADAddOnBase.MeasureInputTemplates.HeatLossTemplate.Unit.UnitSymbol & ")" & designMode)
        totalloadColumn.Width.Relative = 9
        totalloadColumn.Width.Absolute = 0

        Dim deltatColumn As DevComponents.AdvTree.ColumnHeader = New DevComponents.AdvTree.ColumnHeader("ΔT (" & LoopCADAddOnBase.UnitTemplates.TemperatureDiffTemplate.Unit.UnitSymbol & ")" & designMode)
        deltatColumn.Width.Relative = 6
        deltatColumn.Width.Absolute = 0

        Dim zoneNameColumn As DevComponents.AdvTree.ColumnHeader = New DevComponents.AdvTree.ColumnHeader("Zone Name")
        zoneNameColumn.Width.Relative = 8
        zoneNameColumn.Width.Absolute = 0

        Dim roomServedColumn As DevComponents.AdvTree.ColumnHeader = New DevComponents.AdvTree.ColumnHeader("Room Served")
        roomServedColumn.Width.Relative = 12
        roomServedColumn.Width.Absolute = 0

        Dim reynoldsColumn As DevComponents.AdvTree.ColumnHeader = New DevComponents.AdvTree.ColumnHeader("Reynolds #")
        reynoldsColumn.Width.Relative = 12
        reynoldsColumn.Width.Absolute = 0


        ' Column order must stay in step with the cell order of every node. Circuit rows insert
        ' their 11 cells at indexes 0 to 10 in this same order, and supply and manifold nodes add
        ' their seven named cells to match columns 1 to 7.
        Me.CircuitTree.Columns.Insert(0, circuitColumn)
        Me.CircuitTree.Columns.Insert(1, lengthColumn)
        Me.CircuitTree.Columns.Insert(2, tubeTypeColumn)
        Me.CircuitTree.Columns.Insert(3, flowColumn)
        Me.CircuitTree.Columns.Insert(4, headlossColumn)
        Me.CircuitTree.Columns.Insert(5, reqwatertempColumn)
        Me.CircuitTree.Columns.Insert(6, deltatColumn)
        Me.CircuitTree.Columns.Insert(7, totalloadColumn)
        Me.CircuitTree.Columns.Insert(8, zoneNameColumn)
        Me.CircuitTree.Columns.Insert(9, roomServedColumn)
        Me.CircuitTree.Columns.Insert(10, reynoldsColumn)

        CircuitTree.GridColumnLines = False

        ' Each supply becomes a top-level node in document order. ReorderEnabled later relies on
        ' this order when it compares node tags with WaterTempSupplies.
        For Each wt As WaterTemperatureSupply In App.AW.CurrentDocument.RadiantHeatingSystem.WaterTempSupplies

            Dim wtnode As DevComponents.AdvTree.Node = New DevComponents.AdvTree.Node()
            wtnode.Text = GetWaterTemperatureNodeText(wt)
            wtnode.Image = WaterTempImage(wt)
            ' A supply that feeds both heating and cooling manifolds gets the error icon and an
            ' explanatory tooltip. The drop handler applies the same rule after a drag.
            If wt.Manifolds.HasMixedHeatingAndCooling Then
                wtnode.Image = ToolIcons._error
                wtnode.Tooltip = "Error: This supply is connected to a mixture of heating and cooling rooms."
            Else
                wtnode.Tooltip = String.Empty
            End If
            wtnode.Tag = wt

            ' Supply and manifold nodes get empty named cells here, and RefreshView fills them
            ' with GetWTCellText and GetManifoldCellText.
            AddCellToTree(wtnode, "LengthCell")
            AddCellToTree(wtnode, "TubeTypeNameCell")
            AddCellToTree(wtnode, "FlowrateCell")
            AddCellToTree(wtnode, "HeadlossCell")
            AddCellToTree(wtnode, "ReqWaterTempCell")
            AddCellToTree(wtnode, "DeltaTCell")
            AddCellToTree(wtnode, "TotalLoadCell")

            CircuitTree.Nodes.Add(wtnode)
            ' Supply nodes cannot be dragged, and manifold nodes can. NodeDragFeedback further
            ' limits drops to supply nodes.
            wtnode.DragDropEnabled = False

            For Each man As Manifold In wt.Manifolds
                Dim manNode As DevComponents.AdvTree.Node = New DevComponents.AdvTree.Node()
                manNode.Text = GetManifoldText(man)
                manNode.DragDropEnabled = True
                manNode.Expand()
                manNode.ExpandAll()
                manNode.FullRowBackground = True
                If man.ManifoldSettings.HasWaterTempControl Then
                    manNode.Image = ToolIcons.ManifoldWithTemp
                Else
                    manNode.Image = ToolIcons.NoneSpecManifold
                End If
                AddCellToTree(manNode, "LengthCell")
                AddCellToTree(manNode, "TubeTypeNameCell")
                AddCellToTree(manNode, "FlowrateCell")
                AddCellToTree(manNode, "HeadlossCell")
                AddCellToTree(manNode, "ReqWaterTempCell")
                AddCellToTree(manNode, "DeltaTCell")
                AddCellToTree(manNode, "TotalLoadCell")
                wtnode.Nodes.Add(manNode)

                manNode.Style = New DevComponents.DotNetBar.ElementStyle()
                manNode.Style.BackColor = Drawing.Color.WhiteSmoke
                manNode.FullRowBackground = True
                Dim circuits As CircuitsCollection = man.Circuits
                ' The circuits are sorted before the child nodes are built, so the node order
                ' equals man.Circuits order, which ReorderEnabled compares with SequenceEqual.
                circuits.SortByNumber()

                ' The Tag must be set before BuildQuickDesignRows, which reads the manifold back
                ' from manNode.Tag.
                manNode.Tag = man

                If man.Document.RadiantQuickDesign Then
                    BuildQuickDesignRows(manNode)

                Else
                    For Each cir In circuits
                        Dim row As CircuitRow = New CircuitRow(cir)
                        Dim cNode As DevComponents.AdvTree.Node = New DevComponents.AdvTree.Node()
                        cNode.DragDropEnabled = False

                        ' Circuit rows get 11 named cells, one for each column. RefreshView fills
                        ' them by name later.
                        Dim c0 As DevComponents.AdvTree.Cell = New DevComponents.AdvTree.Cell("")
                        c0.Name = "CircuitNumberCell"
                        Dim c1 As DevComponents.AdvTree.Cell = New DevComponents.AdvTree.Cell("")
                        c1.Name = "LengthCell"
                        Dim c2 As DevComponents.AdvTree.Cell = New DevComponents.AdvTree.Cell("")
                        c2.Name = "TubeTypeNameCell"
                        Dim c3 As DevComponents.AdvTree.Cell = New DevComponents.AdvTree.Cell("")
                        c3.Name = "FlowrateCell"
                        Dim c4 As DevComponents.AdvTree.Cell = New DevComponents.AdvTree.Cell("")
                        c4.Name = "HeadlossCell"
                        Dim c5 As DevComponents.AdvTree.Cell = New DevComponents.AdvTree.Cell("")
                        c5.Name = "ReqWaterTempCell"
                        Dim c6 As DevComponents.AdvTree.Cell = New DevComponents.AdvTree.Cell("")
                        c6.Name = "DeltaTCell"
                        Dim c7 As DevComponents.AdvTree.Cell = New DevComponents.AdvTree.Cell("")
                        c7.Name = "TotalLoadCell"
                        Dim c8 As DevComponents.AdvTree.Cell = New DevComponents.AdvTree.Cell("")
                        c8.Name = "ZoneNameCell"
                        Dim c9 As DevComponents.AdvTree.Cell = New DevComponents.AdvTree.Cell("")
                        c9.Name = "RoomServedCell"
                        Dim c10 As DevComponents.AdvTree.Cell = New DevComponents.AdvTree.Cell("")
                        c10.Name = "ReynoldsCell"

                        ' The first cell's icon shows whether the circuit has an actuator.
                        ' RefreshView sets it again from cir.HasActuator.
                        If (row.Actuator) Then
                            c0.Images.Image = ToolIcons.loopsact
                        Else
                            c0.Images.Image = ToolIcons.loops

                        End If

                        cNode.Cells.Insert(0, c0)
                        cNode.Cells.Insert(1, c1)
                        cNode.Cells.Insert(2, c2)
                        cNode.Cells.Insert(3, c3)
                        cNode.Cells.Insert(4, c4)
                        cNode.Cells.Insert(5, c5)
                        cNode.Cells.Insert(6, c6)
                        cNode.Cells.Insert(7, c7)
                        cNode.Cells.Insert(8, c8)
                        cNode.Cells.Insert(9, c9)
                        cNode.Cells.Insert(10, c10)
                        cNode.Expand()
                        cNode.ExpandAll()
                        manNode.Nodes.Add(cNode)
                        cNode.Tag = cir
                    Next
                End If
            Next

            wtnode.Expand()
            wtnode.ExpandAll()

        Next


    End Sub
#End Region

    ''' <summary>
    ''' Fills the cells of quick-design panel rows under one manifold node. Each row's Tag is a
    ''' panel info, and several rows can share one panel when it has more than one circuit.
    ''' </summary>
    Private Sub AddQuickDesignRows(ByVal node As DevComponents.AdvTree.Node)
        Dim man As Manifold = node.Tag
        Dim drawingOnly As Boolean

        If man IsNot Nothing Then
            drawingOnly = man.Document.DesignSettings.DrawingOnly
        End If

        ' The materials project is built on the first call after RefreshView cleared it, and later
        ' manifolds in the same refresh reuse it.
        If m_MatProject Is Nothing Then
            m_MatProject = MaterialsProjectCreator.CreateMaterialsProject(App.AW.CurrentDocument, LoopCADAddOnBase.RadiantProvider())
        End If

        ' The matching materials manifold is looked up by the manifold ID string. If it is not
        ' found, mlman stays Nothing and no row shows an actuator.
        Dim mlman As MLFramework.MLManifold = Nothing
        If m_MatProject.ManifoldsAll.Contains(man.ID.ToString) Then
            mlman = m_MatProject.ManifoldsAll(man.ID.ToString)
        End If
        ' idx starts at 0 and counts the child rows, so the n-th row across all panels of this
        ' manifold reads the n-th circuit of the materials manifold. If the materials manifold has
        ' fewer circuits, or reading one throws, the remaining rows get no actuator icon.
        Dim idx As Integer

        For Each circuitNode As DevComponents.AdvTree.Node In node.Nodes

            Dim hasActuator As Boolean = False
            Try
                If (mlman IsNot Nothing) AndAlso (mlman.Circuits.Count > idx) Then
                    Dim ct = mlman.Circuits(idx)
                    hasActuator = ct.HasActuator
                End If
            Catch

            End Try
            idx += 1

            Dim panelInfo As IQuickDrawingDesignPanelInfo = circuitNode.Tag

            circuitNode.Cells(0).Images.Image = ToolIcons.loops

            Dim row As QuickDesignPanelRow = New QuickDesignPanelRow(panelInfo)
            For Each c As Object In circuitNode.Cells
                If hasActuator Then
                    circuitNode.Cells(0).Images.Image = ToolIcons.loopsact
                Else
                    circuitNode.Cells(0).Images.Image = ToolIcons.loops
                End If

                Select Case c.Name
                    Case "CircuitNumberCell"
                    Case "LengthCell"
                        c.Text = LoopCADAddOnBase.MeasureInputTemplates.CircuitLeaderLengthTemplate.ValueText(panelInfo.CircuitLength)
                    Case "FlowrateCell"
                        If (panelInfo.NumCircuits > 0) Then
                            ' Each row shows an equal share of the panel flow. For example, a
                            ' total of 6 over 3 circuits gives 2 per row. A panel with no circuits
                            ' shows "0" instead of dividing by zero.
                            c.Text = LoopCADAddOnBase.MeasureInputTemplates.CircuitFlowTemplate.ValueText(panelInfo.TotalFlowRate / panelInfo.NumCircuits)
                        Else
                            c.text = "0"
                        End If

                    Case "HeadlossCell"
                        c.Text = LoopCADAddOnBase.MeasureInputTemplates.PressureTemplate.ValueText(panelInfo.MaxCircuitHeadloss)
                    Case "ReqWaterTempCell"
                        If (drawingOnly) Then
                            c.Text = String.Empty
                        Else
                            c.Text = row.RequiredWaterTempText
                        End If
                    Case "DeltaTCell"
                        If (drawingOnly) Then
                            c.Text = String.Empty
                        Else
                            c.Text = row.DeltaT
                        End If
                    Case "TotalLoadCell"
                        If (drawingOnly) Then
                            c.Text = String.Empty
                        Else
                            c.Text = row.TotalLoadText
                        End If

                    Case "TubeTypeNameCell"
                        ' The tube type comes from the panel's tube type ID through
                        ' SafeGetTubeType, and its Text is written directly into the cell.
                        Dim tt = LoopCADAddOnBase.RadiantProvider.SafeGetTubeType(panelInfo.TubeTypeID)
                        c.Text = tt.Text
                    Case "ZoneNameCell"
                        ' Zone and room names are filled only when the panel info is a Room. Other
                        ' panel kinds leave these cells empty.
                        If TypeOf panelInfo Is Room Then
                            Dim rm As Room = panelInfo
                            c.text = rm.ZoneName
                        Else
                            c.Text = ""
                        End If

                    Case "RoomServedCell"
                        If TypeOf panelInfo Is Room Then
                            Dim rm As Room = panelInfo
                            c.text = rm.Name
                        Else
                            c.Text = ""
                        End If

                End Select
            Next

        Next

    End Sub

    ''' <summary>
    ''' Adds one child row per circuit of each quick-design panel of the manifold, so a panel with 3
    ''' circuits named "P" gives the rows "P-1", "P-2" and "P-3", all tagged with the same panel.
    ''' </summary>
    Private Sub BuildQuickDesignRows(ByVal manNode As DevComponents.AdvTree.Node)

        Dim man As Manifold = manNode.Tag
        For Each panelInfo As IQuickDrawingDesignPanelInfo In man.QDPanels
            ' The loop runs from 1 to NumCircuits, so a panel with zero circuits adds no rows.
            For idx As Integer = 1 To panelInfo.NumCircuits

                Dim cNode As DevComponents.AdvTree.Node = New DevComponents.AdvTree.Node()
                cNode.DragDropEnabled = False

                ' Quick-design rows get 10 cells and no ReynoldsCell, so the Reynolds column stays
                ' empty for them.
                Dim c0 As DevComponents.AdvTree.Cell = New DevComponents.AdvTree.Cell("")
                c0.Name = "CircuitNumberCell"
                c0.Text = panelInfo.Name & "-" & idx.ToString()
                Dim c1 As DevComponents.AdvTree.Cell = New DevComponents.AdvTree.Cell("")
                c1.Name = "LengthCell"
                Dim c2 As DevComponents.AdvTree.Cell = New DevComponents.AdvTree.Cell("")
                c2.Name = "TubeTypeNameCell"
                Dim c3 As DevComponents.AdvTree.Cell = New DevComponents.AdvTree.Cell("")
                c3.Name = "FlowrateCell"
                Dim c4 As DevComponents.AdvTree.Cell = New DevComponents.AdvTree.Cell("")
                c4.Name = "HeadlossCell"
                Dim c5 As DevComponents.AdvTree.Cell = New DevComponents.AdvTree.Cell("")
                c5.Name = "ReqWaterTempCell"
                Dim c6 As DevComponents.AdvTree.Cell = New DevComponents.AdvTree.Cell("")
                c6.Name = "DeltaTCell"
                Dim c7 As DevComponents.AdvTree.Cell = New DevComponents.AdvTree.Cell("")
                c7.Name = "TotalLoadCell"
                Dim c8 As DevComponents.AdvTree.Cell = New DevComponents.AdvTree.Cell("")
                c8.Name = "ZoneNameCell"
                Dim c9 As DevComponents.AdvTree.Cell = New DevComponents.AdvTree.Cell("")
                c9.Name = "RoomServedCell"

                c0.Images.Image = ToolIcons.loops

                cNode.Cells.Insert(0, c0)
                cNode.Cells.Insert(1, c1)
                cNode.Cells.Insert(2, c2)
                cNode.Cells.Insert(3, c3)
                cNode.Cells.Insert(4, c4)
                cNode.Cells.Insert(5, c5)
                cNode.Cells.Insert(6, c6)
                cNode.Cells.Insert(7, c7)
                cNode.Cells.Insert(8, c8)
                cNode.Cells.Insert(9, c9)
                cNode.Expand()
                cNode.ExpandAll()
                manNode.Nodes.Add(cNode)
                cNode.Tag = panelInfo
            Next
        Next
    End Sub

    ''' <summary>
    ''' Adds one empty cell with the given name. RefreshView finds the cell by this name when it
    ''' fills in values.
    ''' </summary>
    Private Sub AddCellToTree(ByVal node As DevComponents.AdvTree.Node, ByVal celldata As String)

        Dim flowcell As DevComponents.AdvTree.Cell = New DevComponents.AdvTree.Cell("")
        flowcell.Name = celldata
        node.Cells.Add(flowcell)

    End Sub

    ''' <summary>
    ''' Forces a full rebuild before the refresh. RefreshView's own check then finds that the new
    ''' tree matches and only fills in the text.
    ''' </summary>
    Private Sub UpdateCalc()

        RebuildTree()
        RefreshView()

    End Sub

    ''' <summary>
    ''' The help page is found under the application's root help topic.
    ''' </summary>
    Private ReadOnly Property HelpTopicID() As String Implements IViewInterface.HelpTopicID
        Get
            Return App.AW.RootHelpTopic & "/CAD_and_Data_Views.htm"
        End Get
    End Property

    ''' <summary>
    ''' Filled in the constructor, and added to or removed from the Edit menu as one set by ShowStep
    ''' and LeaveStep.
    ''' </summary>
    Dim commands As CommandCollection = New CommandCollection()

    Private ReadOnly Property IsEnabled() As Boolean Implements IViewInterface.IsEnabled
        Get
            Return True
        End Get
    End Property

    ''' <summary>
    ''' Fixed identifier "MANIFOLDS" that the host uses to tell this view apart from the other
    ''' views.
    ''' </summary>
    Private ReadOnly Property ID As String Implements IViewInterface.ID
        Get
            Return "MANIFOLDS"
        End Get
    End Property

    ''' <summary>
    ''' Gets a value indicating if this window is currently visible.
    ''' </summary>
    Private ReadOnly Property IsVisible As Boolean Implements IViewInterface.IsVisible
        Get
            ' Without a current document the step is hidden, and with one it is shown only for
            ' HeatLoss documents.
            If AW.CurrentDocument IsNot Nothing Then
                Return AW.CurrentDocument.DocumentType = CAD.Document.DocumentType.HeatLoss
            End If
            Return False
        End Get
    End Property

    Private Sub CircuitTree_AfterNodeDrop(ByVal sender As Object, ByVal e As DevComponents.AdvTree.TreeDragDropEventArgs) Handles CircuitTree.AfterNodeDrop
        ' Only drops onto a supply node are accepted. Any other target sets e.Cancel.
        If TypeOf e.NewParentNode.Tag Is WaterTemperatureSupply Then
            Dim wt As WaterTemperatureSupply = e.NewParentNode.Tag
            Dim dropNode As DevComponents.AdvTree.Node = e.Node
            Dim oldSupply As WaterTemperatureSupply = Nothing

            If e.OldParentNode IsNot Nothing Then
                oldSupply = e.OldParentNode.Tag
            End If

            ' Dropping the untagged placeholder node changes no data. The target supply's icon is
            ' reset to the plain water source icon.
            If dropNode.Tag Is Nothing Then
                e.NewParentNode.Image = ToolIcons.WaterSource
            ElseIf TypeOf dropNode.Tag Is Manifold Then
                Dim man As Manifold = dropNode.Tag
                App.AW.BeginTransaction("Edit Manifold Supply Temperature")
                ' The cached temperature of the old supply is cleared before the manifold leaves
                ' it, and the new supply's cache is cleared after the manifold joins it, so both
                ' recompute their temperature.
                If man.WaterTemperatureSupply IsNot Nothing Then
                    man.WaterTemperatureSupply.ClearCachedTemp()
                End If
                man.OpenForWrite()
                wt.OpenForWrite()
                ' When the target supply has no manifolds yet, CleanWaterTempToManifoldState is
                ' called with the incoming manifold before the manifold is reassigned.
                If wt.Manifolds.Count = 0 Then
                    wt.CleanWaterTempToManifoldState(man)
                End If
                man.WaterTemperatureSupply = wt
                If wt IsNot Nothing Then
                    wt.ClearCachedTemp()
                End If
                ' The supply collection is marked locked inside the same transaction. The reset
                ' button sets IsLocked back to False.
                wt.Document.RadiantHeatingSystem.WaterTempSupplies.IsLocked = True
                LoopCADAddOnBase.RadiantCalculations.QuickUpdate()
                App.AW.CommitTransaction()
                ' After the reassignment the tree's structure matches the document again, so this
                ' refresh normally keeps the dropped node where it was placed. It removes the
                ' placeholder from the target supply and adds one to a supply that is now empty.
                RefreshView()
            End If

            ' The error icon and tooltip of both supply nodes are updated, because moving one
            ' manifold can introduce or remove a heating and cooling mix in either supply.
            If wt IsNot Nothing Then
                If wt.Manifolds.HasMixedHeatingAndCooling Then
                    e.NewParentNode.Image = ToolIcons._error
                    e.NewParentNode.Tooltip = "Error: This supply is connected to a mixture of heating and cooling rooms."
                Else
                    e.NewParentNode.Image = WaterTempImage(wt)
                    e.NewParentNode.Tooltip = String.Empty
                End If
            End If

            If e.OldParentNode IsNot Nothing AndAlso oldSupply IsNot Nothing Then
                If oldSupply.Manifolds.HasMixedHeatingAndCooling Then
                    e.OldParentNode.Image = ToolIcons._error
                    e.OldParentNode.Tooltip = "Error: This supply is connected to a mixture of heating and cooling rooms."
                Else
                    e.OldParentNode.Image = WaterTempImage(oldSupply)
                    e.OldParentNode.Tooltip = String.Empty
                End If
            End If

        Else
            e.Cancel = True
        End If

    End Sub

    ''' <summary>
    ''' Deletes the selected supply, but only while no manifold is connected to it. Otherwise a
    ''' message box explains why it cannot be deleted.
    ''' </summary>
    Private Sub DeleteTemp()
        If Me.CircuitTree.SelectedNode IsNot Nothing Then
            If TypeOf Me.CircuitTree.SelectedNode.Tag Is WaterTemperatureSupply Then
                Dim wt As WaterTemperatureSupply = CircuitTree.SelectedNode.Tag

                ' The supply is removed from the document only if the document still contains it.
                ' The tree node is removed in either case, and the current view is refreshed.
                If wt.Manifolds.Count = 0 Then
                    If App.AW.CurrentDocument.RadiantHeatingSystem.WaterTempSupplies.Contains(wt) Then
                        App.AW.BeginTransaction("Delete " & m_WaterTempName)
                        App.AW.CurrentDocument.RadiantHeatingSystem.OpenForWrite()
                        App.AW.CurrentDocument.RadiantHeatingSystem.WaterTempSupplies.Remove(wt)
                        App.AW.CommitTransaction()
                    End If
                    CircuitTree.Nodes.Remove(CircuitTree.SelectedNode)
                    App.AW.MainForm.CurrentView.RefreshView()
                Else
                    MsgBox("You can only delete a water temperature if no manifolds are connected.", MsgBoxStyle.OkOnly Or MsgBoxStyle.Exclamation, "Cannot Delete")
                End If


            End If
        End If
    End Sub

    ''' <summary>
    ''' A right-click opens a context menu chosen by the type of the clicked node's Tag. Left-clicks
    ''' and untagged placeholder nodes do nothing here.
    ''' </summary>
    Private Sub CircuitTree_NodeClick(ByVal sender As Object, ByVal e As DevComponents.AdvTree.TreeNodeMouseEventArgs) Handles CircuitTree.NodeClick

        If e.Button = MouseButtons.Right AndAlso e.Node IsNot Nothing AndAlso e.Node.Tag IsNot Nothing Then

            If TypeOf e.Node.Tag Is WaterTemperatureSupply Then

                Dim supp As WaterTemperatureSupply = e.Node.Tag
                Dim mic As MenuItemCollection = New MenuItemCollection()

                ' An empty supply can be deleted. A supply with manifolds gets a temperature
                ' slider instead. Both get the properties command.
                If supp.Manifolds.Count = 0 Then
                    mic.Add(New CommandRouter("Delete", AddressOf DeleteTemp))
                Else
                    mic.Add(New WaterTempSliderControl(supp))
                End If
                mic.Add(New ShowWaterTempPropertiesCommand(supp))
                AW.ShowPopup(mic, Cursor.Position, DevComponents.DotNetBar.ePopupSide.Bottom)

            ElseIf TypeOf e.Node.Tag Is Manifold Then
                Dim man As Manifold = e.Node.Tag
                Dim mic As MenuItemCollection = New MenuItemCollection()
                ' Moving a manifold to a new supply is offered only when its current supply has
                ' more than one manifold.
                If man.WaterTemperatureSupply.Manifolds.Count > 1 Then
                    mic.Add(New MoveManifoldToNewWaterTempCommand(man))
                    mic.AddSeparator()
                End If

                If LoopCADAddOnBase.Instance.IsSupplyReturnEnabled Then
                    mic.Add(New ShowSupplyReturnPropertiesCommand(man))
                End If
                mic.AddSeparator()
                mic.Add(New ShowEntityCircuitStepDrawingCommand(man))
                mic.AddSeparator()
                mic.Add(New EntityPropertiesCommand(man))
                AW.ShowPopup(mic, Cursor.Position, DevComponents.DotNetBar.ePopupSide.Default)

            ElseIf TypeOf e.Node.Tag Is Circuit Then
                Dim cir As Circuit = e.Node.Tag
                Dim mic As MenuItemCollection = New MenuItemCollection()
                mic.Add(New ShowEntityCircuitStepDrawingCommand(cir))
                mic.Add(New EntityPropertiesCommand(cir))
                AW.ShowPopup(mic, Cursor.Position, DevComponents.DotNetBar.ePopupSide.Default)

            End If

        End If

    End Sub


    ''' <summary>
    ''' Runs a full calculation and does not redraw the tree directly.
    ''' </summary>
    Private Sub UpdateCalcButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UpdateCalcButton.Click
        LoopCADAddOnBase.RadiantCalculations.FullCalculation()
    End Sub

    Private Sub CircuitTree_BeforeNodeDrop(ByVal sender As Object, ByVal e As DevComponents.AdvTree.TreeDragDropEventArgs) Handles CircuitTree.BeforeNodeDrop

    End Sub

    Private Sub CircuitTree_NodeDragStart(ByVal sender As Object, ByVal e As System.EventArgs) Handles CircuitTree.NodeDragStart

    End Sub

    ''' <summary>
    ''' Decides during a drag whether a drop is allowed. Only a manifold node may be dropped, and
    ''' only onto a supply node other than the one it already belongs to. For example, dragging a
    ''' manifold of supply A over supply B allows the drop, and over supply A it does not.
    ''' </summary>
    Private Sub CircuitTree_NodeDragFeedback(ByVal sender As Object, ByVal e As DevComponents.AdvTree.TreeDragFeedbackEventArgs) Handles CircuitTree.NodeDragFeedback
        Dim draggingNode As DevComponents.AdvTree.Node = e.DragNode
        If TypeOf draggingNode.Tag Is Manifold Then
            Dim man As Manifold = draggingNode.Tag
            If e.ParentNode IsNot Nothing Then
                If TypeOf e.ParentNode.Tag Is WaterTemperatureSupply Then
                    If e.ParentNode.Tag IsNot man.WaterTemperatureSupply Then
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

#Region "Water Temperature"

    ''' <summary>
    ''' Overridable so a derived step can create supplies of another type or with other settings. By
    ''' default the new supply is named after m_WaterTempName.
    ''' </summary>
    Protected Overridable Function CreateNewWaterTemperature() As WaterTemperatureSupply
        Return New WaterTemperatureSupply(Me.m_WaterTempName)
    End Function

    ''' <summary>
    ''' Adds a new supply to the document inside a transaction and appends a node for it directly,
    ''' without a rebuild.
    ''' </summary>
    Private Sub AddTemperatureButton_Click(sender As Object, e As EventArgs) Handles AddTemperatureButton.Click

        Dim supp = CreateNewWaterTemperature()

        AW.BeginTransaction("Add " & m_WaterTempName)
        AW.CurrentDocument.RadiantHeatingSystem.OpenForWrite()
        AW.CurrentDocument.RadiantHeatingSystem.WaterTempSupplies.Add(supp)
        AW.CurrentDocument.RadiantHeatingSystem.WaterTempSupplies.IsLocked = True

        Dim node As DevComponents.AdvTree.Node = New DevComponents.AdvTree.Node()
        node.Text = GetWaterTemperatureNodeText(supp)
        node.Image = ToolIcons.WaterSource

        node.Tag = supp
        ' The node gets the same seven named cells as the supply nodes in RebuildTree, so
        ' RefreshView can fill it like any other supply.
        AddCellToTree(node, "LengthCell")
        AddCellToTree(node, "TubeTypeNameCell")
        AddCellToTree(node, "FlowrateCell")
        AddCellToTree(node, "HeadlossCell")
        AddCellToTree(node, "ReqWaterTempCell")
        AddCellToTree(node, "DeltaTCell")
        AddCellToTree(node, "TotalLoadCell")
        CircuitTree.Nodes.Add(node)
        node.DragDropEnabled = False

        ' A new supply has no manifolds, so it gets the disabled drop placeholder, and the node is
        ' expanded so the placeholder is visible.
        If supp.Manifolds.Count = 0 Then
            Dim emptyNode As DevComponents.AdvTree.Node = New DevComponents.AdvTree.Node()
            emptyNode.Text = "<Drag manifolds here>"
            emptyNode.Enabled = False
            node.Nodes.Add(emptyNode)
            node.Expand()
        End If

        AW.CommitTransaction()

    End Sub

#End Region

    ''' <summary>
    ''' Returns all supplies to their reset state inside one transaction. It unlocks the collection,
    ''' resets the actuators, the control scheme and the supplies, and recalculates before the
    ''' commit.
    ''' </summary>
    Private Sub ResetWaterTempsButtom_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ResetWaterTempsButtom.Click

        AW.BeginTransaction("Reset Water Temperatures")
        AW.CurrentDocument.RadiantHeatingSystem.OpenForWrite()

        AW.CurrentDocument.RadiantHeatingSystem.WaterTempSupplies.IsLocked = False

        AW.CurrentDocument.RadiantHeatingSystem.CircuitsConnected.ResetActuators()
        AW.CurrentDocument.RadiantHeatingSystem.WaterTempSupplies.ResetControlScheme()
        AW.CurrentDocument.RadiantHeatingSystem.WaterTempSupplies.Reset()
        LoopCADAddOnBase.RadiantCalculations.FullCalculation()
        AW.CurrentDocument.CommitTransactionNoEvents()
        ' The commit is made without events, so UpdateCalc rebuilds the tree to show the reset
        ' supplies.
        UpdateCalc()


    End Sub

    Private Sub TempControlTextBox_ButtonCustomClick(sender As Object, e As EventArgs) Handles TempControlTextBox.ButtonCustomClick
        Me.OnClickWaterTempControlsButton()
    End Sub

    ''' <summary>
    ''' Expands every node at all levels, unlike the collapse link, which collapses only the
    ''' manifold nodes.
    ''' </summary>
    Private Sub ExpandAllLink_Click(sender As Object, e As EventArgs) Handles ExpandAllLink.Click
        CircuitTree.ExpandAll()

    End Sub

    ''' <summary>
    ''' Walks the whole tree recursively and expands or collapses only the nodes tagged with a
    ''' Manifold. Supply nodes keep their state, so manifolds stay visible after a collapse.
    ''' </summary>
    Private Sub CollapseCircuts(ByVal nodeCollection As DevComponents.AdvTree.NodeCollection, ByVal expand_ As Boolean)

        For Each node As DevComponents.AdvTree.Node In nodeCollection
            If node.Tag IsNot Nothing AndAlso TypeOf node.Tag Is Manifold Then
                If expand_ Then
                    node.ExpandAll()
                Else
                    node.CollapseAll()
                End If
            End If
            CollapseCircuts(node.Nodes, expand_)
        Next

    End Sub
    Private Sub CollapseAllLink_Click(sender As Object, e As EventArgs) Handles CollapseAllLink.Click

        CollapseCircuts(CircuitTree.Nodes, False)

    End Sub

    ''' <summary>
    ''' Builds tab-separated text: one header line from the column titles, then one line per node,
    ''' visiting each supply and then its descendants depth-first through CopySubTree.
    ''' </summary>
    Private Sub CopyToClipboard()

        Dim header As String = String.Empty
        Dim rowData As String = String.Empty
        For Each hdr As DevComponents.AdvTree.ColumnHeader In Me.CircuitTree.Columns
            If header = String.Empty Then
                header = hdr.Text
            Else
                header = header & Chr(9) & hdr.Text
            End If
        Next
        ' This newline and the one added before each row leave an empty line between the header
        ' and the first row.
        header = header & vbNewLine

        For Each row As DevComponents.AdvTree.Node In Me.CircuitTree.Nodes
            rowData = String.Empty
            For Each c As DevComponents.AdvTree.Cell In row.Cells
                If rowData = String.Empty Then
                    rowData = rowData & c.Text
                Else
                    rowData = rowData & Chr(9) & c.Text
                End If
            Next
            header = header & vbNewLine & rowData

            ' The text is passed ByRef, so CopySubTree appends the rows for all descendants of
            ' this supply before the next supply is added.
            CopySubTree(header, row)
        Next

        My.Computer.Clipboard.SetText(header)
    End Sub

    ''' <summary>
    ''' Appends one tab-separated line for each child node and then recurses into it, so rows come
    ''' out in tree order: manifold, its circuits, next manifold, and so on.
    ''' </summary>
    Private Sub CopySubTree(ByRef s_ As String, ByVal node_ As DevComponents.AdvTree.Node)
        Dim rowData As String = String.Empty

        For Each subnode As DevComponents.AdvTree.Node In node_.Nodes

            rowData = String.Empty
            For Each c As DevComponents.AdvTree.Cell In subnode.Cells
                If rowData = String.Empty Then
                    rowData = rowData & c.Text
                Else
                    rowData = rowData & Chr(9) & c.Text
                End If
            Next

            s_ = s_ & vbNewLine & rowData

            CopySubTree(s_, subnode)

        Next

    End Sub
    Private Sub CopyToCliboardLabelX_Click(sender As Object, e As EventArgs) Handles CopyToCliboardLabelX.Click
        CopyToClipboard()
    End Sub

    ''' <summary>
    ''' Wraps one manifold and formats its combined heating and cooling values as display strings
    ''' for GetManifoldCellText.
    ''' </summary>
    Private Class ManifoldRow
        Private m_Manifold As Manifold

        Public Sub New(man As Manifold)
            m_Manifold = man
        End Sub

        ''' <summary>
        ''' The format depends on the primary design mode of the manifold's supply. It is empty when
        ''' no custom design delta T is set, and "?" for any mode other than heating or cooling.
        ''' </summary>
        Public ReadOnly Property DeltaT_CombinedHeatingAndCooling As String
            Get

                Dim hText As String = String.Empty
                Dim cText As String = String.Empty
                Dim NumberText As String = String.Empty
                Dim separatorText As String = String.Empty


                Select Case m_Manifold.WaterTemperatureSupply.PrimaryDesignMode
                    Case RadiantDesignMode.Cooling
                        If m_Manifold.Cooling_HasCustomDesignDeltaT Then
                            hText = " (" & LoopCADAddOnBase.MeasureInputTemplates.DesignDeltaTUnitTemplate.ValueText(m_Manifold.Heating_MaxDeltaT) & ") "
                            If m_Manifold.Document.RadiantHeatingSystem.WaterTempSupplies.HasAnyCoolingEnabled Then
                                cText = " (" & LoopCADAddOnBase.MeasureInputTemplates.DesignDeltaTUnitTemplate.ValueText(m_Manifold.Cooling_MaxDeltaT) & ")"
                            Else
                                cText = " (-)"
                            End If
                            NumberText = LoopCADAddOnBase.MeasureInputTemplates.DesignDeltaTUnitTemplate.ValueText(m_Manifold.Cooling_DesignDeltaT)
                            separatorText = hText & "/" & NumberText & cText
                        Else
                            separatorText = String.Empty
                        End If
                    Case RadiantDesignMode.Heating
                        ' In heating mode with a custom delta T of 10 and a heating maximum of 15,
                        ' this gives "10(15) ". If cooling is enabled in the defaults and some
                        ' supply cools with a cooling maximum of 8, it gives "10(15) / (8)". If no
                        ' supply cools, the cooling part is " (-)".
                        If m_Manifold.Heating_HasCustomDesignDeltaT Then
                            hText = "(" & LoopCADAddOnBase.MeasureInputTemplates.DesignDeltaTUnitTemplate.ValueText(m_Manifold.Heating_MaxDeltaT) & ") "
                            NumberText = LoopCADAddOnBase.MeasureInputTemplates.DesignDeltaTUnitTemplate.ValueText(m_Manifold.Heating_DesignDeltaT)
                            If m_Manifold.Document.RadiantDesignDefaults.IsCoolingEnabled Then
                                If m_Manifold.Document.RadiantHeatingSystem.WaterTempSupplies.HasAnyCoolingEnabled Then
                                    cText = " (" & LoopCADAddOnBase.MeasureInputTemplates.DesignDeltaTUnitTemplate.ValueText(m_Manifold.Cooling_MaxDeltaT) & ")"
                                Else
                                    cText = " (-)"
                                End If
                                separatorText = NumberText & hText & "/" & cText
                            Else
                                separatorText = NumberText & hText
                            End If
                        Else
                            separatorText = String.Empty
                        End If
                    Case Else
                        separatorText = "?"
                End Select

                Return separatorText

            End Get
        End Property

        ''' <summary>
        ''' The heating load is always shown. The cooling load is appended after " / " only when any
        ''' supply in the document has cooling enabled, so the format matches the " [H / C]" column
        ''' header.
        ''' </summary>
        Public ReadOnly Property TotalLoad_CombinedHeatingAndCooling As String
            Get
                Dim tlH As String = String.Empty
                Dim tlC As String = String.Empty

                tlH = App.AW.MeasureDisplayTemplates.HeatlossTemplate.ValueText(m_Manifold.Heating_TotalLoad)

                If m_Manifold.Document.RadiantHeatingSystem.WaterTempSupplies.HasAnyCoolingEnabled Then
                    tlC = " / " & App.AW.MeasureDisplayTemplates.HeatlossTemplate.ValueText(m_Manifold.Cooling_TotalLoad)
                End If

                Return tlH & tlC

            End Get
        End Property

        ''' <summary>
        ''' Heating shows "-" when the manifold does not heat. The cooling part is the value when
        ''' the manifold cools, " / - " when only the project has cooling enabled, and nothing
        ''' otherwise. For example, a heating-only manifold in a cooling-enabled project gives "x /
        ''' - ".
        ''' </summary>
        Public ReadOnly Property SupplyWaterTemp_CombinedHeatingAndCooling As String
            Get
                Dim rtH As String = String.Empty
                Dim rtC As String = String.Empty

                If m_Manifold.IsRadiantHeating Then
                    rtH = LoopCADAddOnBase.MeasureInputTemplates.WaterTemperatureTemplate.ValueText(m_Manifold.Heating_SupplyTempRequired)
                Else
                    rtH = "-"
                End If
                If m_Manifold.IsRadiantCooling Then
                    rtC = " / " & LoopCADAddOnBase.MeasureInputTemplates.WaterTemperatureTemplate.ValueText(m_Manifold.Cooling_SupplyTempRequired)
                Else
                    If m_Manifold.Document.RadiantDesignDefaults.IsCoolingEnabled Then
                        rtC = " / - "
                    End If
                End If
                Return rtH & rtC

            End Get
        End Property

    End Class

    ''' <summary>
    ''' Wraps one supply and formats its heating and cooling values for the supply row cells in
    ''' GetWTCellText.
    ''' </summary>
    Private Class WaterSupplyRow
        Private m_Supply As WaterTemperatureSupply

        Public Sub New(wt As WaterTemperatureSupply)
            m_Supply = wt
        End Sub

        ''' <summary>
        ''' Unlike ManifoldRow, the cooling part depends on this supply's own IsCoolingEnabled, not
        ''' on any supply in the document.
        ''' </summary>
        Public ReadOnly Property TotalLoad_CombinedHeatingAndCooling As String
            Get
                Dim tlH As String = String.Empty
                Dim tlC As String = String.Empty

                tlH = App.AW.MeasureDisplayTemplates.HeatlossTemplate.ValueText(m_Supply.Heating_TotalPower)

                If m_Supply.IsCoolingEnabled Then
                    tlC = " / " & App.AW.MeasureDisplayTemplates.HeatlossTemplate.ValueText(m_Supply.Cooling_TotalPower)
                End If

                Return tlH & tlC

            End Get
        End Property

        ''' <summary>
        ''' Follows the same pattern as the manifold version, with the supply's set temperatures in
        ''' place of the manifold's required temperatures.
        ''' </summary>
        Public ReadOnly Property RequiredWaterTemp_CombinedHeatingAndCooling As String
            Get
                Dim rtH As String = String.Empty
                Dim rtC As String = String.Empty

                If m_Supply.IsHeatingEnabled Then
                    rtH = LoopCADAddOnBase.MeasureInputTemplates.WaterTemperatureTemplate.ValueText(m_Supply.Heating_Temperature)
                Else
                    rtH = "-"
                End If
                If m_Supply.IsCoolingEnabled Then
                    rtC = " / " & LoopCADAddOnBase.MeasureInputTemplates.WaterTemperatureTemplate.ValueText(m_Supply.Cooling_Temperature)
                Else
                    If m_Supply.Document.RadiantDesignDefaults.IsCoolingEnabled Then
                        rtC = " / - "
                    End If
                End If
                Return rtH & rtC

            End Get
        End Property
    End Class


    ''' <summary>
    ''' Formats the values of a quick-design panel for each of its circuit rows. Per-circuit values
    ''' are the panel totals divided by NumCircuits.
    ''' </summary>
    Private Class QuickDesignPanelRow
        Private m_PanelInfo As IQuickDrawingDesignPanelInfo

        Public Sub New(info As IQuickDrawingDesignPanelInfo)
            m_PanelInfo = info
        End Sub

        ''' <summary>
        ''' The text is empty while the panel has no heating requirement yet. The cooling part
        ''' appears only when cooling is enabled in the project defaults, as a value or "-"
        ''' depending on whether the manifold cools.
        ''' </summary>
        ReadOnly Property RequiredWaterTempText As String
            Get
                If m_PanelInfo.Heating_RequiredWaterTemp Is Nothing Then
                    Return String.Empty
                Else

                    Dim rtH As String = String.Empty
                    Dim rtC As String = String.Empty

                    If m_PanelInfo.Manifold.IsRadiantHeating Then
                        rtH = LoopCADAddOnBase.MeasureInputTemplates.WaterTemperatureTemplate.ValueText(m_PanelInfo.Heating_RequiredWaterTemp)
                    Else
                        rtH = "-"
                    End If
                    If m_PanelInfo.Manifold.Document.RadiantDesignDefaults.IsCoolingEnabled Then
                        If m_PanelInfo.Manifold.IsRadiantCooling Then
                            rtC = " / " & LoopCADAddOnBase.MeasureInputTemplates.WaterTemperatureTemplate.ValueText(m_PanelInfo.Cooling_RequiredWaterTemp)
                        Else
                            rtC = " / - "
                        End If
                    End If
                    Return rtH & rtC

                End If

            End Get
        End Property

        ''' <summary>
        ''' Empty until a heating delta T exists. The cooling part is the value, " / ?" if none is
        ''' known yet, or " / - " for a manifold that does not cool, and it is added only when the
        ''' project enables cooling.
        ''' </summary>
        ReadOnly Property DeltaT As String
            Get
                If (m_PanelInfo.Heating_ActualDeltaT Is Nothing) Then
                    Return String.Empty
                End If


                Dim rtH As String = String.Empty
                Dim rtC As String = String.Empty

                If (m_PanelInfo.Heating_ActualDeltaT IsNot Nothing) Then
                    If m_PanelInfo.Manifold.IsRadiantHeating Then
                        rtH = LoopCADAddOnBase.MeasureInputTemplates.DesignDeltaTUnitTemplate.ValueText(m_PanelInfo.Heating_ActualDeltaT)
                    Else
                        rtH = "-"
                    End If
                Else
                    rtH = "?"
                End If
                If m_PanelInfo.Manifold.Document.RadiantDesignDefaults.IsCoolingEnabled Then
                    If m_PanelInfo.Manifold.IsRadiantCooling Then
                        If m_PanelInfo.Cooling_ActualDeltaT IsNot Nothing Then
                            rtC = " / " & LoopCADAddOnBase.MeasureInputTemplates.DesignDeltaTUnitTemplate.ValueText(m_PanelInfo.Cooling_ActualDeltaT)
                        Else
                            rtC = " / ?"
                        End If
                    Else
                        rtC = " / - "
                    End If
                End If

                Return rtH & rtC

            End Get
        End Property

        ''' <summary>
        ''' Gives each circuit row an equal share of the panel load. For example, 3000 over 3
        ''' circuits shows 1000. A panel with zero circuits returns "0" instead of dividing by zero.
        ''' </summary>
        ReadOnly Property TotalLoadText As String
            Get
                If m_PanelInfo.Heating_TotalRadiantLoad Is Nothing Then
                    Return String.Empty
                End If

                If m_PanelInfo.NumCircuits > 0 Then
                    Dim tlH As String = String.Empty
                    Dim tlC As String = String.Empty
                    tlH = LoopCADAddOnBase.UnitTemplates.HeatlossTemplate.ValueText(m_PanelInfo.Heating_TotalRadiantLoad / m_PanelInfo.NumCircuits)

                    If m_PanelInfo.Manifold.Document.RadiantHeatingSystem.WaterTempSupplies.HasAnyCoolingEnabled Then
                        tlC = " / " & LoopCADAddOnBase.UnitTemplates.HeatlossTemplate.ValueText(m_PanelInfo.Cooling_TotalRadiantLoad / m_PanelInfo.NumCircuits)
                    End If

                    Return tlH & tlC
                Else
                    Return "0"
                End If
            End Get
        End Property

    End Class

End Class
