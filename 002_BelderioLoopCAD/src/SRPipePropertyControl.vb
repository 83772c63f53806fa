' A property panel for supply/return pipe entities that binds one or more selected entities to
' labels, a length input and a tube-type combo through the nested PipeBinder. Initialize stores
' the entities and calls RefreshDisplay, which builds a fresh binder, binds the controls and fills
' the combo. Combo choices change only the binder's values. Nothing reaches the entities until
' DoUpdate opens them for write and pushes the editable properties back, so Initialize must run
' before DoUpdate.
Imports Belderio.CAD.Application
Imports Belderio.CAD.Document
Imports Belderio.CAD.Document.DrawingEntities
Imports Belderio.Library
Imports Belderio.Units

Public Class SRPipePropertyControl
    Implements IEntityPropertyControl

#Region " Private class for data binding "

    ''' <summary>
    ''' Holds one PropertyValue per pipe property, each read across the whole entity collection.
    ''' HasMultipleValues marks properties on which the selected entities disagree.
    ''' </summary>
    Private Class PipeBinder

        Public Property TubeTypeID As PropertyValue(Of String)
        Public Property TubeFamilyID As PropertyValue(Of String)
        Public Property IsAutoSized As PropertyValue(Of Boolean)
        Public Property Length As PropertyValue(Of Measure(Of UnitLength))
        Public Property AdditionalLength As PropertyValue(Of Measure(Of UnitLength))
        Public Property FlowRate As PropertyValue(Of Measure(Of UnitVolumetricFlowRate))
        Public Property HeadLoss As PropertyValue(Of Measure(Of UnitPressure))

        Public ReadOnly Property TotalHeadLossValue As Measure(Of UnitPressure)
            Get
                ' Shows twice the stored head loss, for example 3 kPa stored becomes 6 kPa shown.
                ' It stays Nothing when the stored value is Nothing.
                Return If(HeadLoss.Value Is Nothing, Nothing, 2 * HeadLoss.Value)
            End Get
        End Property

        Public ReadOnly Property Velocity() As Measure(Of UnitVelocity)
            Get
                ' Velocity is computed only when every selected pipe shares one known tube type and
                ' one flow rate. Otherwise it is Nothing: a drawn pipe is unsized (tube type "")
                ' until sized, and shows no velocity, as the pipe editor's tooltip.
                If Not (TubeTypeID.HasMultipleValues Or FlowRate.HasMultipleValues) AndAlso LoopCADAddOnBase.RadiantProvider.SupplyReturnPlumbingData.TubeTypes.Contains(TubeTypeID.Value) Then

                    Dim v As Measure(Of UnitVelocity)
                    Dim t = LoopCADAddOnBase.RadiantProvider.SupplyReturnPlumbingData.TubeTypes(TubeTypeID.Value)
                    ' Takes the tube's SizeID as a diameter and gets the circle's area, pi·(d/2)².
                    ' A SizeID of 20 gives about 314.16, and the flow rate divided by this area
                    ' gives the velocity.
                    Dim asqmm As Measure(Of UnitArea) = Math.PI * ((t.SizeID / 2) ^ 2)
                    v = FlowRate.Value / asqmm
                    Return v
                End If
                Return Nothing
            End Get
        End Property

        ''' <summary>
        ''' Kept from Initialize so that DoUpdate writes back to the same entities that were read.
        ''' </summary>
        Private entityCollection As EntityCollection

        Public Sub Initialize(en As EntityCollection)

            entityCollection = en

            ' Entity property names do not always match the binder's names. IsAutoSized reads
            ' "AutoSize" and HeadLoss reads "TotalHeadloss".
            Me.TubeTypeID = New PropertyValue(Of String)(entityCollection, "TubeTypeID")
            Me.TubeFamilyID = New PropertyValue(Of String)(entityCollection, "TubeFamilyID")
            Me.IsAutoSized = New PropertyValue(Of Boolean)(entityCollection, "AutoSize")
            Me.Length = New PropertyValue(Of Measure(Of UnitLength))(entityCollection, "Length")
            Me.FlowRate = New PropertyValue(Of Measure(Of UnitVolumetricFlowRate))(entityCollection, "FlowRate")
            Me.HeadLoss = New PropertyValue(Of Measure(Of UnitPressure))(entityCollection, "TotalHeadloss")
            Me.AdditionalLength = New PropertyValue(Of Measure(Of UnitLength))(entityCollection, "AdditionalLength")

        End Sub

        ''' <summary>
        ''' Writes back only the four editable properties; Length, FlowRate and HeadLoss are
        ''' display-only. The entities are opened for write before any UpdateObjects call.
        ''' </summary>
        Public Sub DoUpdate()

            entityCollection.OpenAllForWrite()
            Me.TubeTypeID.UpdateObjects()
            Me.TubeFamilyID.UpdateObjects()
            Me.IsAutoSized.UpdateObjects()
            Me.AdditionalLength.UpdateObjects()
        End Sub


    End Class


#End Region

    Private PipeBinderVal As PipeBinder

    Private DataItems As DataItemCollection


    Private Entities As EntityCollection

    Public Sub Initialize(entities As EntityCollection) Implements IEntityPropertyControl.Initialize
        Me.Entities = entities
        RefreshDisplay()
    End Sub

    ''' <summary>
    ''' Wraps a single entity in a one-item collection so that both overloads share the same setup
    ''' path.
    ''' </summary>
    Public Sub Initialize(entity As Belderio.CAD.Document.DrawingEntities.CADEntity) Implements Belderio.CAD.Application.IEntityPropertyControl.Initialize

        Dim entities As New EntityCollection
        entities.Add(entity)
        Initialize(entities)

    End Sub

    Private ReadOnly Property Title As String Implements IEntityPropertyControl.Title
        Get
            Return "Pipe Properties"
        End Get
    End Property

    ''' <summary>
    ''' Relies on the binder that RefreshDisplay created, so Initialize must have run first.
    ''' </summary>
    Public Sub DoUpdate() Implements IEntityPropertyControl.DoUpdate


        PipeBinderVal.DoUpdate()

    End Sub

    Public Sub RefreshDisplay() Implements IEntityPropertyControl.RefreshDisplay

        ' A new binder on each refresh makes every value be read again from the entities. The
        ' binding paths such as "Length.value" reach into each PropertyValue's Value.
        PipeBinderVal = New PipeBinder
        PipeBinderVal.Initialize(Entities)

        LengthMeasureLabel.BindValue(PipeBinderVal, "Length.value", App.AW.MeasureInputTemplates.PipeLengthTemplate)

        AdditionalLengthMeasureInputTextBox.BindValue(PipeBinderVal, "AdditionalLength.value", App.AW.MeasureInputTemplates.PipeLengthTemplateAllowZero)


        ' Must follow the binder setup because SetupCombo reads TubeTypeID and IsAutoSized from
        ' it.
        SetupCombo()

        ' Drawing-only documents leave the flow, velocity and head-loss labels unbound.
        If Not App.AW.CurrentDocument.DesignSettings.DrawingOnly Then

            FlowRateMeasureLabel.BindValue(PipeBinderVal, "FlowRate.value", LoopCADAddOnBase.MeasureInputTemplates.CircuitFlowTemplate)
            VelocityMeasureLabel.BindValue(PipeBinderVal, "Velocity", LoopCADAddOnBase.MeasureInputTemplates.CircuitVelocityTemplate)
            HeadLossMeasureLabel.BindValue(PipeBinderVal, "TotalHeadLossValue", LoopCADAddOnBase.MeasureInputTemplates.PressureTemplate)

        End If

    End Sub

    Private Sub SetupCombo()

        ' Tube families come first, keyed by family ID with the text "Auto Size - " plus the
        ' family name. Each tube type follows, keyed by its own ID.
        Me.DataItems = New DataItemCollection
        For Each tubeFamily In LoopCADAddOnBase.RadiantProvider.SupplyReturnPlumbingData.TubeTypes.TubeFamilies
            Dim index As String = "Auto Size - " & tubeFamily.Name
            Me.DataItems.Add(tubeFamily.ID, index)
        Next
        For Each tubeType In LoopCADAddOnBase.RadiantProvider.SupplyReturnPlumbingData.TubeTypes

            Dim display As String = tubeType.ShortText
            ' The "(Auto)" suffix goes only on the tube type that all selected pipes share, and
            ' only when all of them are auto-sized.
            If Not PipeBinderVal.TubeTypeID.HasMultipleValues And Not PipeBinderVal.IsAutoSized.HasMultipleValues Then

                If tubeType.ID = PipeBinderVal.TubeTypeID.Value AndAlso PipeBinderVal.IsAutoSized.Value Then
                    display += " (Auto)"
                End If

            End If

            DataItems.Add(tubeType.ID, display)
        Next

        Me.TubeTypeComboBoxEx.DataBindings.Clear()
        Me.TubeTypeComboBoxEx.DataSource = Me.DataItems
        Me.TubeTypeComboBoxEx.DisplayMember = "Text"
        Me.TubeTypeComboBoxEx.ValueMember = "Key"
        ' When the selected pipes have different tube types, the combo shows no selection.
        If Not PipeBinderVal.TubeTypeID.HasMultipleValues Then
            Me.TubeTypeComboBoxEx.SelectedValue = PipeBinderVal.TubeTypeID.Value
        Else
            TubeTypeComboBoxEx.SelectedItem = Nothing
        End If
    End Sub

    Private Sub Control_SelectionChangeCommitted(sender As Object, e As EventArgs) _
        Handles TubeTypeComboBoxEx.SelectionChangeCommitted


        If sender Is TubeTypeComboBoxEx Then
            Dim dataitem = CType(Me.TubeTypeComboBoxEx.SelectedItem, DataItem)
            If dataitem Is Nothing Then Return
            ' A key is checked against tube types first, then against families. Picking a tube
            ' type turns auto-size off, while picking a family turns it on and sets the family,
            ' leaving TubeTypeID as it was.
            If LoopCADAddOnBase.RadiantProvider.SupplyReturnPlumbingData.TubeTypes.Contains(dataitem.Key) Then
                PipeBinderVal.TubeTypeID.Value = dataitem.Key
                PipeBinderVal.IsAutoSized.Value = False
            ElseIf LoopCADAddOnBase.RadiantProvider.SupplyReturnPlumbingData.TubeTypes.TubeFamilies.Contains(dataitem.Key) Then
                PipeBinderVal.IsAutoSized.Value = True
                PipeBinderVal.TubeFamilyID.Value = dataitem.Key

            End If
        End If

    End Sub

End Class
