Imports System.Runtime.CompilerServices
Imports System.ComponentModel
Imports Belderio.EnumHelper
Public Class RadiantSystemTypesBinder
    Implements INotifyPropertyChanged
    Public Enum RadiantMode
        <EnumDescription("None")>
        None
        <EnumDescription("Heating")>
        Heating
        <EnumDescription("Cooling")>
        Cooling
    End Enum

    ''' <summary>
    ''' All selection state is read from and written to this object. The binder keeps no
    ''' separate copy of the selected modes.
    ''' </summary>
    Private radiantDesignDefaults As CAD.Document.RadiantDesignDefaults
    Private _primaryRadiantTypes As IList '  list of all choices for radiant system type
    Private _secondaryRadiantTypes As BindingList(Of KeyValuePair(Of [Enum], String))
    '  list used to bind to a listbox for choosing multiple radiant system types
    Private _secondaryDesignModeEnabled As Boolean
    '   UI property for color tab.  Primary mode and color mode must be the same.

    Public Sub New(ByRef radiantDesign As CAD.Document.RadiantDesignDefaults)
        ' This must be assigned before the next line, because the SelectedPrimaryRadiantSystem
        ' getter reads it.
        radiantDesignDefaults = radiantDesign
        Me._secondaryDesignModeEnabled = Me.SelectedPrimaryRadiantSystem <> RadiantMode.None
        ' set _secondaryDesignModeEnabled = true if the radiant mode is not none
        Me._primaryRadiantTypes = InitializePrimaryRadiantTypes()
        ' The list must exist before the refresh, because the refresh clears and refills it.
        Me._secondaryRadiantTypes = New BindingList(Of KeyValuePair(Of [Enum], String))()
        RefreshSecondaryRadiantTypeBindingList()
    End Sub


    ''' <summary>
    ''' List of dictionary entries (System=>IDisplayName) of the primary radiant system types
    ''' Binding Path: PrimaryRadiantTypes
    ''' </summary>
    Public ReadOnly Property PrimaryRadiantTypes As BindingList(Of KeyValuePair(Of [Enum], String))
        Get
            ' The cast always succeeds, because the field is only assigned from
            ' InitializePrimaryRadiantTypes, which returns this list type.
            Return DirectCast(Me._primaryRadiantTypes, BindingList(Of KeyValuePair(Of [Enum], String)))
        End Get
    End Property

    ''' <summary>
    ''' Returns the selected RadiantSystemType from the radio group.
    ''' Binding Path: SelectedPrimaryRadiantSystem
    ''' </summary>
    Public Property SelectedPrimaryRadiantSystem() As RadiantMode
        Get
            Dim result As RadiantMode
            ' None is stored as mode Heating with both flags off, so the enabled flag must be
            ' checked, not only the mode. If neither branch matches, result stays at its
            ' default, None.
            If radiantDesignDefaults.PrimaryDesignMode = CAD.Document.RadiantDesignMode.Heating Then
                If radiantDesignDefaults.IsHeatingEnabled Then
                    result = RadiantMode.Heating
                Else
                    result = RadiantMode.None
                End If
            ElseIf radiantDesignDefaults.PrimaryDesignMode = CAD.Document.RadiantDesignMode.Cooling Then
                If radiantDesignDefaults.IsCoolingEnabled Then
                    result = RadiantMode.Cooling
                Else
                    result = RadiantMode.None
                End If
            End If

            Return result

        End Get
        Set(value As RadiantMode)
            ' SecondaryDesignModeEnabled is raised before the document changes, so a bound
            ' editor can enable or disable itself first.
            Me._secondaryDesignModeEnabled = value <> RadiantMode.None
            NotifyPropertyChanged(NameOf(Me.SecondaryDesignModeEnabled))

            '  Set the primaryDesignMode and its associated enable bools in radiantDesignDefaults
            If value = RadiantMode.None Then
                ' There is no None mode in the document. None is kept as Heating with both
                ' flags cleared, which the getter decodes back to None.
                radiantDesignDefaults.PrimaryDesignMode = CAD.Document.RadiantDesignMode.Heating
                radiantDesignDefaults.IsHeatingEnabled = False
                radiantDesignDefaults.IsCoolingEnabled = False
            ElseIf value = RadiantMode.Heating Then
                radiantDesignDefaults.PrimaryDesignMode = CAD.Document.RadiantDesignMode.Heating
                radiantDesignDefaults.IsHeatingEnabled = True
                radiantDesignDefaults.IsCoolingEnabled = False
            ElseIf value = RadiantMode.Cooling Then
                radiantDesignDefaults.PrimaryDesignMode = CAD.Document.RadiantDesignMode.Cooling
                radiantDesignDefaults.IsHeatingEnabled = False
                radiantDesignDefaults.IsCoolingEnabled = True

            End If

            NotifyPropertyChanged(NameOf(Me.SelectedPrimaryRadiantSystem))
            ' The secondary list is rebuilt after the document is updated, because the refresh
            ' reads the new primary.
            RefreshSecondaryRadiantTypeBindingList()
            ' Choosing Cooling clears heating and then turns it back on as the secondary. The
            ' result is cooling primary with both flags True.
            If value = RadiantMode.Cooling Then
                SelectedSecondaryRadiantSystem = RadiantMode.Heating
            End If


        End Set
    End Property

    ''' <summary>
    ''' List of dictionary entries (System=>IDisplayName) of the secondary radiant system types
    ''' Binding Path: SecondaryRadiantTypes
    ''' </summary>
    Public ReadOnly Property SecondaryRadiantTypes() As BindingList(Of KeyValuePair(Of [Enum], String))
        Get
            Return Me._secondaryRadiantTypes
        End Get
    End Property


    ''' <summary>
    ''' Returns the selected secondary RadiantSystemType from the radio group
    ''' Binding Path: SelectedSecondaryRadiantSystem
    ''' </summary>
    Public Property SelectedSecondaryRadiantSystem() As RadiantMode
        Get
            ' The secondary is always the opposite of the primary mode. A primary of None maps
            ' to Heating here.
            Dim primary As RadiantMode = GetSecondaryRadiantButtonValue()
            Dim result As RadiantMode
            If primary = RadiantMode.Heating Then
                If radiantDesignDefaults.IsCoolingEnabled Then
                    result = RadiantMode.Cooling
                Else
                    result = RadiantMode.None
                End If

            ElseIf primary = RadiantMode.Cooling Then
                If radiantDesignDefaults.IsHeatingEnabled Then
                    result = RadiantMode.Heating
                Else
                    result = RadiantMode.None
                End If
            End If

            Return result
        End Get
        Set(value As RadiantMode)

            Dim primary As RadiantMode = GetSecondaryRadiantButtonValue()
            ' None clears only the flag opposite the primary, so the primary stays enabled.
            If value = RadiantMode.None Then
                If primary = RadiantMode.Heating Then
                    radiantDesignDefaults.IsCoolingEnabled = False
                ElseIf primary = RadiantMode.Cooling Then
                    radiantDesignDefaults.IsHeatingEnabled = False
                End If
            ElseIf value = RadiantMode.Heating Then
                ' No check against the primary is made here. The secondary list only offers
                ' the mode opposite the primary.
                radiantDesignDefaults.IsHeatingEnabled = True
            ElseIf value = RadiantMode.Cooling Then
                radiantDesignDefaults.IsCoolingEnabled = True
            End If

            NotifyPropertyChanged(NameOf(Me.SelectedSecondaryRadiantSystem))
        End Set
    End Property

    Private Function GetSecondaryRadiantButtonValue() As RadiantMode
        ' This never returns None. Any mode other than Heating maps to Cooling.
        Return If(radiantDesignDefaults.PrimaryDesignMode = CAD.Document.RadiantDesignMode.Heating, RadiantMode.Heating, RadiantMode.Cooling)
    End Function

    ''' <summary>
    ''' Enables the secondary radiant system editor if the primary radiant system is not "None".
    ''' Binding Path: SecondaryDesignModeEnabled
    ''' </summary>
    Public ReadOnly Property SecondaryDesignModeEnabled() As Boolean
        Get
            Return Me._secondaryDesignModeEnabled
        End Get
    End Property

    ''' <summary>
    ''' Wraps a CadDocument.RadiantSystemTypeDefinitions structure in
    ''' a DictionaryEntry struct. This allows the customization of the
    ''' DisplayName Key value
    ''' </summary>
    ''' <returns></returns>
    Private Function InitializePrimaryRadiantTypes() As BindingList(Of KeyValuePair(Of [Enum], String))
        Dim result As BindingList(Of KeyValuePair(Of [Enum], String)) = New BindingList(Of KeyValuePair(Of [Enum], String))()
        result.Add(New KeyValuePair(Of [Enum], String)(RadiantMode.None, EnumHelper.EnumHelper.GetDescription(RadiantMode.None)))
        result.Add(New KeyValuePair(Of [Enum], String)(RadiantMode.Heating, EnumHelper.EnumHelper.GetDescription(RadiantMode.Heating)))
        result.Add(New KeyValuePair(Of [Enum], String)(RadiantMode.Cooling, EnumHelper.EnumHelper.GetDescription(RadiantMode.Cooling)))
        Return result
    End Function

    ''' <summary>
    ''' Wraps a CadDocument.RadiantSystemTypeDefinitions structure in a DictionaryEntry struct.
    ''' This allows the customization of the DisplayName Key value.
    ''' </summary>
    Private Sub RefreshSecondaryRadiantTypeBindingList()
        ' None is always the first entry. The list holds one entry when the primary is None
        ' and two otherwise.
        Me.SecondaryRadiantTypes.Clear()
        Me.SecondaryRadiantTypes.Add(New KeyValuePair(Of [Enum], String)(RadiantMode.None, EnumHelper.EnumHelper.GetDescription(RadiantMode.None)))
        If Me.SelectedPrimaryRadiantSystem = RadiantMode.Heating Then
            Me.SecondaryRadiantTypes.Add(New KeyValuePair(Of [Enum], String)(RadiantMode.Cooling, EnumHelper.EnumHelper.GetDescription(RadiantMode.Cooling)))
        ElseIf Me.SelectedPrimaryRadiantSystem = RadiantMode.Cooling Then
            Me.SecondaryRadiantTypes.Add(New KeyValuePair(Of [Enum], String)(RadiantMode.Heating, EnumHelper.EnumHelper.GetDescription(RadiantMode.Heating)))
        End If
        NotifyPropertyChanged(NameOf(Me.SecondaryRadiantTypes))
    End Sub

    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged
    Private Sub NotifyPropertyChanged(<CallerMemberName> Optional propertyName As String = "")
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
    End Sub

End Class
