' Provides an editing panel for one or more room objects at once. Initialize wraps the given
' entities in a RoomObjectCollection, and RefreshDisplay builds one PropertyValue per edited
' property over that collection, rebinds the panel's controls to them and refreshes the name box
' state and total area label. DoUpdate opens every room object for write and then calls
' UpdateObjects on each PropertyValue. The fields DoUpdate uses are only set by RefreshDisplay, so
' an Initialize overload must run first.
Imports Belderio.CAD.Application
Imports Belderio.CAD.Document
Imports Belderio.CAD.Document.DrawingEntities
Imports Belderio.Library
Imports Belderio.UI
Imports Belderio.Units


Public Class RoomObjectProperties
    Implements IEntityPropertyControl

#Region "Properties/Fields"

    Private _roomObjectCollection As RoomObjectCollection
    Private _nameProperty As PropertyValue(Of String)
    Private _allowCircuitBelow As PropertyValue(Of Boolean)
    Private _circuitOffset As PropertyValue(Of Measure(Of UnitLength))
    Private _height As PropertyValue(Of Measure(Of UnitLength))
    Private _fillColor As PropertyValue(Of Color)
    Private _outlineColor As PropertyValue(Of Color)
    ''' <summary>
    ''' These names are passed to PropertyValue to choose which room object property each instance
    ''' reads and writes; Height is passed as a literal instead.
    ''' </summary>
    Private Const NameProperty As String = "Name"
    Private Const AllowCircuitsBelowProperty As String = "AllowCircuitsBelow"
    Private Const CircuitOffsetProperty As String = "CircuitOffset"
    Private Const FillColorProperty As String = "FillColor"
    Private Const OutlineColorProperty As String = "OutlineColor"


#End Region

#Region "Constructors"
    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub
#End Region

#Region "Implemented Members"

    Private ReadOnly Property Title As String Implements IEntityPropertyControl.Title
        Get
            Return "Room Object"
        End Get
    End Property
    Public Sub DoUpdate() Implements IEntityPropertyControl.DoUpdate

        'Ensure objects are open for write
        _roomObjectCollection.OpenAllForWrite()

        ' Runs only after OpenAllForWrite, so the objects are open for write when the values are
        ' applied.
        _nameProperty.UpdateObjects()
        _allowCircuitBelow.UpdateObjects()
        _circuitOffset.UpdateObjects()
        _fillColor.UpdateObjects()
        _outlineColor.UpdateObjects()

        _height.UpdateObjects()


    End Sub

    ''' <summary>
    ''' Wraps the single entity in a one-item collection so both overloads share the same setup
    ''' path.
    ''' </summary>
    Public Sub Initialize(entity As DrawingEntities.CADEntity) Implements IEntityPropertyControl.Initialize
        Dim col As New EntityCollection
        col.Add(entity)

        Initialize(col)
    End Sub

    Public Sub Initialize(entities As EntityCollection) Implements IEntityPropertyControl.Initialize
        _roomObjectCollection = New RoomObjectCollection(entities)

        RefreshDisplay()
    End Sub

    Public Sub RefreshDisplay() Implements IEntityPropertyControl.RefreshDisplay
        ' Each call replaces the PropertyValue instances with new ones over the current
        ' collection, so the displayed values reflect the objects' present state.
        _nameProperty = New PropertyValue(Of String)(_roomObjectCollection, NameProperty)
        _allowCircuitBelow = New PropertyValue(Of Boolean)(_roomObjectCollection, AllowCircuitsBelowProperty)
        _circuitOffset = New PropertyValue(Of Measure(Of UnitLength))(_roomObjectCollection, CircuitOffsetProperty)
        _fillColor = New PropertyValue(Of Color)(_roomObjectCollection, FillColorProperty)
        _outlineColor = New PropertyValue(Of Color)(_roomObjectCollection, OutlineColorProperty)

        _height = New PropertyValue(Of Measure(Of UnitLength))(_roomObjectCollection, "Height")

        ' Clearing first is required because WinForms throws if a control property is bound twice,
        ' which would happen on any repeat call.
        ClearBindings()


        ' OnValidation writes the edited text back when the control validates, not on each
        ' keystroke.
        RoomObjectNameTextBox.DataBindings.Add("Text", _nameProperty, "Value", False, DataSourceUpdateMode.OnValidation)
        AllowCircuitBelowCheckBox.DataBindings.Add("Checked", _allowCircuitBelow, "Value", True, DataSourceUpdateMode.OnValidation)
        FillColorPicker.DataBindings.Add("SelectedColor", _fillColor, "Value", False, DataSourceUpdateMode.OnValidation)
        BorderColorPicker.DataBindings.Add("SelectedColor", _outlineColor, "Value", False, DataSourceUpdateMode.OnValidation)

        CircuitOffsetInputBox.BindValue(_circuitOffset, "Value", LoopCADAddOnBase.MeasureInputTemplates.CircuitEntrySpacingTemplate)
        HeightMeasureInputBox.BindValue(_height, "Value", LoopCADAddOnBase.MeasureInputTemplates.HeightAboveFloorInputTemplate)

        UpdateRoomObjectNameFromSelection()
        UpdateTotalArea()

    End Sub

    Private Sub UpdateTotalArea()

        ' Starts at zero, so an empty selection shows a total of zero; for example, rooms of 10
        ' and 15 square units give 25.
        Dim totalArea As Measure(Of UnitArea) = UnitArea.Zero

        For Each obj In _roomObjectCollection
            totalArea += obj.Area
        Next

        TotalAreaLabel.SetValue(totalArea, App.AW.MeasureInputTemplates.RoomAreaInputTemplate)


    End Sub

    Private Sub UpdateRoomObjectNameFromSelection()

        ' The name can be edited only when at most one room is selected.
        RoomObjectNameTextBox.Enabled = _roomObjectCollection.Count <= 1

    End Sub
    ''' <summary>
    ''' Clear the bindings of all controls in the layout panel
    ''' </summary>
    Private Sub ClearBindings()

        ' Only direct children of the layout panel are cleared; controls nested inside them keep
        ' their bindings.
        For Each ctrl As Control In TableLayoutPanel1.Controls

            ctrl.DataBindings.Clear()

        Next
    End Sub

#End Region

End Class
