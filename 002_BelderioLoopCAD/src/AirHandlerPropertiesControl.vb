' Collects the air handlers from a selection and shows their properties in one editing panel. The
' nested view wraps each handler property in a PropertyValue, and the panel's measure controls
' bind to the view's properties by name. Initialize filters the entities, then RefreshDisplay
' builds a new view, binds the controls and colours the available static pressure. DoUpdate writes
' edits back to the handlers through the view. Editing ESP or the component losses hides a related
' read-only label. The label stays hidden until DoUpdate or Initialize shows all detail labels
' again.
Imports Belderio.CAD.Document
Imports Belderio.CAD.Document.DrawingEntities
Imports Belderio.Library
Imports Belderio.CAD.Application
Imports Belderio.Duct
Imports Belderio.UI
Imports Belderio.Units
Imports AirHandler = Belderio.CAD.Document.DrawingEntities.AirHandler

Public Class AirHandlerPropertiesControl

    Implements IEntityPropertyControl

    Private ReadOnly Property Title As String Implements IEntityPropertyControl.Title
        Get
            Return "Air Handler"
        End Get
    End Property

    ''' <summary>
    ''' Initialize adds to this list, and RefreshDisplay builds the view from it.
    ''' </summary>
    Private list_AirHandler As New List(Of AirHandler)
    ''' <summary>
    ''' RefreshDisplay replaces this view each time it runs, so it must run (through Initialize)
    ''' before DoUpdate uses it.
    ''' </summary>
    Private MyAsyncView As AirHandlerView
    Private m_DebugAirHandler As AirHandler
    ''' <summary>
    ''' Supplies the airflow and friction rate templates used when binding the blower capacity and
    ''' friction rate controls.
    ''' </summary>
    Private AirDuctCalculatorMeasureInputTemplates As New Duct.ManualD.AirDuctCalculator.AirDuctCalculatorMeasureInputTemplates

    Public Sub Initialize(entities As EntityCollection) Implements IEntityPropertyControl.Initialize
        ' Entities that are not air handlers are skipped, so a mixed selection edits only its air
        ' handlers; with none, the view wraps an empty list.
        For Each e As CADEntity In entities
            If TypeOf e Is AirHandler Then
                Dim ah As AirHandler = CType(e, AirHandler)
                list_AirHandler.Add(ah)
            End If
        Next
        RefreshDisplay()
        HideOrShowDetailsLabels()
    End Sub
    ''' <summary>
    ''' Wraps the single entity in a collection so both overloads share the same filtering, refresh
    ''' and label reset.
    ''' </summary>
    Public Sub Initialize(entity As CADEntity) Implements IEntityPropertyControl.Initialize
        Dim coll As New EntityCollection
        coll.Add(entity)
        Me.Initialize(coll)
    End Sub

    Public Sub DoUpdate() Implements IEntityPropertyControl.DoUpdate
        ' Writes the edited values back before showing the detail labels again, including any that
        ' an edit handler hid.
        Me.MyAsyncView.ApplyProperties()
        HideOrShowDetailsLabels()
    End Sub

    ''' <summary>
    ''' Each PropertyValue pairs the handler list with the name of an AirHandler member. The public
    ''' properties below are the names RefreshDisplay binds to as strings, so renaming one breaks
    ''' its binding without a compile error.
    ''' </summary>
    Public Class AirHandlerView
        Inherits PropertyViewBase

        Private list_AirHandler As New List(Of AirHandler)

        Sub New(handler As AirHandler)
            ' The list is filled before ReadProperties so that each PropertyValue is built over
            ' the handlers.
            list_AirHandler.Add(handler)
            ReadProperties()
        End Sub
        Sub New(handlers As List(Of AirHandler))
            For Each handler In handlers
                list_AirHandler.Add(handler)
            Next
            ReadProperties()
        End Sub

        Overrides ReadOnly Property Count As Integer
            Get
                Return list_AirHandler.Count
            End Get
        End Property

        Overrides Sub ApplyProperties()
            ' Opens every handler for write before any PropertyValue pushes its value into them.
            For Each ah In list_AirHandler
                ah.OpenForWrite()
            Next

            Me.p_ESP.UpdateObjects()
            Me.p_BlowerCapacity.UpdateObjects()
            Me.p_ASP.UpdateObjects
            P_SC.UpdateObjects
            P_RC.UpdateObjects
            p_TEL.UpdateObjects
            p_Friction.UpdateObjects
            p_Loss.UpdateObjects
        End Sub

        Private p_ESP As PropertyValue(Of Measure(Of UnitPressure))
        Private p_BlowerCapacity As PropertyValue(Of Measure(Of UnitVolumetricFlowRate))
        Private p_ASP As PropertyValue(Of Measure(Of UnitPressure))
        Private P_SC As PropertyValue(Of Connector)
        Private P_RC As PropertyValue(Of Connector)
        Private p_TEL As PropertyValue(Of Measure(Of UnitLength))
        Private p_Friction As PropertyValue(Of Measure(Of UnitFrictionRate))
        Private p_Loss As PropertyValue(Of AirHandlerComponentLoss)

        Protected Overrides Sub ReadProperties()
            Me.p_ESP = New PropertyValue(Of Measure(Of UnitPressure))(list_AirHandler, "ESP")
            Me.p_BlowerCapacity = New PropertyValue(Of Measure(Of UnitVolumetricFlowRate))(list_AirHandler, "BlowerCapacity")
            Me.p_ASP = New PropertyValue(Of Measure(Of UnitPressure))(list_AirHandler, "ASP")
            P_SC = New PropertyValue(Of Connector)(list_AirHandler, "SupplyConnector")
            P_RC = New PropertyValue(Of Connector)(list_AirHandler, "ReturnConnector")
            p_TEL = New PropertyValue(Of Measure(Of UnitLength))(list_AirHandler, "TEL")
            p_Friction = New PropertyValue(Of Measure(Of UnitFrictionRate))(list_AirHandler, "FrictionRate")
            p_Loss = New PropertyValue(Of AirHandlerComponentLoss)(list_AirHandler, "ComponentLosses")
        End Sub

        Property ExternalStaticPressure As Measure(Of UnitPressure)
            Get
                Return Me.p_ESP.Value
            End Get
            Set(ByVal Value As Measure(Of UnitPressure))
                ' A Nothing value is ignored here and in BlowerCapacity, so the previous value
                ' stays. The other setters pass Nothing through to their PropertyValue.
                If Not Value Is Nothing Then Me.p_ESP.Value = Value
            End Set
        End Property
        Property BlowerCapacity As Measure(Of UnitVolumetricFlowRate)
            Get
                Return Me.p_BlowerCapacity.Value
            End Get
            Set(ByVal Value As Measure(Of UnitVolumetricFlowRate))
                If Not Value Is Nothing Then Me.p_BlowerCapacity.Value = Value
            End Set
        End Property

        Property AvailableStaticPressure As Measure(Of UnitPressure)
            Get
                Return Me.p_ASP.Value
            End Get
            Set(ByVal Value As Measure(Of UnitPressure))
                Me.p_ASP.Value = Value
            End Set
        End Property

        Property SupplyConnector As Connector
            Get
                Return Me.P_SC.Value
            End Get
            Set(ByVal Value As Connector)
                Me.P_SC.Value = Value
            End Set
        End Property

        Property ReturnConnector As Connector
            Get
                Return Me.P_RC.Value
            End Get
            Set(ByVal Value As Connector)
                Me.P_RC.Value = Value
            End Set
        End Property


        Property TotalEquivalentLength As Measure(Of UnitLength)
            Get
                Return Me.p_TEL.Value
            End Get
            Set(ByVal Value As Measure(Of UnitLength))
                Me.p_TEL.Value = Value
            End Set
        End Property

        Property FrictionRate As Measure(Of UnitFrictionRate)
            Get
                ' A NaN friction rate is reported as 0 IWC per 100 ft. An infinite value is
                ' returned unchanged and is handled by RefreshDisplay.
                If Double.IsNaN(Me.p_Friction.Value.RawValue()) Then
                    Return 0 * UnitFrictionRate.IWC_per_100ft
                Else
                    Return Me.p_Friction.Value
                End If
            End Get
            Set(ByVal Value As Measure(Of UnitFrictionRate))
                Me.p_Friction.Value = Value
            End Set
        End Property
        Property ComponentLosses As AirHandlerComponentLoss
            Get
                Return Me.p_Loss.Value
            End Get
            Set(ByVal Value As AirHandlerComponentLoss)
                Me.p_Loss.Value = Value
            End Set
        End Property


    End Class

