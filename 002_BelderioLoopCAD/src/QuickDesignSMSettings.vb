' Edits the quick design settings of one snow-melt area through this form. Init wraps the area in
' an EntityCollection, InitializeSnowMeltData builds PropertyValue wrappers over named property
' paths of that collection, and InitializeGUI binds the form's controls to those wrappers. Edits
' reach the wrappers through bindings or event handlers, and DoUpdate then calls UpdateObjects on
' each wrapper. The initializing flag is held while data and GUI are rebuilt, so the handlers
' ignore events raised by that rebuild. The circuit length label is recomputed after changes to
' spacing, circuit count or leader length.
Imports Belderio.CAD
Imports Belderio.CAD.Application
Imports Belderio.CAD.Document
Imports Belderio.CAD.Document.DrawingEntities
Imports Belderio.Library
Imports Belderio.LoopCAD.QuickDesignUI
Imports Belderio.Radiant
Imports Belderio.Units

Public Class QuickDesignSMSettings

    ''' <summary>
    ''' Bindable source for the circuit length label. It has no change event and caches nothing, so
    ''' the label only shows a new length when UpdateSpacingView pushes it.
    ''' </summary>
    Private Class CircuitLengthView

        Private owner As QuickDesignSMSettings

        Public Sub New(owner As QuickDesignSMSettings)
            Me.owner = owner
        End Sub

        ''' <summary>
        ''' Recomputed on every read from the owner's current circuit count, leader length, spacing
        ''' and area wrappers. It needs InitializeSnowMeltData to have run first, because it
        ''' dereferences those wrappers.
        ''' </summary>
        Public ReadOnly Property CircuitLength As Measure(Of UnitLength)
            Get
                Dim length = QuickDesignRoomSettingsUtilities.CalculateCircuitLength(
                owner.PropertyValue_NumCircuits.Value,
                owner.PropertyValue_LeaderLength.Value,
                owner.PropertyValue_Spacing.Value,
                owner.PropertyValue_Area.Value)


                Return length
            End Get
        End Property


    End Class

    ''' <summary>
    ''' Each wrapper targets one property path on the entities in entityCollection_Circuits. All of
    ''' them are replaced on every Init and RefreshView.
    ''' </summary>
    Private PropertyValue_Area As PropertyValue(Of Measure(Of UnitArea))
    Private PropertyValue_NumCircuits As PropertyValue(Of Integer)
    Private PropertyValue_LeaderLength As PropertyValue(Of Measure(Of UnitLength))
    Private PropertyValue_Spacing As PropertyValue(Of Measure(Of UnitLength))
    Private PropertyValue_SMDefaultSpacing As PropertyValue(Of Measure(Of UnitLength))
    Private PropertyValue_SMTubeTypeID As PropertyValue(Of String)
    Private PropertyValue_Manifold As PropertyValue(Of Manifold)
    Private PropertyValue_AutoCalculateNumCircuits As PropertyValue(Of Boolean)
    Private MeasureInputTemplate_Spacing As MeasureInputTemplate(Of UnitLength)
    Private internalTubeTypeList As TubeTypeCollection
    Private entityCollection_Circuits As EntityCollection
    Private lengthView As CircuitLengthView
    ''' <summary>
    ''' True only while Init or RefreshView rebuilds data and bindings. The change handlers exit
    ''' early while it is set.
    ''' </summary>
    Private initializing As Boolean


    Private ReadOnly Property TubeTypeList As TubeTypeCollection
        Get
            Return internalTubeTypeList
        End Get
    End Property
    Public Event SpacingChanged As EventHandler(Of EventArgs)


    ''' <summary>
    ''' Must run before RefreshView, because InitializeSnowMeltData reads element 0 of the
    ''' collection created here.
    ''' </summary>
    Public Sub Init(SnowMelt As SnowMeltArea)
        Me.initializing = True

        Me.entityCollection_Circuits = New EntityCollection

        Me.entityCollection_Circuits.Add(SnowMelt)

        Me.InitializeSnowMeltData()
        Me.InitializeGUI()

        Me.initializing = False
    End Sub

    ''' <summary>
    ''' Rebuilds the wrappers and bindings against the same area, picking up the area's current
    ''' values.
    ''' </summary>
    Public Sub RefreshView()
        Me.initializing = True

        Me.InitializeSnowMeltData()
        Me.InitializeGUI()

        Me.initializing = False
    End Sub

    ''' <summary>
    ''' Each null check lets this run before Init without failing.
    ''' </summary>
    Public Sub DoUpdate()

        If Not Me.PropertyValue_NumCircuits Is Nothing Then
            Me.PropertyValue_NumCircuits.UpdateObjects()
        End If

        If Not Me.PropertyValue_LeaderLength Is Nothing Then
            Me.PropertyValue_LeaderLength.UpdateObjects()
        End If

        If Not Me.PropertyValue_Spacing Is Nothing Then
            Me.PropertyValue_Spacing.UpdateObjects()
        End If

        ' Default spacing is copied from the design spacing after spacing has been pushed. Both
        ' values therefore end up equal on the area.
        If Not Me.PropertyValue_SMDefaultSpacing Is Nothing And Not Me.PropertyValue_Spacing Is Nothing Then
            Me.PropertyValue_SMDefaultSpacing.Value = Me.PropertyValue_Spacing.Value
            Me.PropertyValue_SMDefaultSpacing.UpdateObjects()
        End If

        If Not Me.PropertyValue_SMTubeTypeID Is Nothing Then
            Me.PropertyValue_SMTubeTypeID.UpdateObjects()
        End If

        If Not Me.PropertyValue_Manifold Is Nothing Then
            Me.PropertyValue_Manifold.UpdateObjects()
        End If

        If Not Me.PropertyValue_AutoCalculateNumCircuits Is Nothing Then
            Me.PropertyValue_AutoCalculateNumCircuits.UpdateObjects()
        End If


    End Sub

    Private Sub InitializeSnowMeltData()
        ' The collection holds the single area added in Init.
        Dim SnowMelt As SnowMeltArea = Me.entityCollection_Circuits(0)

        Me.PropertyValue_AutoCalculateNumCircuits = New PropertyValue(Of Boolean)(Me.entityCollection_Circuits, "LayoutSettings.AutoCalculateNumCircuits")
        Me.PropertyValue_Area = New PropertyValue(Of Measure(Of UnitArea))(Me.entityCollection_Circuits, "AvailableCircuitArea")
        Me.PropertyValue_NumCircuits = New PropertyValue(Of Integer)(Me.entityCollection_Circuits, "LayoutSettings.NumCircuits")
        Me.PropertyValue_LeaderLength = New PropertyValue(Of Measure(Of UnitLength))(Me.entityCollection_Circuits, "QuickDesignLeaderLength")
        Me.PropertyValue_Spacing = New PropertyValue(Of Measure(Of UnitLength))(Me.entityCollection_Circuits, "LayoutSettings.Spacing")
        Me.PropertyValue_SMDefaultSpacing = New PropertyValue(Of Measure(Of UnitLength))(Me.entityCollection_Circuits, "SnowMeltPanel.RadiantPanel.DefaultSpacing")
        Me.PropertyValue_SMTubeTypeID = New PropertyValue(Of String)(Me.entityCollection_Circuits, "SnowMeltPanel.ActualTubeTypeID")
        Me.PropertyValue_Manifold = New PropertyValue(Of Manifold)(Me.entityCollection_Circuits, "QuickDesignManifold")


        ' The spacing input template depends on the area's attachment method and the workspace
        ' unit system. Imperial selects the IMP template, and any other system selects the SI
        ' template.
        Dim attachmentMethod As AttachmentMethod = LoopCADAddOnBase.RadiantProvider.SafeGetAttachmentMethod(SnowMelt.RadiantPanel.RadiantPanel.PanelStructure.AttachmentMethod)

        If Belderio.CAD.Application.App.ApplicationWorkspace.UnitSettings.UnitSystem = UnitSystem.Imperial Then
            Me.MeasureInputTemplate_Spacing = attachmentMethod.IMPSpacingInputTemplate
        Else
            Me.MeasureInputTemplate_Spacing = attachmentMethod.SISpacingInputTemplate
        End If

        ' Rebuilt on each call from the tube types compatible with the attachment method, then
        ' sorted.
        Me.internalTubeTypeList = New TubeTypeCollection()

        Me.internalTubeTypeList.Add(attachmentMethod.CompatibleTubeTypes)
        Me.internalTubeTypeList.Sort()
    End Sub

    Private Sub InitializeGUI()


        ' The circuit count input is not data-bound. Its value is copied in once here and written
        ' back by NumCircuitsIntegerInput_ValueChanged.
        Me.NumCircuitsIntegerInput.AllowEmptyState = True
        Me.NumCircuitsIntegerInput.DataBindings.Clear()
        Me.NumCircuitsIntegerInput.Value = Me.PropertyValue_NumCircuits.Value

        Me.LeaderLengthMeasureInputTextBox.BindValue(Me.PropertyValue_LeaderLength, "Value", LoopCADAddOnBase.MeasureInputTemplates.CircuitLeaderLengthTemplate)

        Me.DesignSpacingMeasureInputComboBox.BindValue(Me.PropertyValue_Spacing, "Value", Me.MeasureInputTemplate_Spacing)

        Me.ManifoldComboBoxEx.DataBindings.Clear()

        Dim ManifoldList As ManifoldCollection = Me.GetAvailableManifolds

        Me.ManifoldComboBoxEx.DataSource = ManifoldList
        Me.ManifoldComboBoxEx.DisplayMember = "Name"
        Me.ManifoldComboBoxEx.ValueMember = "ID"

        ' The manifold binding is added only when the list is not empty. Otherwise a selection in
        ' this combo is not written to the area.
        If ManifoldList.Count > 0 Then
            ' Binds on SelectedItem, so the wrapper receives the Manifold object itself.
            Me.ManifoldComboBoxEx.DataBindings.Add(New Binding("SelectedItem", Me.PropertyValue_Manifold, "Value"))
        End If
        Me.TubeTypeComboBoxEx.DataBindings.Clear()
        Me.TubeTypeComboBoxEx.DataSource = Me.TubeTypeList
        Me.TubeTypeComboBoxEx.DisplayMember = "Text"
        Me.TubeTypeComboBoxEx.ValueMember = "ID"

        ' Binds on SelectedValue, so the wrapper receives the tube type's ID string, not the item.
        Me.TubeTypeComboBoxEx.DataBindings.Add(New Binding("SelectedValue", Me.PropertyValue_SMTubeTypeID, "Value"))

        ' A new view is created on each GUI build, and the label is bound to its CircuitLength
        ' property.
        Me.lengthView = New CircuitLengthView(Me)

        Me.CircuitLengthMeasureLabel.BindValue(Me.lengthView, "CircuitLength", LoopCADAddOnBase.MeasureInputTemplates.CircuitLengthTemplate)


    End Sub

    ''' <summary>
    ''' Collects the floorplan's manifolds, keeping only the first one seen for each ID, and sorts
    ''' them by name. A floorplan with no manifolds yields an empty list.
    ''' </summary>
    Private Function GetAvailableManifolds() As ManifoldCollection

        Dim SnowMelt As SnowMeltArea = Me.entityCollection_Circuits(0)

        Dim ManifoldList As New ManifoldCollection

        For Each item In SnowMelt.Floorplan.Manifolds
            If Not ManifoldList.Contains(item.ID) Then
                ManifoldList.Add(item)
            End If
        Next

        ManifoldList.SortByName()

        Return ManifoldList
    End Function

    ''' <summary>
    ''' After a committed spacing choice, the length label is refreshed and SpacingChanged is raised
    ''' for listeners.
    ''' </summary>
    Private Sub DesignSpacingMeasureInputComboBox_SelectionChangeCommitted(sender As Object, e As EventArgs) Handles DesignSpacingMeasureInputComboBox.SelectionChangeCommitted
        If Me.initializing Then Exit Sub

        Me.UpdateSpacingView()

        RaiseEvent SpacingChanged(Me, New EventArgs)
    End Sub

    Private Sub UpdateSpacingView()
        Me.CircuitLengthMeasureLabel.SetValue(Me.lengthView.CircuitLength)
    End Sub

    ''' <summary>
    ''' Zero is treated as a request for automatic calculation. It stores count 0 and turns
    ''' auto-calculate on. For example, entering 4 stores 4 and turns auto-calculate off, while
    ''' entering 0 stores 0 and turns it on.
    ''' </summary>
    Private Sub NumCircuitsIntegerInput_ValueChanged(sender As Object, e As EventArgs) Handles NumCircuitsIntegerInput.ValueChanged
        If Me.initializing Then Exit Sub

        If Me.NumCircuitsIntegerInput.Value = 0 Then
            Me.PropertyValue_NumCircuits.Value = 0
            Me.PropertyValue_AutoCalculateNumCircuits.Value = True
        Else
            Me.PropertyValue_NumCircuits.Value = Me.NumCircuitsIntegerInput.Value

            ' The wrapper is read back instead of the input. If the stored count comes back as 0,
            ' auto-calculate is still turned on.
            If Me.PropertyValue_NumCircuits.Value = 0 Then
                Me.PropertyValue_AutoCalculateNumCircuits.Value = True

            Else
                Me.PropertyValue_AutoCalculateNumCircuits.Value = False
            End If


        End If

        ' The circuit count feeds the length calculation, so the label is refreshed.
        Me.UpdateSpacingView()

    End Sub

    ''' <summary>
    ''' Runs only after the leader length text has passed validation, so the label is recomputed
    ''' from a committed value.
    ''' </summary>
    Private Sub LeaderLengthMeasureInputTextBox_Validated(sender As Object, e As EventArgs) Handles LeaderLengthMeasureInputTextBox.Validated

        Me.UpdateSpacingView()

    End Sub
End Class
