' Shows and edits the properties of one or more selected duct network nodes: their duct system,
' how many incoming and outgoing paths they have, and a fitting selector bound to their fitting
' ID. Initialize gathers the node entities from the selection. RefreshDisplay then builds a nested
' DuctNodeView over those nodes, binds the fitting control to the view's FittingID and fills the
' labels. The view reads each property across every node through PropertyValue objects. DoUpdate
' later calls ApplyProperties to push edits back, so RefreshDisplay must have run first to create
' _view.
Imports Belderio.CAD.Document
Imports Belderio.CAD.Document.DrawingEntities
Imports Belderio.Duct
Imports Belderio.Duct.ManualD.Fittings
Imports Belderio.Library

Public Class DuctNodePropertiesControl
    Implements Belderio.CAD.Application.IEntityPropertyControl

    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub

    Private ReadOnly Property Title As String Implements Belderio.CAD.Application.IEntityPropertyControl.Title
        Get
            Return "Duct Node"
        End Get
    End Property

    ''' <summary>
    ''' Initialize only appends to this list and never clears it, so each call adds to the nodes
    ''' gathered by earlier calls.
    ''' </summary>
    Dim _nodes As New List(Of DuctNetworkNodeEntity)
    Dim _view As DuctNodeView
    Dim _doc As CADDocument

    Public Sub Initialize(entities As EntityCollection) Implements Belderio.CAD.Application.IEntityPropertyControl.Initialize
        ' The document comes from the first entity, so the collection needs at least one entry;
        ' the loop skips any entity that is not a duct node.
        _doc = entities(0).Document
        For Each SP As CADEntity In entities
            If TypeOf SP Is DuctNetworkNodeEntity Then
                Dim node As DuctNetworkNodeEntity = SP
                _nodes.Add(node)
            End If
        Next
        SelectedDuctFittingControl1.Title = ""
        RefreshDisplay()
    End Sub

    ''' <summary>
    ''' Wraps the single entity in a collection so both overloads follow one path.
    ''' </summary>
    Public Sub Initialize(entity As CADEntity) Implements Belderio.CAD.Application.IEntityPropertyControl.Initialize
        Dim lst As New EntityCollection
        lst.Add(entity)
        Initialize(lst)
    End Sub

    Public Sub DoUpdate() Implements Belderio.CAD.Application.IEntityPropertyControl.DoUpdate
        ' _view is Nothing until RefreshDisplay has run, so this depends on that call having
        ' happened first.
        _view.ApplyProperties()
    End Sub

    Public Sub RefreshDisplay() Implements Belderio.CAD.Application.IEntityPropertyControl.RefreshDisplay
        ' A new view re-reads every node's properties, so the labels reflect the current node
        ' state.
        _view = New DuctNodeView(_nodes)
        ' Old bindings are cleared first, because WinForms throws when a second binding targets
        ' the same SelectedFitting property.
        Me.SelectedDuctFittingControl1.DataBindings.Clear()
        Me.SelectedDuctFittingControl1.DataBindings.Add("SelectedFitting", _view, "FittingID")
        ' Only the return and supply systems set a filter; for any other system the control keeps
        ' whatever filter it already had.
        If _view.DuctSystem = ConnectorSystemSubType.DuctReturn Then
            Me.SelectedDuctFittingControl1.FlowTypeFilter = DuctFlowType.Return
        ElseIf _view.DuctSystem = ConnectorSystemSubType.DuctSupply Then
            Me.SelectedDuctFittingControl1.FlowTypeFilter = DuctFlowType.Supply
        End If
        Me.DuctSystemValueLabelX.Text = CStr(GetConnectorSubTypeDescription(_view.DuctSystem))
        ' A null count means the selected nodes disagree, and it is shown as "?"; for example, one
        ' node with 3 incoming paths shows "3".
        Me.IncomingPathsValueLabelX.Text = If(_view.IncomingDucts.HasValue, CStr(_view.IncomingDucts.Value), "?")
        Me.OutgoingPathsValueLabelX.Text = If(_view.OutgoingDucts.HasValue, CStr(_view.OutgoingDucts.Value), "?")
    End Sub

    ''' <summary>
    ''' Return and supply get fixed labels; every other subtype falls back to the enum description
    ''' helper, and the caller converts the result with CStr.
    ''' </summary>
    Private Shared Function GetConnectorSubTypeDescription(subType As ConnectorSystemSubType) As Object
        Select Case subType
            Case ConnectorSystemSubType.DuctReturn
                Return "Return"
            Case ConnectorSystemSubType.DuctSupply
                Return "Supply"
            Case Else
                Return Belderio.EnumHelper.EnumHelper.GetDescription(subType)
        End Select
    End Function

    Public Class DuctNodeView
        Inherits PropertyViewBase

        Private _list As New List(Of DuctNetworkNodeEntity)

        Public Sub New(node As DuctNetworkNodeEntity)
            Me._list.Add(node)
            ReadProperties()
        End Sub

        Public Sub New(nodes As List(Of DuctNetworkNodeEntity))
            For Each row In nodes
                Me._list.Add(row)
            Next
            ReadProperties()
        End Sub

        Public Overrides ReadOnly Property Count As Integer
            Get
                Return _list.Count
            End Get
        End Property

        ''' <summary>
        ''' Every node is opened for write before the values are pushed to it; only the fitting ID
        ''' and the system are written back, because the path values are display-only.
        ''' </summary>
        Public Overrides Sub ApplyProperties()
            For Each node In _list
                node.OpenForWrite()
            Next
            FittingIdValue.UpdateObjects()
            ConnectorAreaValue.UpdateObjects()
        End Sub

        ''' <summary>
        ''' Yields the node only when exactly one is held; with zero or several nodes it returns
        ''' Nothing.
        ''' </summary>
        Private Function GetSingleSelection() As DuctNetworkNodeEntity
            If _list.Count = 1 Then
                Return _list(0)
            Else
                Return Nothing
            End If
        End Function

        Private FittingIdValue As PropertyValue(Of String)
        Private IncomingPathValue As PropertyValue(Of PathEntityCollection(Of PathEntityBase))
        Private OutgoingPathValue As PropertyValue(Of PathEntityCollection(Of PathEntityBase))
        Private ConnectorAreaValue As PropertyValue(Of ConnectorSystemSubType)

        ''' <summary>
        ''' Each PropertyValue reads the named property from every node in _list, so these strings
        ''' must match the entity property names exactly.
        ''' </summary>
        Protected Overrides Sub ReadProperties()
            FittingIdValue = New PropertyValue(Of String)(_list, "FittingID")
            IncomingPathValue = New PropertyValue(Of PathEntityCollection(Of PathEntityBase))(_list, "IncommingPaths")
            OutgoingPathValue = New PropertyValue(Of PathEntityCollection(Of PathEntityBase))(_list, "OutgoingPaths")

            ConnectorAreaValue = New PropertyValue(Of ConnectorSystemSubType)(_list, "System")

        End Sub


        Public Property FittingID As String
            Get
                Return FittingIdValue.Value
            End Get
            Set(value As String)
                FittingIdValue.Value = value
            End Set
        End Property


        ''' <summary>
        ''' Returns null when the nodes report differing path values, 0 when the shared collection
        ''' is Nothing, and otherwise the collection's count.
        ''' </summary>
        Public ReadOnly Property IncomingDucts As Integer?
            Get
                If IncomingPathValue.HasMultipleValues Then
                    Return Nothing
                ElseIf IncomingPathValue.Value Is Nothing Then
                    Return 0
                Else
                    Return IncomingPathValue.Value.Count
                End If
            End Get
        End Property

        ''' <summary>
        ''' Uses the same three cases as IncomingDucts, applied to the outgoing paths.
        ''' </summary>
        Public ReadOnly Property OutgoingDucts As Integer?
            Get
                If OutgoingPathValue.HasMultipleValues Then
                    Return Nothing
                ElseIf OutgoingPathValue.Value Is Nothing Then
                    Return 0
                Else
                    Return OutgoingPathValue.Value.Count
                End If
            End Get
        End Property

        ''' <summary>
        ''' Wraps the nodes' System property; setting it changes only the view until ApplyProperties
        ''' writes it back.
        ''' </summary>
        Public Property DuctSystem As ConnectorSystemSubType
            Get
                Return ConnectorAreaValue.Value
            End Get
            Set(value As ConnectorSystemSubType)
                ConnectorAreaValue.Value = value
            End Set
        End Property

    End Class

End Class