#Region "Async Loading Properties"

    ''' <summary>
    ''' Returns a new AirHandler for debugging purposes
    ''' </summary>
    Private ReadOnly Property DebugAirHandler As AirHandler
        Get
            ' Built once on first access with fixed sample values, such as 30 CFM blower capacity
            ' and 5 IWC ESP. Later calls return the same instance.
            If m_DebugAirHandler Is Nothing Then
                m_DebugAirHandler = New AirHandler
                m_DebugAirHandler.Point = New CAD.Geometry.PointG(0, 0)
                m_DebugAirHandler.BlowerCapacity = 30 * UnitVolumetricFlowRate.CFM
                m_DebugAirHandler.CalculateBlowerCapacity = 25 * UnitVolumetricFlowRate.CFM
                m_DebugAirHandler.FrictionRate = 7 * UnitFrictionRate.IWC_per_100ft
                m_DebugAirHandler.TEL = 11 * UnitLength.Feet
                m_DebugAirHandler.ESP = 5 * UnitPressure.IWC
            End If
            Return m_DebugAirHandler
        End Get
    End Property

    Public Sub RefreshDisplay() Implements IEntityPropertyControl.RefreshDisplay

        Me.MyAsyncView = New AirHandlerView(list_AirHandler)

        ' Each control binds to a view property by its string name together with a template for
        ' entering or displaying that measure.
        Me.ESPMeasureInputTextBox.BindValue(Me.MyAsyncView, "ExternalStaticPressure", LoopCADAddOnBase.MeasureInputTemplates.StaticPressureTemplate)
        Me.BlowerCapacityMeasureInputTextBox.BindValue(Me.MyAsyncView, "BlowerCapacity", Me.AirDuctCalculatorMeasureInputTemplates.AirDuctCalculator_AirFlowTemplate)
        Me.TELMeasureLabel.BindValue(Me.MyAsyncView, "TotalEquivalentLength", App.AW.MeasureInputTemplates.ExposedLengthInputTemplate)
        Me.ASPMeasureLabel.BindValue(Me.MyAsyncView, "AvailableStaticPressure", LoopCADAddOnBase.MeasureInputTemplates.StaticPressureTemplate)
        ' An infinite friction rate clears the label instead of binding it. A NaN rate never
        ' reaches this test as NaN, because the getter has already turned it into zero, so the
        ' label shows 0.
        If Double.IsInfinity(MyAsyncView.FrictionRate.RawValue) Then
            Me.FrictionRateMeasureLabel.ClearValue()
        Else
            Me.FrictionRateMeasureLabel.BindValue(Me.MyAsyncView, "FrictionRate", Me.AirDuctCalculatorMeasureInputTemplates.AirDuctCalculator_FrictionRateTemplate)
        End If
        ' The component losses control edits the view's loss object. Its change event hides the
        ' ASP label.
        Me.AirHandlerComponentProperties1.Initialize(MyAsyncView.ComponentLosses)
        ' Runs last because it reads AvailableStaticPressure from the view just built.
        ChangeAspectBasedOnState()
    End Sub


    Private Sub ESPMeasureInputTextBox_ValueChanged(sender As Object, e As EventArgs) Handles ESPMeasureInputTextBox.ValueChanged
        ' Hides the friction rate label once ESP is edited. It stays hidden until DoUpdate or
        ' Initialize calls HideOrShowDetailsLabels.
        Me.FrictionRateMeasureLabel.Visible = False
    End Sub

    Private Sub AirHandlerComponentProperties1_PropertyValueChanged() Handles AirHandlerComponentProperties1.PropertyValueChanged
        ' Hides the available static pressure label after a component loss change, until the next
        ' DoUpdate.
        Me.ASPMeasureLabel.Visible = False
    End Sub

#End Region ' Async loading properties

#Region "Display related"

    Private Sub HideOrShowDetailsLabels()
        Me.FrictionRateMeasureLabel.Visible = True
        Me.TELMeasureLabel.Visible = True
        Me.ASPMeasureLabel.Visible = True
    End Sub

    Private Sub ChangeAspectBasedOnState()
        ' Takes the first child of the ASP label as a LabelX so its inner text can be coloured
        ' too. The cast fails if that child is some other control.
        Dim dxLabel As DevComponents.DotNetBar.LabelX = Me.ASPMeasureLabel.Controls(0)
        ' Zero or negative available static pressure turns the caption and value red; for example,
        ' 0 IWC gives red, while 0.1 IWC uses the TEL label's colour for the caption and inner
        ' label and black for the outer label.
        If MyAsyncView.AvailableStaticPressure <= UnitPressure.Zero() Then
            Me.LabelX1.ForeColor = Color.Red
            Me.ASPMeasureLabel.ForeColor = Color.Red
            dxLabel.ForeColor = Color.Red
        Else
            Me.LabelX1.ForeColor = Me.TELMeasureLabel.ForeColor
            Me.ASPMeasureLabel.ForeColor = Color.Black
            dxLabel.ForeColor = Me.TELMeasureLabel.ForeColor
        End If
    End Sub

#End Region

End Class
