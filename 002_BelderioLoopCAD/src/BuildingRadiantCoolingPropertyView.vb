' Exposes a document's radiant cooling defaults and cooling design settings as display strings.
' Reads format stored measures through the application's measure templates, and writes parse text
' back. Every setter except PrimaryMode's wraps its change in a BeginTransaction/CommitTransaction
' pair. Inside that pair, RadiantDesignDefaults is first pushed onto the undo stack, while
' DesignSettings is first opened for write, in both cases before the new value is assigned. Text
' that fails to parse leaves the stored value alone and opens no transaction.
Imports Belderio.CAD.Document
Imports Belderio.CAD.Application
Imports Belderio.LoopCAD.LoopLayout
Imports Belderio.Radiant
Imports Belderio.Radiant.GenericMaterials
Imports Belderio.CAD.Geometry
Imports Belderio.Units
Imports Belderio.Library
Imports Belderio.CAD


Public Class BuildingRadiantCoolingPropertyView

    ''' <summary>
    ''' The document whose settings every property reads and writes; it is set once in the
    ''' constructor and never replaced.
    ''' </summary>
    Private document As CADDocument

    Public Sub New(document As CADDocument)
        Me.document = document
    End Sub

    Public Property PrimaryMode As RadiantDesignMode
        Get
            Return document.RadiantDesignDefaults.PrimaryDesignMode
        End Get
        Set(value As RadiantDesignMode)
            document.RadiantDesignDefaults.PrimaryDesignMode = value
        End Set
    End Property

    Public Property CoolingEnabled As Boolean
        Get
            Return document.RadiantDesignDefaults.IsCoolingEnabled
        End Get
        Set(value As Boolean)
            App.AW.BeginTransaction("Update Radiant Cooling")
            ' Pushing the defaults object before the assignment lets undo restore the previous
            ' cooling flag, so this call must stay ahead of the change.
            document.UndoManager.PushObjectToUndoStack(document.RadiantDesignDefaults)
            document.RadiantDesignDefaults.IsCoolingEnabled = value
            App.AW.CommitTransaction()
        End Set
    End Property

    Public Property DefaultRoomDesignTemperature As String
        Get
            Return App.AW.MeasureDisplayTemplates.TemperatureTemplate.ValueText(document.DesignSettings.RoomCoolingTempAboveGrade)
        End Get
        Set(value As String)
            ' A Nothing result from Parse skips the whole update, so no transaction is opened and
            ' the stored temperature stays as it was.
            Dim newValue = App.AW.MeasureDisplayTemplates.TemperatureTemplate.Parse(value)
            If newValue IsNot Nothing Then
                App.AW.BeginTransaction("Update Room Temp")
                document.DesignSettings.OpenForWrite()
                document.DesignSettings.RoomCoolingTempAboveGrade = newValue
                App.AW.CommitTransaction()
            End If
        End Set
    End Property

    Public Property DefaultRoomCoolingUnitLoad As String
        Get
            Return App.AW.MeasureDisplayTemplates.UnitHeatLossTemplate.ValueText(document.DesignSettings.UnitLoadCooling)
        End Get
        Set(value As String)
            Dim newValue = App.AW.MeasureDisplayTemplates.UnitHeatLossTemplate.Parse(value)
            If newValue IsNot Nothing Then
                App.AW.BeginTransaction("Update Room Loads")
                document.DesignSettings.OpenForWrite()
                document.DesignSettings.UnitLoadCooling = newValue
                App.AW.CommitTransaction()
            End If
        End Set
    End Property

    Public Property IndoorHumidity As String
        Get
            ' Shown as the raw stored number, without a measure template.
            Return document.DesignSettings.IndoorHumidityPercent_Cooling
        End Get
        Set(value As String)
            Dim newValue As Double
            ' TryParse follows the current culture, so "55" stores 55.0, while text such as "55%"
            ' fails and leaves the humidity unchanged.
            If Double.TryParse(value, newValue) Then
                App.AW.BeginTransaction("Update Default Indoor Humidity")
                document.DesignSettings.OpenForWrite()
                document.DesignSettings.IndoorHumidityPercent_Cooling = newValue
                App.AW.CommitTransaction()
            End If
        End Set
    End Property

    Public ReadOnly Property DewPoint As String
        Get
            ' Read-only here: the dew point is only displayed, formatted with the same temperature
            ' template as the room temperature.
            Return App.AW.MeasureDisplayTemplates.TemperatureTemplate.ValueText(document.DesignSettings.Cooling_DewPoint)
        End Get
    End Property


    Public Property MinSupplyWaterTemperature As String
        Get
            Return LoopCADAddOnBase.MeasureInputTemplates.RadiantCoolingSupplyTemperatureTemplate.Format(document.RadiantDesignDefaults.MinCoolingSupplyWaterTemp)
        End Get
        Set(value As String)
            Dim newValue = LoopCADAddOnBase.MeasureInputTemplates.WaterTemperatureTemplate.Parse(value)
            If newValue IsNot Nothing Then
                App.AW.BeginTransaction("Update Min Cooling Temp")
                document.UndoManager.PushObjectToUndoStack(document.RadiantDesignDefaults)
                document.RadiantDesignDefaults.MinCoolingSupplyWaterTemp = newValue
                App.AW.CommitTransaction()
            End If
        End Set
    End Property


    Public Property DesignDeltaT As String
        Get
            Return LoopCADAddOnBase.MeasureInputTemplates.CoolingDesignDeltaTUnitTemplate.ValueText(document.RadiantDesignDefaults.Cooling_DefaultDeltaT)
        End Get
        Set(value As String)
            ' Formatting and parsing share CoolingDesignDeltaTUnitTemplate, and the undo snapshot
            ' below is taken before the new value is written.
            Dim newValue = LoopCADAddOnBase.MeasureInputTemplates.CoolingDesignDeltaTUnitTemplate.Parse(value)
            If newValue IsNot Nothing Then
                App.AW.BeginTransaction("Update Cooling Design DeltaT")
                document.UndoManager.PushObjectToUndoStack(document.RadiantDesignDefaults)
                document.RadiantDesignDefaults.Cooling_DefaultDeltaT = newValue
                App.AW.CommitTransaction()
            End If
        End Set
    End Property
End Class
