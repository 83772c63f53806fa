' A WinForms user control that shows and edits the heating and cooling supply water temperatures
' of one WaterTemperatureSupply, and lists in a tree the manifolds and circuits that the supply
' feeds. A slider move writes into the supply, and only the first change after the flag is
' re-armed is wrapped in a transaction. The Validated, MouseUp and input-box handlers re-arm that
' flag and run document validation. Code that assigns slider values sets m_IsUpdating so that
' ValueChanged does not write them back into the model. RefreshTree and RefreshTreeValues resync
' the sliders, input boxes and tree labels from the model, rebuilding the tree only when the
' manifold or circuit counts differ from the last build.
Imports Belderio.CAD
Imports Belderio.CAD.Application
Imports Belderio.CAD.Document
Imports Belderio.CAD.Document.DrawingEntities
Imports Belderio.CAD.Document.UndoManager
Imports Belderio.UI
Imports Belderio.Units

Public Class WaterTempNodeControl

    ''' <summary>
    ''' The supply being edited. It stays Nothing when the constructor disables the control, which
    ''' is why ValueChanged checks it before doing anything.
    ''' </summary>
    Private m_WaterTemp As WaterTemperatureSupply

    ''' <summary>
    ''' Raised after the heating temperature changes from the slider, the input box or a reset. The
    ''' slider and reset paths wrap the raise in a Try that discards exceptions from handlers.
    ''' </summary>
    Public Event TemperatureUpdated()
    Public Event CoolingTemperatureUpdated()

    ''' <summary>
    ''' Raised on a left click of a tree node that has a Tag. The arguments are Nothing, so
    ''' listeners read the entity from SelectedItem.
    ''' </summary>
    Public Event ItemSelected As EventHandler(Of EventArgs)

    Private m_SelectedItem As CADEntity
    ''' <summary>
    ''' Set while code assigns slider values so that the resulting ValueChanged events neither open
    ''' a transaction nor mark the temperature as user-set.
    ''' </summary>
    Private m_IsUpdating As Boolean = False
    ''' <summary>
    ''' When True, the next heating slider change begins and commits a transaction. It is cleared
    ''' after that first change and set again by Validated, MouseUp, input-box validation and reset,
    ''' so changes between a clear and a re-arm assign the model without a new transaction.
    ''' </summary>
    Private m_StartHeatingTransaction As Boolean = True
    ''' <summary>
    ''' The cooling counterpart of m_StartHeatingTransaction, re-armed by the same handlers except
    ''' reset.
    ''' </summary>
    Private m_StartCoolingTransaction As Boolean = True
    Private WithEvents m_Doc As CADDocument
    ''' <summary>
    ''' Manifold and circuit counts from the last LoadTree. RefreshTreeValues compares them with the
    ''' supply's current collections to choose between a rebuild and an in-place label update.
    ''' </summary>
    Private m_ManifoldCount As Integer
    Private m_CircuitCount As Integer

    Public Sub New(ByVal wt As WaterTemperatureSupply)

        ' This call is required by the designer.
        InitializeComponent()

        ' And binds tighter than OrElse, so the test reads as (no heating And no cooling) OrElse
        ' no circuits. The early exit leaves m_WaterTemp and m_Doc as Nothing.
        If wt.Heating_Temperature Is Nothing And wt.Cooling_Temperature Is Nothing OrElse wt.Circuits.Count = 0 Then
            'Disable this control if there is no heating or cooling temperature and if it is not being used by any circuit
            Me.Enabled = False
            Exit Sub
        End If

        m_WaterTemp = wt

        Me.m_Doc = wt.Document

        ' Raised for the whole setup so that the slider assignments below are not written back
        ' into the model as user edits.
        m_IsUpdating = True
        'Add any initialization after the InitializeComponent() call.
        WaterTempSliderPanel.Visible = m_WaterTemp.IsHeatingEnabled
        RCWaterTempSliderPanel.Visible = m_WaterTemp.IsCoolingEnabled

        ' The heating range is fixed at 80 to 180 whole degrees Fahrenheit. CInt rounds to the
        ' nearest integer, so 120.6 °F becomes 121.
        WaterTempSlider.Minimum = 80
        WaterTempSlider.Maximum = 180
        WaterTempSlider.Value = CInt(wt.Heating_Temperature.ConvertTo(UnitTemperature.Fahernheit))

        ' Binds by property name, so the string must match the supply's property exactly. The
        ' template supplies the units and formatting.
        WaterTempInputBox.BindValue(m_WaterTemp, "Heating_Temperature", LoopCADAddOnBase.MeasureInputTemplates.WaterTemperatureTemplate)

        ' The cooling range comes from the document: the ceiling of MinSupplyTemp in °F up to the
        ' ceiling of GetMaxRCTemperature. A 75 °F room cooling setting gives a maximum of 72.
        RCWaterTempSlider.Minimum = CInt(Math.Ceiling(CoolingCalculations.MinSupplyTemp(Me.m_Doc).ConvertTo(UnitTemperature.Fahernheit)))

        RCWaterTempSlider.Maximum = CInt(Math.Ceiling(Me.GetMaxRCTemperature.ConvertTo(UnitTemperature.Fahernheit)))
        RCWaterTempSlider.Value = CInt(wt.Cooling_Temperature.ConvertTo(UnitTemperature.Fahernheit))

        RCWaterTempInputTextBox.BindValue(m_WaterTemp, "Cooling_Temperature", LoopCADAddOnBase.MeasureInputTemplates.CoolingWaterTemperatureTemplate)

        ' Enables the per-circuit tooltip that LoadTree fills with the label and the circuit
        ' length.
        TreeView1.ShowNodeToolTips = True
        LoadTree()
        m_IsUpdating = False
    End Sub

    ''' <summary>
    ''' Rebuilds the tree from nothing: one root node per manifold with one child per circuit. It
    ''' recounts both counters, sizes the tree to fit every row and sets the lock icon.
    ''' </summary>
    Private Sub LoadTree()
        Dim circuitText As String = String.Empty
        Me.m_ManifoldCount = 0
        Me.m_CircuitCount = 0
        Me.TreeView1.Nodes.Clear()
        For Each manifoldItem As Manifold In Me.m_WaterTemp.Manifolds

            Me.m_ManifoldCount += 1

            Dim tn As TreeNode = New TreeNode

            ' Manifolds with their own water temperature control get a distinct image and show
            ' their heating supply temperature in brackets after the name.
            If manifoldItem.ManifoldSettings.HasWaterTempControl Then
                tn.ImageKey = "ManifoldWithTemp"
                tn.SelectedImageKey = "ManifoldWithTemp"

                tn.Text = manifoldItem.Name & "( " & App.AW.MeasureDisplayTemplates.TemperatureTemplate.ValueUnitsText(manifoldItem.Heating_SupplyTemperature) & ")"
            Else
                tn.ImageKey = "Manifold"
                tn.SelectedImageKey = "Manifold"

                tn.Text = manifoldItem.Name
            End If

            ' The Tag carries the model entity. NodeMouseClick casts it to CADEntity, and
            ' RefreshTreeValues tests its type to find the circuit nodes.
            tn.Tag = manifoldItem

            Me.TreeView1.Nodes.Add(tn)

            Dim circuits As CircuitsCollection = manifoldItem.Circuits
            ' Children are added in the order that SortByNumber leaves the collection in.
            circuits.SortByNumber()

            For Each circ As Circuit In circuits
                Me.m_CircuitCount += 1
                Dim tnC As TreeNode = New TreeNode

                ' The label suffix is the flow rate plus ΔT. A circuit that both heats and cools
                ' shows "heating / cooling" ΔT, as in "Name [flow , ΔT=a / b]". A circuit that
                ' does neither gets no suffix.
                If circ.IsRadiantHeating And circ.IsRadiantCooling Then
                    circuitText = " [" & LoopCADAddOnBase.MeasureInputTemplates.CircuitFlowTemplate.ValueText(circ.FlowRate) & " , ΔT=" & LoopCADAddOnBase.UnitTemplates.TemperatureDiffTemplate.ValueText(circ.Heating_ActualDeltaT) & " / " & LoopCADAddOnBase.UnitTemplates.TemperatureDiffTemplate.ValueText(circ.Cooling_ActualDeltaT) & "]"
                ElseIf circ.IsRadiantHeating Then
                    circuitText = " [" & LoopCADAddOnBase.MeasureInputTemplates.CircuitFlowTemplate.ValueText(circ.FlowRate) & " , ΔT=" & LoopCADAddOnBase.UnitTemplates.TemperatureDiffTemplate.ValueText(circ.Heating_ActualDeltaT) & "]"
                ElseIf circ.IsRadiantCooling Then
                    circuitText = " [" & LoopCADAddOnBase.MeasureInputTemplates.CircuitFlowTemplate.ValueText(circ.FlowRate) & " , ΔT=" & LoopCADAddOnBase.UnitTemplates.TemperatureDiffTemplate.ValueText(circ.Cooling_ActualDeltaT) & "]"
                Else
                    circuitText = String.Empty
                End If
                tnC.Text = circ.Name & circuitText
                ' The tooltip repeats the label and adds the circuit length on a second line.
                tnC.ToolTipText = tnC.Text & vbCrLf & LoopCADAddOnBase.MeasureInputTemplates.CircuitLengthTemplate.ValueUnitsText(circ.Length)

                If circ.HasActuator Then
                    tnC.ImageKey = "CircuitAct"
                Else
                    tnC.ImageKey = "Circuit"
                End If

                tnC.Tag = circ

                tn.Nodes.Add(tnC)

            Next


            ' Expanded so that every circuit row is visible, which the fixed height below relies
            ' on.
            tn.ExpandAll()

        Next

        ' Sizes the tree to show every row with scrolling off, using (manifolds + supply circuits)
        ' × (ItemHeight + 2) + 4. Two manifolds and six circuits with ItemHeight 16 give 8 × 18 +
        ' 4 = 148 pixels.
        Me.TreeView1.Height = (Me.m_WaterTemp.Manifolds.Count + Me.m_WaterTemp.Circuits.Count) * (Me.TreeView1.ItemHeight + 2) + 4
        TreeView1.Scrollable = False


        ' The lock shows when either temperature was set by the user instead of being left to the
        ' model.
        If WaterTemp.IsUserHeatingTemp Or WaterTemp.IsUserCoolingTemp Then
            LockPicture.Visible = True
        Else
            LockPicture.Visible = False
        End If

    End Sub


    Public ReadOnly Property WaterTemp() As WaterTemperatureSupply
        Get
            Return m_WaterTemp
        End Get
    End Property

    ''' <summary>
    ''' The cooling upper bound is the document's above-grade room cooling temperature minus a 3 °F
    ''' difference.
    ''' </summary>
    Private ReadOnly Property GetMaxRCTemperature() As Measure(Of UnitTemperature)
        Get
            Return Me.m_Doc.DesignSettings.RoomCoolingTempAboveGrade - 3 * UnitTemperatureDiff.Fahernheit
        End Get
    End Property

    ''' <summary>
    ''' Resyncs both sliders and input boxes from the model, then either rebuilds the tree or
    ''' updates circuit labels and images in place. It recurses into child nodes, and each nested
    ''' call repeats the slider resync and the count check.
    ''' </summary>
    Public Sub RefreshTreeValues(ByVal nodes As TreeNodeCollection)
        ' Returns early once the control is disposed so that no released child control is touched.
        If Me.IsDisposed Then
            Exit Sub
        End If
        m_IsUpdating = True
        ' Heating and cooling each have their own Try with an empty Catch, so any exception from
        ' assigning a slider is discarded. The Finally always clears m_IsUpdating.
        Try
            If Not Me.m_WaterTemp.Heating_Temperature Is Nothing Then
                WaterTempSlider.Value = CInt(Me.m_WaterTemp.Heating_Temperature.ConvertTo(UnitTemperature.Fahernheit))
                WaterTempSlider.Refresh()
                WaterTempInputBox.Rebind()
            Else
                WaterTempSlider.Value = 0
            End If
        Catch
        Finally
            m_IsUpdating = False
        End Try

        m_IsUpdating = True
        Try
            If Not Me.m_WaterTemp.Cooling_Temperature Is Nothing Then
                ' The cooling bounds are recomputed from the current document before Value is
                ' assigned, so the value is set against the current range.
                RCWaterTempSlider.Minimum = CInt(Math.Ceiling(CoolingCalculations.MinSupplyTemp(Me.m_Doc).ConvertTo(UnitTemperature.Fahernheit)))

                RCWaterTempSlider.Maximum = CInt(Math.Ceiling(Me.GetMaxRCTemperature.ConvertTo(UnitTemperature.Fahernheit)))
                RCWaterTempSlider.Value = CInt(Me.m_WaterTemp.Cooling_Temperature.ConvertTo(UnitTemperature.Fahernheit))
                RCWaterTempSlider.Refresh()
                RCWaterTempInputTextBox.Rebind()
            Else
                RCWaterTempSlider.Value = 0
            End If
        Catch
        Finally
            m_IsUpdating = False
        End Try

        Dim circuitText As String = String.Empty
        ' A rebuild happens only when a count differs from the last LoadTree. A change that keeps
        ' both counts equal takes the in-place path.
        If Not Me.m_WaterTemp.Manifolds.Count = Me.m_ManifoldCount Or Not Me.m_CircuitCount = Me.m_WaterTemp.Circuits.Count Then
            LoadTree()
        Else

            If WaterTemp.IsUserHeatingTemp Or WaterTemp.IsUserCoolingTemp Then
                LockPicture.Visible = True
            Else
                LockPicture.Visible = False
            End If

            For Each node As TreeNode In nodes
                If node.Tag IsNot Nothing Then
                    ' Select Case True runs the first matching TypeOf branch. The Manifold branch
                    ' is empty, so manifold labels keep the text set by LoadTree.
                    Select Case True
                        Case TypeOf node.Tag Is Manifold
                        Case TypeOf node.Tag Is Circuit
                            Dim circ As Circuit = CType(node.Tag, Circuit)
                            If circ.IsRadiantHeating And circ.IsRadiantCooling Then
                                circuitText = " [" & LoopCADAddOnBase.MeasureInputTemplates.CircuitFlowTemplate.ValueText(circ.FlowRate) & " , ΔT=" & LoopCADAddOnBase.UnitTemplates.TemperatureDiffTemplate.ValueText(circ.Heating_ActualDeltaT) & " / " & LoopCADAddOnBase.UnitTemplates.TemperatureDiffTemplate.ValueText(circ.Cooling_ActualDeltaT) & "]"
                            ElseIf circ.IsRadiantHeating Then
                                circuitText = " [" & LoopCADAddOnBase.MeasureInputTemplates.CircuitFlowTemplate.ValueText(circ.FlowRate) & " , ΔT=" & LoopCADAddOnBase.UnitTemplates.TemperatureDiffTemplate.ValueText(circ.Heating_ActualDeltaT) & "]"
                            ElseIf circ.IsRadiantCooling Then
                                circuitText = " [" & LoopCADAddOnBase.MeasureInputTemplates.CircuitFlowTemplate.ValueText(circ.FlowRate) & " , ΔT=" & LoopCADAddOnBase.UnitTemplates.TemperatureDiffTemplate.ValueText(circ.Cooling_ActualDeltaT) & "]"
                            Else
                                circuitText = String.Empty
                            End If
                            node.Text = circ.Name & circuitText

                            If circ.HasActuator Then
                                node.ImageKey = "CircuitAct"
                            Else
                                node.ImageKey = "Circuit"
                            End If

                    End Select
                End If

                ' Depth-first recursion brings the circuit children of each manifold node through
                ' the same update.
                If node.Nodes.Count > 0 Then
                    RefreshTreeValues(node.Nodes)
                End If

            Next
        End If
    End Sub

    ''' <summary>
    ''' Entry point for the host: it applies the current heating and cooling enablement to the
    ''' slider panels, then refreshes from the root nodes.
    ''' </summary>
    Friend Sub RefreshTree()

        Me.WaterTempSliderPanel.Visible = m_WaterTemp.IsHeatingEnabled
        Me.RCWaterTempSliderPanel.Visible = m_WaterTemp.IsCoolingEnabled

        RefreshTreeValues(Me.TreeView1.Nodes)
    End Sub

    ''' <summary>
    ''' Losing validation on a slider ends its edit, so the next change on that slider starts a new
    ''' transaction.
    ''' </summary>
    Private Sub WaterTempSlider_Validated(ByVal sender As Object, ByVal e As EventArgs) Handles RCWaterTempSlider.Validated, WaterTempSlider.Validated
        If sender Is Me.WaterTempSlider Then
            m_StartHeatingTransaction = True
        End If
        If sender Is Me.RCWaterTempSlider Then
            m_StartCoolingTransaction = True
        End If
    End Sub

    ''' <summary>
    ''' Ignored while m_IsUpdating is set and when the constructor left the control disabled. A
    ''' single handler serves both sliders, with the sender choosing the heating or cooling branch.
    ''' </summary>
    Private Sub WaterTempSlider_ValueChanged(ByVal sender As Object, ByVal e As EventArgs) Handles RCWaterTempSlider.ValueChanged, WaterTempSlider.ValueChanged
        If Not m_WaterTemp Is Nothing And Not m_IsUpdating Then
            'Heating Temperature
            If sender Is Me.WaterTempSlider Then
                ' The first change after a re-arm begins a transaction and opens the supply for
                ' writing. The commit follows the assignment, and clearing the flag keeps further
                ' changes from opening another transaction.
                If m_StartHeatingTransaction Then
                    'Begin transaction only the first time the value changed event is triggered
                    App.AW.BeginTransaction("Edit Heating Water Temperature")
                    m_WaterTemp.OpenForWrite()
                End If
                ' A slider move marks the heating temperature as user-set, which turns on the lock
                ' icon that the reset handler clears.
                m_WaterTemp.IsUserHeatingTemp = True

                ' The slider's integer times the Fahrenheit unit gives a Measure, so a value of
                ' 140 becomes 140 °F.
                m_WaterTemp.Heating_Temperature = Me.WaterTempSlider.Value * UnitTemperature.Fahernheit
                ' Rebinding pushes the new model value into the input box.
                Me.WaterTempInputBox.BindValue(m_WaterTemp, "Heating_Temperature", LoopCADAddOnBase.MeasureInputTemplates.WaterTemperatureTemplate)
                If m_StartHeatingTransaction Then
                    'Commit transaction at the end of the value changing (first time)
                    App.AW.CurrentDocument.CommitTransactionNoEvents()
                    m_StartHeatingTransaction = False
                End If
                WaterTempSlider.Refresh()
                WaterTempInputBox.Refresh()
                Try
                    RaiseEvent TemperatureUpdated()
                Catch
                    'Do Nothing
                End Try
            End If

            'Cooling Temperature
            If sender Is Me.RCWaterTempSlider Then
                If m_StartCoolingTransaction Then
                    'Begin transaction only the first time the value changed event is triggered
                    App.AW.BeginTransaction("Edit Cooling Water Temperature")
                    m_WaterTemp.OpenForWrite()
                End If
                ' Same sequence as heating: the cooling flag is set, the value is assigned and the
                ' input box is rebound, with the transaction only on the first change.
                m_WaterTemp.IsUserCoolingTemp = True
                m_WaterTemp.Cooling_Temperature = Me.RCWaterTempSlider.Value * UnitTemperature.Fahernheit
                Me.RCWaterTempInputTextBox.BindValue(m_WaterTemp, "Cooling_Temperature", LoopCADAddOnBase.MeasureInputTemplates.CoolingWaterTemperatureTemplate)
                If m_StartCoolingTransaction Then
                    'Commit transaction at the end of the value changing (first time)

                    App.AW.CurrentDocument.CommitTransactionNoEvents()
                    m_StartCoolingTransaction = False
                End If
                RCWaterTempSlider.Refresh()
                RCWaterTempInputTextBox.Refresh()
                Try
                    RaiseEvent CoolingTemperatureUpdated()
                Catch
                    'Do Nothing
                End Try
            End If


            ' Runs after either branch so that the circuit labels show the model's flow and ΔT
            ' after the change.
            RefreshTreeValues(Me.TreeView1.Nodes)
            TreeView1.Refresh()
        End If

    End Sub

    ''' <summary>
    ''' Wired to ResetLabel.Click. It clears both user-set flags in one transaction, then reads the
    ''' temperatures back into the sliders and input boxes. Only the heating transaction flag is
    ''' re-armed here.
    ''' </summary>
    Private Sub LockPicture_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ResetLabel.Click

        App.AW.BeginTransaction("Reset Water Supply Temperature")

        m_WaterTemp.OpenForWrite()

        m_WaterTemp.IsUserHeatingTemp = False
        m_WaterTemp.IsUserCoolingTemp = False
        m_StartHeatingTransaction = True

        App.AW.CurrentDocument.CommitTransactionNoEvents()
        Try
            RaiseEvent TemperatureUpdated()
        Catch
            'Do Nothing
        End Try

        ' The Try is empty and the work runs in Finally. m_IsUpdating keeps the slider assignments
        ' from marking the values user-set again.
        m_IsUpdating = True
        Try

        Catch
        Finally
            ' A temperature that is Nothing after the reset disables its slider and input box.
            ' Nothing in this control enables them again.
            If m_WaterTemp.Heating_Temperature Is Nothing Then
                WaterTempSlider.Enabled = False
                WaterTempInputBox.Enabled = False

            Else
                WaterTempSlider.Value = CInt(m_WaterTemp.Heating_Temperature.ConvertTo(UnitTemperature.Fahernheit))
                WaterTempSlider.Refresh()

            End If

            If m_WaterTemp.Cooling_Temperature Is Nothing Then
                RCWaterTempSlider.Enabled = False
                RCWaterTempInputTextBox.Enabled = False
            Else
                RCWaterTempSlider.Value = CInt(m_WaterTemp.Cooling_Temperature.ConvertTo(UnitTemperature.Fahernheit))
                RCWaterTempSlider.Refresh()
            End If
        End Try

        m_IsUpdating = False

        m_WaterTemp.IsUserHeatingTemp = False
        m_WaterTemp.IsUserCoolingTemp = False

        ' The input boxes are rebound after the sliders so that they show the values read back
        ' after the reset.
        RCWaterTempInputTextBox.BindValue(m_WaterTemp, "Cooling_Temperature", LoopCADAddOnBase.MeasureInputTemplates.CoolingWaterTemperatureTemplate)
        WaterTempInputBox.BindValue(m_WaterTemp, "Heating_Temperature", LoopCADAddOnBase.MeasureInputTemplates.WaterTemperatureTemplate)

        RefreshTreeValues(Me.TreeView1.Nodes)

        ' Full document validation follows the reset, as it follows a slider release and an
        ' input-box validation.
        App.AW.DetailedValidateDocument()

    End Sub

    Private Sub WaterTempSlider_ValueChanging(ByVal sender As Object, ByVal e As DevComponents.DotNetBar.CancelIntValueEventArgs) Handles RCWaterTempSlider.ValueChanging, WaterTempSlider.ValueChanging
    End Sub

    Public ReadOnly Property SelectedItem() As CADEntity
        Get
            Return m_SelectedItem
        End Get
    End Property

    ''' <summary>
    ''' Only a left click on a node with a non-Nothing Tag selects anything. DirectCast needs the
    ''' Tag to be a CADEntity, and every Tag set in LoadTree is a Manifold or a Circuit.
    ''' </summary>
    Private Sub NodeMouseClick(ByVal sender As Object, ByVal e As TreeNodeMouseClickEventArgs) Handles TreeView1.NodeMouseClick
        If e.Button = Windows.Forms.MouseButtons.Left Then
            If e.Node Is Nothing Then
                Exit Sub
            End If

            Dim node_ As TreeNode = e.Node

            If node_.Tag Is Nothing Then
                Exit Sub
            End If

            m_SelectedItem = DirectCast(node_.Tag, CADEntity)

            RaiseEvent ItemSelected(Me, Nothing)
        End If
    End Sub

    ''' <summary>
    ''' After raising its event, each box moves its slider under m_IsUpdating, re-arms the
    ''' transaction flag and validates the document. Only the heating box can set the user flag.
    ''' </summary>
    Private Sub WaterTempInputBox_Validated(ByVal sender As Object, ByVal e As EventArgs) Handles RCWaterTempInputTextBox.Validated, WaterTempInputBox.Validated
        If sender Is Me.WaterTempInputBox Then
            ' A typed temperature other than the slider's is the user's, as a slider move is.
            If m_WaterTemp?.Heating_Temperature IsNot Nothing AndAlso CInt(m_WaterTemp.Heating_Temperature.ConvertTo(UnitTemperature.Fahernheit)) <> WaterTempSlider.Value Then m_WaterTemp.IsUserHeatingTemp = True
            RaiseEvent TemperatureUpdated()
            m_IsUpdating = True
            Try

                WaterTempSlider.Value = CInt(m_WaterTemp.Heating_Temperature.ConvertTo(UnitTemperature.Fahernheit))
                Me.WaterTempSlider.Refresh()
                m_StartHeatingTransaction = True
                App.AW.DetailedValidateDocument()
            Catch
            Finally
                m_IsUpdating = False
            End Try
        End If

        If sender Is Me.RCWaterTempInputTextBox Then
            RaiseEvent CoolingTemperatureUpdated()
            m_IsUpdating = True
            Try

                RCWaterTempSlider.Value = CInt(m_WaterTemp.Cooling_Temperature.ConvertTo(UnitTemperature.Fahernheit))
                Me.RCWaterTempSlider.Refresh()
                m_StartCoolingTransaction = True
                App.AW.DetailedValidateDocument()
            Catch
            Finally
                m_IsUpdating = False
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Releasing the mouse ends a drag. It re-arms that slider's transaction flag and runs document
    ''' validation once, not on every change.
    ''' </summary>
    Private Sub WaterTempSlider_MouseUp(ByVal sender As Object, ByVal e As MouseEventArgs) Handles RCWaterTempSlider.MouseUp, WaterTempSlider.MouseUp


        If sender Is Me.WaterTempSlider Then
            m_StartHeatingTransaction = True
        End If

        If sender Is Me.RCWaterTempSlider Then
            m_StartCoolingTransaction = True
        End If


        App.AW.DetailedValidateDocument()
    End Sub

    Private Sub m_Doc_AfterUndo(ByVal sender As Object, ByVal e As UndoManagerEventArgs) _
Handles m_Doc.AfterUndo, m_Doc.AfterRedo
    End Sub

    ''' <summary>
    ''' Opens the water temperature properties command for this control's supply.
    ''' </summary>
    Private Sub PropertiesLabel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PropertiesLabel.Click
        Dim sd As New ShowWaterTempPropertiesCommand(Me.WaterTemp)
        sd.Execute()
    End Sub
End Class
