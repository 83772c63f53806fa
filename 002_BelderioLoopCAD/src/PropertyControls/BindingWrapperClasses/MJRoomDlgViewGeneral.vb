' Adapts the room dialog's general-tab values for data binding, passing each public property
' through to m_PropertyValues.GeneralTab. Getters blank a value or return Indeterminate when the
' selected rooms disagree, so one room's value never stands for the whole selection. The enabled
' and visible flags for heating and cooling fields come from the heating type and the cooled flag,
' through four private helpers near the end. Only the setters of HeatingType,
' SpecifyManualHeatingLoad and IsCooled raise PropertyChanged, naming the dependent properties so
' bound controls re-read them. DoUpdate, HasChanged and IsHeatlossInvalidated delegate to the
' general tab, so the wrapper keeps no state of its own beyond the values reference.
Imports System.ComponentModel
Imports Belderio.CAD.Application
Imports Belderio.CAD.Document
Imports Belderio.CAD.Document.Building
Imports Belderio.HeatLoss
Imports Belderio.Library
Imports Belderio.LoopCAD.LoopLayout
Imports Belderio.Units
Imports application = Belderio.CAD.Application.App

Namespace PropertyControls.BindingWrapperClasses
''' <summary>
''' Binds the general tab of MJRoomDlgPropertyValues to the dialog. A property that has multiple
''' values comes from selected rooms that disagree; getters then return Nothing or Indeterminate
''' rather than one room's value.
''' </summary>
Friend Class MJRoomDlgViewGeneral
    Inherits MJRoomDlgViewBase
    Implements INotifyPropertyChanged
    ''' <summary>
    ''' Every getter and setter dereferences this field and its GeneralTab, so it must be set for
    ''' the whole life of the wrapper; FloorTab, CeilingTab, WallsTab, SkylightTabs and RadiantTab
    ''' are read only by HasAnyTabChanged.
    ''' </summary>
    Private m_PropertyValues As MJRoomDlgPropertyValues


    ''' <summary>
    ''' Stores the argument and checks nothing, so passing Nothing fails only at the first property
    ''' access, not here.
    ''' </summary>
    Public Sub New(ByVal mjroomDlgPropertyValues As MJRoomDlgPropertyValues)
        m_PropertyValues = mjroomDlgPropertyValues
    End Sub

    ''' <summary>
    ''' A plain pass-through with no multiple-values check and no change notification, so a mixed
    ''' selection shows whatever NameProperty.Value returns.
    ''' </summary>
    Public Property Name() As String
        Get
            Return m_PropertyValues.GeneralTab.NameProperty.Value
        End Get
        Set(value As String)
            m_PropertyValues.GeneralTab.NameProperty.Value = value

        End Set
    End Property

    ''' <summary>
    ''' Gross and interior areas are plain pass-throughs like Name; setting them raises no
    ''' PropertyChanged, so nothing else in the view re-reads after an area edit.
    ''' </summary>
    Public Property GrossArea() As Measure(Of UnitArea)
        Get
            Return m_PropertyValues.GeneralTab.GrossAreaProperty.Value
        End Get
        Set(value As Measure(Of UnitArea))
            m_PropertyValues.GeneralTab.GrossAreaProperty.Value = value
        End Set
    End Property

    Public Property InteriourArea() As Measure(Of UnitArea)
        Get
            Return m_PropertyValues.GeneralTab.InteriorAreaProperty.Value
        End Get
        Set(value As Measure(Of UnitArea))
            m_PropertyValues.GeneralTab.InteriorAreaProperty.Value = value
        End Set
    End Property

    ''' <summary>
    ''' Example: a source list holding a none entry (Tag Nothing), zone 1, and a zone numbered -1
    ''' yields zone 1 followed by the NEW entry, in source order.
    ''' </summary>
    Public ReadOnly Property HeatingZonesListForDisplay() As DataItemCollection
        Get
            ' Built anew on every read, so edits to the returned list are not kept.
            Dim hzlist As New DataItemCollection
            For Each dkvp As DataItem In m_PropertyValues.GeneralTab.HeatingZonesList
                ' Tag must be a Zone or Nothing; entries with no zone or a negative Number are
                ' left out.
                Dim z As Zone = dkvp.Tag
                'Skip the none and add new entries
                If z Is Nothing Then Continue For
                If z.Number < 0 Then Continue For

                ' The original DataItem is added, not a copy, so the kept entries are the same
                ' objects held by HeatingZonesList.
                hzlist.Add(dkvp)

            Next

            ' The add-new entry always comes last, so the list is never empty even with no zones.
            hzlist.Add(New DataItem("NEW", "<Add New>"))

            Return hzlist
        End Get
    End Property

    ''' <summary>
    ''' Returned as is, with no filtering and no add-new entry, unlike the heating zone list above.
    ''' </summary>
    Public ReadOnly Property coolingZonesList() As List(Of String)
        Get
            Return m_PropertyValues.GeneralTab.CoolingZonesList
        End Get
    End Property

    Public Property HeatingZone() As DataItem
        Get
            ' Nothing is returned for mixed heating types, a NotHeated room, or mixed zones; the
            ' setter writes unconditionally.
            If m_PropertyValues.GeneralTab.HeatingTypeProperty.HasMultipleValues Then Return Nothing
            If m_PropertyValues.GeneralTab.HeatingTypeProperty.Value Is HeatingType.NotHeated Then Return Nothing
            ' Example: two heated rooms both in zone 1 return that zone's item; if one is in zone
            ' 2 instead, the zone property is mixed and Nothing is returned.
            If m_PropertyValues.GeneralTab.HeatingZoneProperty.HasMultipleValues = False Then
                Return m_PropertyValues.GeneralTab.HeatingZoneProperty.Value
            End If
            Return Nothing
        End Get
        Set(value As DataItem)
            m_PropertyValues.GeneralTab.HeatingZoneProperty.Value = value
        End Set
    End Property

    ''' <summary>
    ''' Set when the heating type has been changed in this dialog; AreHeatingFieldsEnabled reads the
    ''' same flag to disable the zone and load fields.
    ''' </summary>
    Public ReadOnly Property HeatingTypeIsValueChanged() As Boolean
        Get
            Return m_PropertyValues.GeneralTab.HeatingTypeProperty.IsValueChanged
        End Get
    End Property

    Public ReadOnly Property HeatingTypeHasMultipleValues() As Boolean
        Get
            Return m_PropertyValues.GeneralTab.HeatingTypeProperty.HasMultipleValues
        End Get
    End Property

    ''' <summary>
    ''' The getter does not check for mixed values, so HeatingTypeHasMultipleValues tells the view
    ''' whether the returned type stands for every selected room.
    ''' </summary>
    Public Property HeatingType() As HeatingType
        Get
            Return m_PropertyValues.GeneralTab.HeatingTypeProperty.Value
        End Get
        Set(ByVal value As HeatingType)
            m_PropertyValues.GeneralTab.HeatingTypeProperty.Value = value
            ' Enable and visible flags derive from the heating type, so bound controls must
            ' re-read them after every change.
            Me.NotifyHeatingPropertiesChanged()
        End Set
    End Property

    Public Property SecondaryHeatingType() As HeatingType
        Get
            If m_PropertyValues.GeneralTab.HeatingTypeProperty.HasMultipleValues = False Then
                ' NotHeated rooms show no secondary type; the setter still stores whatever it is
                ' given.
                If m_PropertyValues.GeneralTab.HeatingTypeProperty.Value Is HeatingType.NotHeated Then Return Nothing
                Return m_PropertyValues.GeneralTab.SecondaryHeatingTypeProperty.Value
            End If
            ' A mixed primary heating type blanks the secondary type too, even when every room has
            ' the same secondary type.
            Return Nothing
        End Get
        Set(ByVal value As HeatingType)
            m_PropertyValues.GeneralTab.SecondaryHeatingTypeProperty.Value = value
        End Set
    End Property

    Public Property HeatingTemp() As Belderio.Units.Measure(Of UnitTemperature)
        Get
            ' Blanked when the heating type is mixed, even if every room shares the same
            ' temperature.
            If m_PropertyValues.GeneralTab.HeatingTypeProperty.HasMultipleValues Then Return Nothing
            Return m_PropertyValues.GeneralTab.HeatingTempProperty.Value
        End Get
        Set(ByVal value As Belderio.Units.Measure(Of UnitTemperature))
            m_PropertyValues.GeneralTab.HeatingTempProperty.Value = value
        End Set
    End Property

    ''' <summary>
    ''' Like HeatingTemp, this is blanked by a mixed heating type rather than by mixed values of its
    ''' own property.
    ''' </summary>
    Public Property UnHeatedTemp() As Belderio.Units.Measure(Of UnitTemperature)
        Get
            If m_PropertyValues.GeneralTab.HeatingTypeProperty.HasMultipleValues Then Return Nothing
            Return m_PropertyValues.GeneralTab.UnHeatedTempProperty.Value
        End Get
        Set(ByVal value As Belderio.Units.Measure(Of UnitTemperature))
            m_PropertyValues.GeneralTab.UnHeatedTempProperty.Value = value
        End Set
    End Property

    Public ReadOnly Property IsHeatingTempVisible() As Boolean
        Get
            If m_PropertyValues.GeneralTab.HeatingTypeProperty.HasMultipleValues Then Return False
            ' Complement of IsUnHeatedTempVisible while the type is single-valued; both are False
            ' when it is mixed.
            Return If(m_PropertyValues.GeneralTab.HeatingTypeProperty.Value Is HeatingType.NotHeated, False, True)
        End Get
    End Property

    ''' <summary>
    ''' Editable whenever the heating type is single-valued, heated or not; IsHeatingTempVisible and
    ''' IsUnHeatedTempVisible decide which of the two fields shows.
    ''' </summary>
    Public ReadOnly Property IsHeatingTempEnabled() As Boolean
        Get
            If m_PropertyValues.GeneralTab.HeatingTypeProperty.HasMultipleValues Then Return False
            Return True
        End Get
    End Property

    ''' <summary>
    ''' Input limits for the heating temperature come from the application's measure input
    ''' templates, not from the selected rooms.
    ''' </summary>
    Public ReadOnly Property HeatingTempInputTemplate() As MeasureInputTemplate(Of UnitTemperature)
        Get
            Return application.AW.MeasureInputTemplates.RoomHeatingTemperatureInputTemplate
        End Get
    End Property

    Public ReadOnly Property IsUnHeatedTempVisible() As Boolean
        Get
            If m_PropertyValues.GeneralTab.HeatingTypeProperty.HasMultipleValues Then Return False
            Return If(m_PropertyValues.GeneralTab.HeatingTypeProperty.Value Is Belderio.HeatLoss.HeatingType.NotHeated, True, False)
        End Get
    End Property

    ''' <summary>
    ''' Same rule as IsHeatingTempEnabled; both temperature fields are enabled or disabled together.
    ''' </summary>
    Public ReadOnly Property IsUnHeatedTempEnabled() As Boolean
        Get
            If m_PropertyValues.GeneralTab.HeatingTypeProperty.HasMultipleValues Then Return False
            Return True
        End Get
    End Property

    ''' <summary>
    ''' The unheated temperature is entered with the cold-partition template, not a room-specific
    ''' one.
    ''' </summary>
    Public ReadOnly Property UnHeatedTempInputTemplate() As MeasureInputTemplate(Of UnitTemperature)
        Get
            Return application.AW.MeasureInputTemplates.ColdPartitionTemperatureInputTemplate
        End Get
    End Property

    ''' <summary>
    ''' Six flags for the zone, secondary heating and load fields share just two rules,
    ''' AreHeatingFieldsEnabled and AreHeatingFieldsVisible, so changing either helper moves all of
    ''' them together.
    ''' </summary>
    Public ReadOnly Property IsHeatingZoneEnabled() As Boolean
        Get
            Return AreHeatingFieldsEnabled
        End Get
    End Property

    Public ReadOnly Property IsHeatingZoneVisible() As Boolean
        Get
            Return AreHeatingFieldsVisible
        End Get
    End Property

    Public ReadOnly Property IsSecondaryHeatingEnabled() As Boolean
        Get
            Return AreHeatingFieldsEnabled
        End Get
    End Property

    Public ReadOnly Property IsSecondaryHeatingVisible() As Boolean
        Get
            Return AreHeatingFieldsVisible
        End Get
    End Property

    Public ReadOnly Property IsLoadFieldEnabled() As Boolean
        Get
            Return AreHeatingFieldsEnabled
        End Get
    End Property

    Public ReadOnly Property AreLoadFieldsVisible() As Boolean
        Get
            Return AreHeatingFieldsVisible
        End Get
    End Property

    Public ReadOnly Property IsCoolingTempEnabled() As Boolean
        Get

            ' Editable whenever IsCooled is single-valued, cooled or not; the visible flags pick
            ' which of the two temperature fields shows.
            If m_PropertyValues.GeneralTab.IsCooledProperty.HasMultipleValues = False Then

                Return True

            End If

            Return False
        End Get
    End Property

    ''' <summary>
    ''' Mirrors IsCoolingTempEnabled: both cooling temperature fields are editable together whenever
    ''' the cooled flag is single-valued.
    ''' </summary>
    Public ReadOnly Property IsUnCooledTempEnabled() As Boolean
        Get
            If m_PropertyValues.GeneralTab.IsCooledProperty.HasMultipleValues = False Then
                Return True
            End If

            Return False
        End Get
    End Property

    ''' <summary>
    ''' Example: two rooms, one cooled and one not, make the cooled flag mixed, so both this and
    ''' IsUnCooledTempVisible are False and neither temperature shows.
    ''' </summary>
    Public ReadOnly Property IsCoolingTempVisible() As Boolean
        Get
            If m_PropertyValues.GeneralTab.IsCooledProperty.HasMultipleValues = False Then
                If m_PropertyValues.GeneralTab.IsCooledProperty.Value Then Return True
            End If

            Return False
        End Get
    End Property

    ''' <summary>
    ''' Complement of IsCoolingTempVisible while the cooled flag is single-valued.
    ''' </summary>
    Public ReadOnly Property IsUnCooledTempVisible() As Boolean
        Get
            If m_PropertyValues.GeneralTab.IsCooledProperty.HasMultipleValues = False Then
                If m_PropertyValues.GeneralTab.IsCooledProperty.Value = False Then Return True
            End If
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Always True; the sensible and latent loads are read-only properties, so enabling their
    ''' fields never allows a write.
    ''' </summary>
    Public ReadOnly Property IsSensibleLoadEnabled() As Boolean
        Get
            Return True
        End Get
    End Property

    ''' <summary>
    ''' Shown for a mixed selection or when every room is cooled; hidden only when the flag is
    ''' single-valued and False.
    ''' </summary>
    Public ReadOnly Property IsSensibleLoadVisible() As Boolean
        Get
            Return AreCoolingFieldsVisible
        End Get
    End Property

    Public ReadOnly Property IsLatentLoadEnabled() As Boolean
        Get
            Return True
        End Get
    End Property

    Public ReadOnly Property IsLatentLoadVisible() As Boolean
        Get
            Return AreCoolingFieldsVisible
        End Get
    End Property

    ''' <summary>
    ''' Unlike the visible flag, enabling requires every selected room to be cooled.
    ''' </summary>
    Public ReadOnly Property IsCoolingZoneEnabled() As Boolean
        Get
            Return AreCoolingFieldsEnabled
        End Get
    End Property

    Public ReadOnly Property IsCoolingZoneVisible() As Boolean
        Get
            ' Shown only for multi-zone cooling, and then only when cooling fields are visible.
            If m_PropertyValues.GeneralTab.IsMultiZoneColling Then
                Return AreCoolingFieldsVisible
            End If
            Return False
        End Get
    End Property

    ''' <summary>
    ''' The cooling and uncooled temperature fields use separate application templates, with the
    ''' hot-partition template for the uncooled side.
    ''' </summary>
    Public ReadOnly Property CoolingTempInputTemplate() As MeasureInputTemplate(Of UnitTemperature)
        Get
            Return application.AW.MeasureInputTemplates.RoomCoolingTemperatureInputTemplate
        End Get
    End Property

    Public ReadOnly Property UnCooledTempInputTemplate() As MeasureInputTemplate(Of UnitTemperature)
        Get
            Return application.AW.MeasureInputTemplates.HotPartitionTemperatureInputTemplate
        End Get
    End Property

    ''' <summary>
    ''' Returns True as soon as the heating zone is dirty; otherwise combines flags from the floor,
    ''' ceiling, walls, skylight and radiant tabs with Or, which evaluates every operand rather than
    ''' stopping at the first True.
    ''' </summary>
    Private Function HasAnyTabChanged() As Boolean
        If m_PropertyValues.GeneralTab.IsHeatingZoneDirty = False Then
            Return m_PropertyValues.FloorTab.IsHeatlossInvalidated Or
     m_PropertyValues.CeilingTab.IsHeatlossInvalidated Or
     m_PropertyValues.WallsTab.IsHeatlossInvalidated Or
     m_PropertyValues.SkylightTabs.IsSkylightUnHeatedTempVisible Or
     m_PropertyValues.RadiantTab.IsHeatlossInvalidated
        End If

        Return True
    End Function

    Public Property ManualHeatlossUnit() As Belderio.Units.Measure(Of UnitPowerFlux)
        Get


            ' With manual load on, the stored value is shown; otherwise, when IsBacklossesVisible is False,
            ' the load is computed from all entities.
            If m_PropertyValues.GeneralTab.IsManualHeatingLoad.HasMultipleValues = False Then


                ' Example: a single room with manual load on returns its stored value; with manual
                ' load off and IsBacklossesVisible False, the total from a heat loss summary of
                ' the selected entities is returned instead.
                If m_PropertyValues.GeneralTab.IsManualHeatingLoad.Value Then

                    Return m_PropertyValues.GeneralTab.ManualUnitHeatLossProperty.Value
                ElseIf m_PropertyValues.IsBacklossesVisible() = False Then

                    ' A new RoomCollection and heat loss summary are built on each read.
                    Dim rc As New RoomCollection(m_PropertyValues.Entities)
                    Return rc.GetHeatlossSummary.TotalHeatlossUnit

                End If
            End If

            ' Reached when the manual flag is mixed, or when manual load is off and
            ' IsBacklossesVisible is True.
            Return Nothing
        End Get
        Set(value As Belderio.Units.Measure(Of UnitPowerFlux))

            ' The value is dropped unless every selected room has manual heating load on.
            If m_PropertyValues.GeneralTab.IsManualHeatingLoad.HasMultipleValues = False Then

                If m_PropertyValues.GeneralTab.IsManualHeatingLoad.Value Then
                    m_PropertyValues.GeneralTab.ManualUnitHeatLossProperty.Value = value

                End If
            End If
        End Set
    End Property

    ''' <summary>
    ''' True only when the heating fields are enabled and every selected room has manual load on;
    ''' changing the heating type in this dialog therefore disables the value field even while
    ''' manual load is checked.
    ''' </summary>
    Public ReadOnly Property IsManualHeatingLoadEnabled() As Boolean
        Get
            If Me.AreHeatingFieldsEnabled = True Then

                If m_PropertyValues.GeneralTab.IsManualHeatingLoad.HasMultipleValues = False Then
                    If m_PropertyValues.GeneralTab.IsManualHeatingLoad.Value Then
                        Return True
                    End If
                End If
            End If
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Maps the manual-load flag to three states, Indeterminate when the selected rooms disagree,
    ''' so the check box can show a mixed selection.
    ''' </summary>
    Public Property SpecifyManualHeatingLoad() As CheckState
        Get

            If m_PropertyValues.GeneralTab.IsManualHeatingLoad.HasMultipleValues = False Then
                If m_PropertyValues.GeneralTab.IsManualHeatingLoad.Value Then
                    Return CheckState.Checked
                Else
                    Return CheckState.Unchecked
                End If
            Else
                Return CheckState.Indeterminate
            End If


        End Get
        Set(value As CheckState)

            ' Indeterminate stores False just like Unchecked; only Checked turns manual load on.
            m_PropertyValues.GeneralTab.IsManualHeatingLoad.Value = (value = System.Windows.Forms.CheckState.Checked)
            ' Both the enabled flag and the displayed value depend on the manual flag, so both are
            ' re-read.
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs("IsManualHeatingLoadEnabled"))
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs("ManualHeatlossUnit"))

        End Set
    End Property

    ''' <summary>
    ''' Read-only; taken from the summer totals of JZoneLoadtotal and blank unless the cooled flag
    ''' is single-valued and True.
    ''' </summary>
    Public ReadOnly Property CoolingSensibleLoad() As Measure(Of UnitPower)
        Get

            If m_PropertyValues.GeneralTab.IsCooledProperty.HasMultipleValues Then Return Nothing
            ' Or evaluates both sides, but neither dereferences JZoneLoadtotal, so a missing zone
            ' total just blanks the value.
            If m_PropertyValues.GeneralTab.IsCooledProperty.Value = False Or m_PropertyValues.GeneralTab.JZoneLoadtotal Is Nothing Then Return Nothing

            Return m_PropertyValues.GeneralTab.JZoneLoadtotal.Summer.TotalSensibleLoad

        End Get
    End Property

    ''' <summary>
    ''' Same checks as CoolingSensibleLoad, reading the latent total instead of the sensible one.
    ''' </summary>
    Public ReadOnly Property CoolingLatentLoad() As Measure(Of UnitPower)
        Get
            If m_PropertyValues.GeneralTab.IsCooledProperty.HasMultipleValues Then Return Nothing
            If m_PropertyValues.GeneralTab.IsCooledProperty.Value = False Or m_PropertyValues.GeneralTab.JZoneLoadtotal Is Nothing Then Return Nothing
            Return m_PropertyValues.GeneralTab.JZoneLoadtotal.Summer.TotalLatentLoad
        End Get
    End Property

    Public Property CoolingTemp() As Belderio.Units.Measure(Of UnitTemperature)
        Get
            ' Mixed cooling temperatures blank the value; unlike heating, this checks the
            ' temperature's own property.
            If m_PropertyValues.GeneralTab.CoolingTempProperty.HasMultipleValues Then Return Nothing
            Return m_PropertyValues.GeneralTab.CoolingTempProperty.Value
        End Get
        Set(ByVal value As Belderio.Units.Measure(Of UnitTemperature))
            m_PropertyValues.GeneralTab.CoolingTempProperty.Value = value
        End Set
    End Property

    ''' <summary>
    ''' Blanked only by mixed values of its own property, not by a mixed cooled flag.
    ''' </summary>
    Public Property UnCooledTemp() As Belderio.Units.Measure(Of UnitTemperature)
        Get
            If m_PropertyValues.GeneralTab.UnCooledTempProperty.HasMultipleValues Then Return Nothing
            Return m_PropertyValues.GeneralTab.UnCooledTempProperty.Value
        End Get
        Set(ByVal value As Belderio.Units.Measure(Of UnitTemperature))
            m_PropertyValues.GeneralTab.UnCooledTempProperty.Value = value
        End Set
    End Property

    ''' <summary>
    ''' Returns a zone only when every room is cooled and all share one cooling zone; the setter
    ''' writes without these checks.
    ''' </summary>
    Public Property CoolingZone() As String
        Get
            If m_PropertyValues.GeneralTab.IsCooledProperty.HasMultipleValues Then Return Nothing
            If m_PropertyValues.GeneralTab.IsCooledProperty.Value = False Then Return Nothing
            If m_PropertyValues.GeneralTab.CoolingZoneProperty.HasMultipleValues = False Then
                Return m_PropertyValues.GeneralTab.CoolingZoneProperty.Value
            End If
            Return Nothing
        End Get
        Set(value As String)
            m_PropertyValues.GeneralTab.CoolingZoneProperty.Value = value
        End Set
    End Property

    Public ReadOnly Property IsCooledEnabled() As Boolean
        Get
            ' Follows the document's design settings, not the selected rooms.
            Return application.AW.CurrentDocument.DesignSettings.IncludeCoolingLoad
        End Get
    End Property

    ''' <summary>
    ''' Three-state mapping like SpecifyManualHeatingLoad: Indeterminate for mixed rooms, otherwise
    ''' Checked or Unchecked.
    ''' </summary>
    Public Property IsCooled() As CheckState
        Get
            If m_PropertyValues.GeneralTab.IsCooledProperty.HasMultipleValues = True Then
                Return CheckState.Indeterminate
            End If
            If m_PropertyValues.GeneralTab.IsCooledProperty.Value = True Then
                Return CheckState.Checked
            Else
                Return CheckState.Unchecked
            End If
        End Get
        Set(ByVal value As CheckState)
            ' Indeterminate is stored as not cooled.
            If value = CheckState.Checked Then
                m_PropertyValues.GeneralTab.IsCooledProperty.Value = True
            Else
                m_PropertyValues.GeneralTab.IsCooledProperty.Value = False
            End If

            ' Cooling enable and visible flags derive from IsCooled, so bound controls must
            ' re-read them.
            NotifyCoolingPropertiesChanged()
        End Set
    End Property

    ''' <summary>
    ''' Called only from the HeatingType setter. Binding matches these strings against property
    ''' names, so renaming a property without updating its string here leaves its control showing
    ''' stale state.
    ''' </summary>
    Private Sub NotifyHeatingPropertiesChanged()
        RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs("IsHeatingZoneEnabled"))
        RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs("IsSecondaryHeatingEnabled"))


        RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs("IsManualHeatingLoadEnabled"))
        RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs("AreLoadFieldsVisible"))

        ' The temperature values are raised too, because their getters return Nothing while the
        ' heating type is mixed and a new type may change that.
        RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs("HeatingTemp"))
        RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs("UnHeatedTemp"))


        RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs("IsHeatingTempEnabled"))
        RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs("IsUnHeatedTempEnabled"))

        RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs("IsHeatingZoneVisible"))
        RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs("IsSecondaryHeatingVisible"))

        RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs("IsUnHeatedTempVisible"))
        RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs("IsHeatingTempVisible"))
    End Sub

    ''' <summary>
    ''' Called only from the IsCooled setter; the strings must match the public property names in
    ''' the same way as in the heating list above.
    ''' </summary>
    Private Sub NotifyCoolingPropertiesChanged()
        RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs("CoolingTemp"))
        RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs("UnCooledTemp"))

        RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs("IsCoolingTempEnabled"))
        RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs("IsUnCooledTempEnabled"))

        RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs("IsLatentLoadEnabled"))
        RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs("IsSensibleLoadEnabled"))

        ' The visible flags are raised after the enabled ones; each event is independent, so this
        ' order only affects the order in which controls refresh.
        RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs("IsCoolingZoneVisible"))
        RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs("IsLatentLoadVisible"))
        RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs("IsSensibleLoadVisible"))

        RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs("IsCoolingTempVisible"))
        RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs("IsUnCooledTempVisible"))

    End Sub

    Private ReadOnly Property AreHeatingFieldsEnabled() As Boolean
        Get
            ' A heating type changed in this dialog (IsValueChanged) disables these fields even
            ' when the new type is heated; only an unchanged, single-valued, heated type enables
            ' them.
            If m_PropertyValues.GeneralTab.HeatingTypeProperty.HasMultipleValues Then Return False

            ' Example: an unchanged single heated type returns True, an unchanged NotHeated type
            ' returns False, and any type changed in this dialog falls through to False.
            If m_PropertyValues.GeneralTab.HeatingTypeProperty.IsValueChanged = False Then
                Return If(m_PropertyValues.GeneralTab.HeatingTypeProperty.Value Is HeatingType.NotHeated, False, True)
            End If

            Return False
        End Get
    End Property

    Private ReadOnly Property AreHeatingFieldsVisible() As Boolean
        Get
            ' Mixed types keep the fields visible while AreHeatingFieldsEnabled disables them.
            If m_PropertyValues.GeneralTab.HeatingTypeProperty.HasMultipleValues Then Return True
            Return If(m_PropertyValues.GeneralTab.HeatingTypeProperty.Value Is HeatingType.NotHeated, False, True)
        End Get
    End Property

    ''' <summary>
    ''' Unlike AreHeatingFieldsEnabled, there is no check for a value changed in this dialog; a
    ''' single-valued True flag is enough.
    ''' </summary>
    Private ReadOnly Property AreCoolingFieldsEnabled() As Boolean
        Get

            If m_PropertyValues.GeneralTab.IsCooledProperty.HasMultipleValues Then Return False
            If m_PropertyValues.GeneralTab.IsCooledProperty.Value = False Then Return False

            Return True
        End Get
    End Property

    Private ReadOnly Property AreCoolingFieldsVisible() As Boolean
        Get
            ' Same rule as heating: mixed keeps fields visible, and AreCoolingFieldsEnabled
            ' disables them.
            If m_PropertyValues.GeneralTab.IsCooledProperty.HasMultipleValues Then Return True
            If m_PropertyValues.GeneralTab.IsCooledProperty.Value = False Then Return False
            Return True
        End Get
    End Property

    ''' <summary>
    ''' Overrides the base update so that writing this view's edits goes through
    ''' GeneralTab.DoUpdate, with no work of its own.
    ''' </summary>
    Public Overrides Sub DoUpdate()

        ' Applies only the general tab's values.
        m_PropertyValues.GeneralTab.DoUpdate()

    End Sub

    ''' <summary>
    ''' Raised only by the setters of HeatingType, SpecifyManualHeatingLoad and IsCooled, directly
    ''' or through the two notify helpers; no other setter raises it.
    ''' </summary>
    Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged

    Public Overrides Function HasChanged() As Boolean
        ' HasChanged feeds HasAnyChanged in the collection.
        Return m_PropertyValues.GeneralTab.HasChanged
    End Function

    Public Overrides Function IsHeatlossInvalidated() As Object
        ' IsHeatlossInvalidated feeds the collection's heat loss check; IsGeneralTabInvalidated returns
        ' IsHeatingZoneDirty instead.
        Return m_PropertyValues.GeneralTab.IsHeatlossInvalidated()
    End Function

    ''' <summary>
    ''' Not an override, so callers must hold this type rather than MJRoomDlgViewBase to reach it;
    ''' the Boolean result of IsHeatingZoneDirty is returned typed as Object.
    ''' </summary>
    Public Function IsGeneralTabInvalidated() As Object
        Return m_PropertyValues.GeneralTab.IsHeatingZoneDirty()
    End Function


End Class


End Namespace
