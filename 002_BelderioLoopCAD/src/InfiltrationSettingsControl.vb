Imports Belderio.CAD.Application
Imports Belderio.CAD.Document

''' <summary>
''' The Project Settings tab of the building's infiltration (the Review step's 'SETTINGS|INFILTRATION'
''' links open it): it shows the infiltration panel of the project's heat loss method, as the
''' Construction tab shows its construction panel.
''' </summary>
Public Class InfiltrationSettingsControl
    Inherits UserControl
    Implements ISettingsTab

    Private _infiltrationTab As ISettingsTab

    ''' <summary>Writes the panel's values into the project; needs a panel set by ReadProperties.</summary>
    Public Sub ApplyProperties() Implements ISettingsTab.ApplyProperties
        _infiltrationTab.ApplyProperties()
    End Sub

    Private ReadOnly Property ID As String Implements ISettingsTab.ID
        Get
            Return "INFILTRATION"
        End Get
    End Property

    ''' <summary>Puts the heat loss method's infiltration panel in the tab and reads the project into it.</summary>
    Public Sub ReadProperties() Implements ISettingsTab.ReadProperties
        If _infiltrationTab IsNot Nothing Then DirectCast(_infiltrationTab, Control).Dispose()
        _infiltrationTab = LoopCADAddOnBase.GetInstance(App.AW.CurrentDocument).InfiltrationUI
        Me.Controls.Clear()
        If _infiltrationTab IsNot Nothing Then
            Me.Controls.Add(DirectCast(_infiltrationTab, Control))
            DirectCast(_infiltrationTab, Control).Dock = DockStyle.Fill
            _infiltrationTab.ReadProperties()
        End If
    End Sub

    ''' <summary>Offered for the projects whose loads are worked out (not snow melt, not entered by hand).</summary>
    Private ReadOnly Property TabEnabled As Boolean Implements ISettingsTab.TabEnabled
        Get
            Return Not App.AW.CurrentDocument.RadiantDesignDefaults.IsSnowMeltProject AndAlso
                Not App.AW.CurrentDocument.DesignSettings.IsManualHeatloss
        End Get
    End Property

    Private ReadOnly Property TabName As String Implements ISettingsTab.TabName
        Get
            Return "Infiltration"
        End Get
    End Property

    Private ReadOnly Property Description As String Implements ISettingsTab.Description
        Get
            Return ""
        End Get
    End Property

    ''' <summary>Checks the panel's values; needs a panel set by ReadProperties.</summary>
    Public Function ValidateTab() As Boolean Implements ISettingsTab.ValidateTab
        Return _infiltrationTab.ValidateTab
    End Function

    Public Sub Clear() Implements ISettingsTab.Clear
        If _infiltrationTab IsNot Nothing Then _infiltrationTab.Clear()
    End Sub
End Class
