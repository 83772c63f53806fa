' Presents a property panel for building source entities, where the user edits the floor offset
' and sees total flow and maximum head loss. Initialize stores the selection and calls
' RefreshDisplay, which builds a fresh Binder over that selection and binds three controls to its
' properties by name. Binder wraps each entity property in a PropertyValue, so the controls read
' and write through it rather than through the entities directly. DoUpdate hands off to
' Binder.DoSave, so RefreshDisplay must have run first for sourceBinder to exist.
Imports Belderio.CAD.Document
Imports Belderio.CAD.Document.DrawingEntities
Imports Belderio.CAD.Application
Imports Belderio.UI
Imports Belderio.UI.DataBinding
Imports Belderio.Units
Imports Belderio.Library

Public Class PlumbingHydronicSourceControl
    Implements IEntityPropertyControl

#Region "Defaults"

    ''' <summary>
    ''' System identifiers used as item keys in the system list that RefreshDisplay builds, where
    ''' cold and hot are the only two entries added.
    ''' </summary>
    Public Const _HotSystemID As String = "ID_HOT"
    Public Const _ColdSystemID As String = "ID_COLD"

#End Region

#Region "Properties"

    ''' <summary>
    ''' Replaced by a new instance on every RefreshDisplay; DoUpdate saves through whichever
    ''' instance is current at that moment.
    ''' </summary>
    Private sourceBinder As Binder
    Private selectedEntities As EntityCollection

    Private ReadOnly Property Title As String Implements IEntityPropertyControl.Title
        Get
            Return "Building Source"
        End Get
    End Property

#End Region

#Region "Methods"
    ''' <summary>
    ''' Adapter exposing the selection's values under the names the controls bind to, so the strings
    ''' passed to BindValue in RefreshDisplay must match these property names exactly.
    ''' </summary>
    Private Class Binder
        Implements System.ComponentModel.INotifyPropertyChanged

        Private entityCollection As EntityCollection
        Private totalFlowPV As PropertyValue(Of Measure(Of UnitVolumetricFlowRate))
        Private maxHeadLossPV As PropertyValue(Of Measure(Of UnitPressure))
        Private heightAboveFloorPV As PropertyValue(Of Measure(Of UnitLength))
#Region "Events"
        Public Event PropertyChanged(sender As Object, e As System.ComponentModel.PropertyChangedEventArgs) Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
#End Region

        ''' <summary>
        ''' Each PropertyValue is keyed with NameOf on the entity member, so a renamed entity
        ''' property breaks the build here instead of failing silently.
        ''' </summary>
        Public Sub Initialize(entityCollection_ As EntityCollection)
            entityCollection = entityCollection_

            heightAboveFloorPV = New PropertyValue(Of Measure(Of UnitLength))(entityCollection, NameOf(PlumbingHydronicSourceEntity.FloorOffset))
            totalFlowPV = New PropertyValue(Of Measure(Of UnitVolumetricFlowRate))(entityCollection, NameOf(PlumbingHydronicSourceEntity.TotalFlow))
            maxHeadLossPV = New PropertyValue(Of Measure(Of UnitPressure))(entityCollection, NameOf(PlumbingHydronicSourceEntity.MaxHeadloss))

        End Sub
        ''' <summary>
        ''' Opens every selected entity for writing before pushing values, then writes back only the
        ''' floor offset, because total flow and head loss are display-only.
        ''' </summary>
        Public Sub DoSave()
            entityCollection.OpenAllForWrite()
            heightAboveFloorPV.UpdateObjects()
        End Sub

        ''' <summary>
        ''' The setter only stores into the PropertyValue; the entities themselves change when
        ''' DoSave runs.
        ''' </summary>
        Public Property HeightAboveFloor As Measure(Of UnitLength)
            Get
                Return heightAboveFloorPV.Value
            End Get
            Set(value As Measure(Of UnitLength))
                heightAboveFloorPV.Value = value
            End Set
        End Property
        Public ReadOnly Property TotalFlow As Measure(Of UnitVolumetricFlowRate)
            Get
                Return totalFlowPV.Value
            End Get
        End Property
        Public ReadOnly Property MaxHeadLoss As Measure(Of UnitPressure)
            Get
                Return maxHeadLossPV.Value
            End Get
        End Property
    End Class

#End Region

#Region "Subs"

    Public Sub Initialize(entities As EntityCollection) Implements IEntityPropertyControl.Initialize
        Me.selectedEntities = entities

        RefreshDisplay()
    End Sub

    ''' <summary>
    ''' Wraps a single entity in a one-item collection so both overloads follow the same path into
    ''' RefreshDisplay.
    ''' </summary>
    Public Sub Initialize(entity As CADEntity) Implements IEntityPropertyControl.Initialize
        Dim ec As New EntityCollection
        ec.Add(entity)
        Initialize(ec)
    End Sub

    Public Sub DoUpdate() Implements IEntityPropertyControl.DoUpdate
        sourceBinder.DoSave()
    End Sub

    Public Sub RefreshDisplay() Implements IEntityPropertyControl.RefreshDisplay
        sourceBinder = New Binder
        sourceBinder.Initialize(selectedEntities)

        Dim SystemList As New DataItemCollection
        SystemList.AddNew(_ColdSystemID, "Cold")
        SystemList.AddNew(_HotSystemID, "Hot")

        ' Each template sets how its measure is entered or shown, and the quoted names must match
        ' Binder members or the binding finds nothing.
        HeightAboveFloorMeasureInputTextBox.BindValue(sourceBinder, "HeightAboveFloor", LoopCADAddOnBase.MeasureInputTemplates.ManifoldHeightTemplate)
        TotalFlowMeasureLabel.BindValue(sourceBinder, "TotalFlow", LoopCADAddOnBase.MeasureInputTemplates.CircuitFlowTemplate)
        MaxHeadLossMeasureLabel.BindValue(sourceBinder, "MaxHeadLoss", LoopCADAddOnBase.MeasureInputTemplates.PressureTemplate)
    End Sub

#End Region

End Class
