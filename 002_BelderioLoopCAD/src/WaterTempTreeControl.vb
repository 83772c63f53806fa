' Compiled only for the HeatCAD build. It shows the radiant system's water temperature supplies as
' a three-level tree of supply, manifold and circuit nodes, and each node's Tag holds its model
' object. UpdateTree rebuilds every node from the current document. UpdateNodes only rewrites the
' labels of existing nodes after a recalculation, so it keeps the tree's shape and adds or removes
' nothing. A left click stores the node's object and raises NodeSelected for the host. A right
' click on a supply opens a popup with a temperature slider and remembers that supply for later
' menu actions.
#If CADAPP = "Belderio.HeatCAD" Then
Imports Belderio.CAD.Document
Imports Belderio.CAD.Document.DrawingEntities
Imports Belderio.CAD.Application
Imports DevComponents.DotNetBar

Public Class WaterTempTreeControl
    Public Sub New()
        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
    End Sub

    ''' <summary>
    ''' Bound at construction to the shared RadiantCalculations instance, so its ProjectUpdated
    ''' event is handled here.
    ''' </summary>
    Private WithEvents m_RadiantCalcs As RadiantCalculations = LoopCADAddOnBase.RadiantCalculations

    Public Event NodeSelected As EventHandler(Of EventArgs)


    ''' <summary>
    ''' Set only by a left click on a tagged node, and it keeps the last pick until another one
    ''' replaces it.
    ''' </summary>
    Private m_SelectedItem As CADObjectBase
    Public ReadOnly Property SelectedItem As CADObjectBase
        Get
            Return m_SelectedItem
        End Get
    End Property

    ''' <summary>
    ''' Side of the cursor where the right-click popup opens; the host may change it.
    ''' </summary>
    Public Property WaterTempPopupSide As ePopupSide = ePopupSide.Bottom

    Private Delegate Sub DoUpdateSub()

    Public Sub UpdateTree()
        ' Clearing first means a rebuild never leaves duplicate nodes behind.
        WaterTempTree.Nodes.Clear()

        ' When the design is stale, a single untagged message node stands in for the tree;
        ' clicking it selects nothing because the click handler skips nodes without a Tag.
        If App.AW.CurrentDocument.RadiantHeatingSystem.IsRadiantDesignValid = True Then
            For Each watersupply As WaterTemperatureSupply In App.AW.CurrentDocument.RadiantHeatingSystem.WaterTempSupplies
                Dim watersuppnode As New TreeNode
                ' The label is the supply name followed by its heating temperature, formatted with
                ' units by the temperature template.
                watersuppnode.Text = watersupply.Name & " " & LoopCADAddOnBase.UnitTemplates.TemperatureTemplate.ValueUnitsText(watersupply.Heating_Temperature)
                watersuppnode.Tag = watersupply
                WaterTempTree.Nodes.Add(watersuppnode)

                For Each manifold As Manifold In watersupply.Manifolds
                    Dim manifoldnode As New TreeNode
                    manifoldnode.Text = manifold.Name
                    manifoldnode.ImageKey = "Manifold"
                    manifoldnode.Tag = manifold
                    watersuppnode.Nodes.Add(manifoldnode)
                    For Each circuit As Circuit In manifold.Circuits
                        Dim circnode As New TreeNode
                        ' A circuit label reads as "Name (flow , DT=delta, length ft, output)".
                        ' Flow and length use ValueText, and the length gets a literal "ft"
                        ' appended, while delta and output use ValueUnitsText.
                        circnode.Text = circuit.Name & " (" & LoopCADAddOnBase.MeasureInputTemplates.CircuitFlowTemplate.ValueText(circuit.FlowRate) & " , DT=" & LoopCADAddOnBase.UnitTemplates.TemperatureDiffTemplate.ValueUnitsText(circuit.Heating_ActualDeltaT)
                        circnode.Text &= ", " & LoopCADAddOnBase.MeasureInputTemplates.CircuitLengthTemplate.ValueText(circuit.Length) & "ft"
                        circnode.Text &= ", " & App.AW.MeasureDisplayTemplates.HeatlossTemplate.ValueUnitsText(circuit.TubingAreas.Heating_TotalActualOutput) & ")"
                        circnode.ImageKey = "Circuit"
                        circnode.Tag = circuit
                        manifoldnode.Nodes.Add(circnode)
                    Next
                Next
                ' Expands every level under this supply so its circuits show without extra clicks.
                watersuppnode.ExpandAll()
            Next
        Else
            WaterTempTree.Nodes.Add("Calculation Update Required - Click Refresh")
        End If
        WaterTempTree.Refresh()
    End Sub

    ''' <summary>
    ''' Walks the nodes depth-first and recomputes text from each Tag's current values using the
    ''' same formats as UpdateTree. Manifold nodes keep their text. Untagged nodes are skipped, but
    ''' their children are still visited.
    ''' </summary>
    Private Sub UpdateNodes(ByVal treeNodeCollection As TreeNodeCollection)


        For Each treenode As TreeNode In treeNodeCollection
            If treenode.Tag IsNot Nothing Then
                ' Select Case True runs the first Case whose type test is true, so each tagged
                ' node matches at most one branch.
                Select Case True
                    Case TypeOf treenode.Tag Is WaterTemperatureSupply
                        Dim watersupply As WaterTemperatureSupply = treenode.Tag
                        treenode.Text = watersupply.Name & " " & LoopCADAddOnBase.UnitTemplates.TemperatureTemplate.ValueUnitsText(watersupply.Heating_Temperature)
                    Case TypeOf treenode.Tag Is Manifold
                    Case TypeOf treenode.Tag Is Circuit
                        Dim circuit As Circuit = treenode.Tag
                        treenode.Text = circuit.Name & " (" & LoopCADAddOnBase.MeasureInputTemplates.CircuitFlowTemplate.ValueText(circuit.FlowRate) & " , DT=" & LoopCADAddOnBase.UnitTemplates.TemperatureDiffTemplate.ValueUnitsText(circuit.Heating_ActualDeltaT)
                        treenode.Text &= ", " & LoopCADAddOnBase.MeasureInputTemplates.CircuitLengthTemplate.ValueText(circuit.Length) & "ft"
                        treenode.Text &= ", " & App.AW.MeasureDisplayTemplates.HeatlossTemplate.ValueUnitsText(circuit.TubingAreas.Heating_TotalActualOutput) & ")"
                End Select
            End If
            If treenode.Nodes.Count > 0 Then
                UpdateNodes(treenode.Nodes)
            End If
        Next

    End Sub

    Private Sub RefreshButton_Click(sender As Object, e As EventArgs) Handles RefreshButton.Click
        ' The full calculation runs only when the design is stale; in either case the tree is
        ' rebuilt afterwards.
        If App.AW.CurrentDocument.RadiantHeatingSystem.IsRadiantDesignValid = False Then
            LoopCADAddOnBase.RadiantCalculations.FullCalculation()
        End If
        UpdateTree()

    End Sub

    Private Sub WaterTempTree_NodeMouseClick(sender As Object, e As TreeNodeMouseClickEventArgs) Handles WaterTempTree.NodeMouseClick
        If e.Button = Windows.Forms.MouseButtons.Left Then
            If e.Node IsNot Nothing Then
                Dim treenode As TreeNode = e.Node
                If treenode.Tag IsNot Nothing Then
                    ' The item is stored before the event is raised, so handlers that read
                    ' SelectedItem see the new pick; the event args are Nothing.
                    m_SelectedItem = treenode.Tag
                    RaiseEvent NodeSelected(Me, Nothing)
                End If
            End If
        End If

        If e.Button = Windows.Forms.MouseButtons.Right Then
            If e.Node IsNot Nothing Then
                If e.Node.Tag IsNot Nothing Then
                    If e.Node.Tag IsNot Nothing Then
                        If TypeOf e.Node.Tag Is WaterTemperatureSupply Then
                            Dim watertempsupply As WaterTemperatureSupply = e.Node.Tag
                            ' Remembered so that actions started from the popup later can reach
                            ' this supply.
                            m_WaterTempSupply = watertempsupply
                            Dim items As New MenuItemCollection
                            items.Add(New WaterTempSliderControl(watertempsupply))
                            items.Add(New ButtonCommand("Properties...", Nothing, True, AddressOf ShowProperties))

                            ' The popup opens at the screen cursor position, on the side given by
                            ' WaterTempPopupSide.
                            App.AW.ShowPopup(items, Cursor.Position, WaterTempPopupSide)
                        End If
                    End If
                End If

            End If
        End If
    End Sub

    Private m_WaterTempSupply As WaterTemperatureSupply
    Private Sub ShowProperties()
        MsgBox("TODO: properties")
    End Sub

    ''' <summary>
    ''' Relies on m_WaterTempSupply having been set by an earlier right click. It clears the user
    ''' heating and cooling overrides, recalculates, then refreshes the labels in place and redraws
    ''' the view.
    ''' </summary>
    Private Sub ResetTemp()
        m_WaterTempSupply.IsUserHeatingTemp = False
        m_WaterTempSupply.IsUserCoolingTemp = False
        LoopCADAddOnBase.RadiantCalculations.CalculateProject()
        UpdateNodes(WaterTempTree.Nodes)
        App.AW.CurrentView.RefreshView()
        WaterTempTree.Refresh()
    End Sub

    Private Sub AutoMapButton_Click(sender As Object, e As EventArgs) Handles AutoMapButton.Click

        ' The supplies are reset before recalculating so the calculation works from the reset
        ' state. The labels are then updated in place rather than rebuilt, and the drawing is
        ' redrawn.
        App.AW.CurrentDocument.RadiantHeatingSystem.WaterTempSupplies.Reset()
        LoopCADAddOnBase.RadiantCalculations.CalculateProject()

        UpdateNodes(WaterTempTree.Nodes)
        App.AW.CurrentView.RefreshView()
        WaterTempTree.Refresh()
    End Sub

    ''' <summary>
    ''' Performs the same in-place label refresh as after a recalculation, but leaves the drawing
    ''' view untouched.
    ''' </summary>
    Private Sub DoUpdate()
        UpdateNodes(WaterTempTree.Nodes)
        WaterTempTree.Refresh()
    End Sub

    Private Sub m_RadiantCalcs_ProjectUpdated(sender As Object, e As EventArgs) Handles m_RadiantCalcs.ProjectUpdated

    End Sub

End Class
#End If
