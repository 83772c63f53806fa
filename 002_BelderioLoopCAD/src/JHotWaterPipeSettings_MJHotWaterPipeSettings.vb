' Presents a heat-loss hot-water pipe model and its collection to a settings view, with every
' property reading or writing straight through to the wrapped model object. The pipe wrapper turns
' the pipe-type enum into its description text and back. The collection wrapper keeps a parallel
' list of wrappers, and it forwards every insert, remove and clear to the wrapped model collection
' at the same index, so both lists stay in the same order. Totals come from the model collection
' rather than being summed here.
Imports Belderio.Units

Public Class JHotWaterPipe_MJHotWaterPipeSettingsView

    Public Sub New()
        Me.New(New HeatLoss.ManualJ.JHotWaterPipe)
    End Sub

    Public Sub New(pipe As HeatLoss.ManualJ.JHotWaterPipe)
        Me.InnerJHotWaterPipe = pipe
    End Sub
    Public Property InnerJHotWaterPipe As HeatLoss.ManualJ.JHotWaterPipe

    Public Property PipeType As String
        Get
            Return Enumhelper.Enumhelper.GetDescription(Me.InnerJHotWaterPipe.PipeType)
        End Get
        Set(value As String)
            ' A Static local in a non-Shared property is kept per wrapper instance, so the enum
            ' list is built on the first assignment to each instance and reused after that.
            Static fu As ArrayList
            If fu Is Nothing Then
                fu = Enumhelper.Enumhelper.EnumToList(GetType(HeatLoss.ManualJ.JHotWaterPipeType))
            End If

            ' The search is linear and compares descriptions exactly. The first match wins. A
            ' string that matches no description leaves PipeType unchanged, and no error is
            ' raised.
            For Each p As KeyValuePair(Of [Enum], String) In fu
                If p.Value = value Then
                    InnerJHotWaterPipe.PipeType = CType(p.Key, HeatLoss.ManualJ.JHotWaterPipeType)
                    Exit For
                End If
            Next
        End Set
    End Property
    Public Property Insulated As Boolean
        Get
            Return Me.InnerJHotWaterPipe.Insulated
        End Get
        Set(value As Boolean)
            Me.InnerJHotWaterPipe.Insulated = value
        End Set
    End Property
    ''' <summary>
    ''' WaterTemp maps to FluidTemp and AirTemp maps to AmbientTemp, so the view names differ from
    ''' the model names.
    ''' </summary>
    Public Property WaterTemp As Measure(Of UnitTemperature)
        Get
            Return Me.InnerJHotWaterPipe.FluidTemp
        End Get
        Set(value As Measure(Of UnitTemperature))
            Me.InnerJHotWaterPipe.FluidTemp = value
        End Set
    End Property
    Public Property AirTemp As Measure(Of UnitTemperature)
        Get
            Return Me.InnerJHotWaterPipe.AmbientTemp
        End Get
        Set(value As Measure(Of UnitTemperature))
            Me.InnerJHotWaterPipe.AmbientTemp = value
        End Set
    End Property
    Public Property ExposedLength As Measure(Of UnitLength)
        Get
            Return Me.InnerJHotWaterPipe.Length
        End Get
        Set(value As Measure(Of UnitLength))
            Me.InnerJHotWaterPipe.Length = value
        End Set
    End Property
    ''' <summary>
    ''' This property has no setter because the value is whatever the wrapped pipe reports.
    ''' </summary>
    Public ReadOnly Property HeatLoss As Measure(Of UnitPower)
        Get
            Return Me.InnerJHotWaterPipe.HeatLoss
        End Get
    End Property

End Class
Public Class JHotWaterPipingCollection_MJHotWaterPipeSettingsView
    Inherits ObjectModel.Collection(Of JHotWaterPipe_MJHotWaterPipeSettingsView)

    Public Property InnerJHotWaterPipingCollection As HeatLoss.ManualJ.JHotWaterPipingCollection

    ''' <summary>
    ''' Each existing model pipe is wrapped in its original order. Filling mode stops those inserts
    ''' from being added to the model collection a second time.
    ''' </summary>
    Public Sub New(ExistingCollection As HeatLoss.ManualJ.JHotWaterPipingCollection)
        MyBase.New()
        InnerJHotWaterPipingCollection = ExistingCollection
        m_IsFilling = True
        For i As Integer = 0 To ExistingCollection.Count - 1
            Me.InsertItem(i, New JHotWaterPipe_MJHotWaterPipeSettingsView(InnerJHotWaterPipingCollection(i)))
        Next
        m_IsFilling = False
    End Sub



    ''' <summary>
    ''' This flag is True only while the constructor mirrors existing items.
    ''' </summary>
    Dim m_IsFilling As Boolean = False
    ''' <summary>
    ''' Forwarding uses the same index, so inserting at 2 into three items puts the pipe at position
    ''' 2 in both lists.
    ''' </summary>
    Protected Overrides Sub InsertItem(index As Integer, item As JHotWaterPipe_MJHotWaterPipeSettingsView)
        MyBase.InsertItem(index, item)

        If Not m_IsFilling Then
            InnerJHotWaterPipingCollection.Insert(index, item.InnerJHotWaterPipe)
        End If
    End Sub
    Protected Overrides Sub RemoveItem(index As Integer)
        MyBase.RemoveItem(index)
        If Not m_IsFilling Then
            InnerJHotWaterPipingCollection.RemoveAt(index)
        End If
    End Sub
    Protected Overrides Sub ClearItems()
        MyBase.ClearItems()
        If Not m_IsFilling Then
            InnerJHotWaterPipingCollection.Clear()
        End If
    End Sub


    ''' <summary>
    ''' Both totals are computed by the model collection on every read.
    ''' </summary>
    Public ReadOnly Property TotalExposedLength As Measure(Of UnitLength)
        Get
            Return Me.InnerJHotWaterPipingCollection.ExposedLength
        End Get
    End Property
    Public ReadOnly Property TotalHeatloss As Measure(Of UnitPower)
        Get
            Return Me.InnerJHotWaterPipingCollection.Heatloss
        End Get
    End Property


End Class
