''' <summary>
''' Wraps one hot water pipe and exposes its fields as display text for a summary row. Every getter
''' reads the held pipe on each access and formats the value through a unit template, so later
''' changes to the pipe's values show at the next read. PipeType is the one writable property: it
''' maps a description string back to the enum value on the held pipe.
''' </summary>
Public Class MJHotWaterPipingSummary
    Public Sub New(ByVal pipe As Belderio.HeatLoss.ManualJ.JHotWaterPipe)
        mPipe = pipe
    End Sub
#Region "Private Properties"

    Private mPipe As Belderio.HeatLoss.ManualJ.JHotWaterPipe
    Private mHeatingInputTemplate As Belderio.Units.MeasureInputTemplate(Of Belderio.Units.UnitPower) = LoopCADAddOnBase.MeasureInputTemplates.HeatLossTemplate
    Private mLengthInputTemplate As Belderio.Units.MeasureInputTemplate(Of Belderio.Units.UnitLength) = LoopCADAddOnBase.MeasureInputTemplates.ExposedLengthInputTemplate
    Private mTemperatureInputTemplate As Belderio.Units.MeasureInputTemplate(Of Belderio.Units.UnitTemperature) = LoopCADAddOnBase.MeasureInputTemplates.OutdoorHeatingDesignTemperatureInputTemplate
    Private mWaterTempInputTemplate As Belderio.Units.MeasureInputTemplate(Of Belderio.Units.UnitTemperature) = LoopCADAddOnBase.MeasureInputTemplates.WaterTemperatureTemplate

#End Region

#Region "Public Properties"
    Public Property PipeType() As String
        Get
            Return Belderio.EnumHelper.EnumHelper.GetDescription(mPipe.PipeType)
        End Get
        Set(ByVal value As String)
            ' Static locals in an instance member live per instance, so the enum list is built on
            ' the first set and reused on later sets of this object.
            Static _collPipeTypes As ArrayList
            If _collPipeTypes Is Nothing Then _collPipeTypes = CType(Belderio.EnumHelper.EnumHelper.EnumToList(GetType(Belderio.HeatLoss.ManualJ.JHotWaterPipeType)), ArrayList)
            For Each item As KeyValuePair(Of [Enum], String) In _collPipeTypes
                ' Matches on the description text, the same text the getter returns. If no item
                ' matches, the loop ends and PipeType stays unchanged.
                If item.Value = value Then
                    ' The key is typed as Enum, so it is converted through Object and Integer
                    ' before being cast to the pipe type enum.
                    mPipe.PipeType = CType(CInt(CObj(item.Key)), Belderio.HeatLoss.ManualJ.JHotWaterPipeType)
                    Exit For
                End If
            Next
        End Set
    End Property

    Public ReadOnly Property Insulated() As String
        Get
            If mPipe.Insulated Then
                Return "YES"
            Else
                Return "NO"
            End If
        End Get
    End Property

    Public ReadOnly Property WaterTemp() As String
        Get
            Return mWaterTempInputTemplate.ValueText(mPipe.FluidTemp)
        End Get
    End Property

    Public ReadOnly Property AirTemp() As String
        Get
            Return mTemperatureInputTemplate.ValueText(mPipe.AmbientTemp)
        End Get
    End Property

    Public ReadOnly Property ExposedLength() As String
        Get
            Return mLengthInputTemplate.ValueText(mPipe.Length)
        End Get
    End Property

    Public ReadOnly Property HeatLoss() As String
        Get
            Return mHeatingInputTemplate.ValueText(mPipe.HeatLoss)
        End Get
    End Property

#End Region

End Class
