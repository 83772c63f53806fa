' Hosts two child editors, DesignSettings and HeatingSystemControl1, as one settings tab that
' reads from and writes to the current document. ReadProperties and ApplyProperties always handle
' DesignSettings, but handle the heating control only when the document's defaults are not flagged
' as a snow-melt project; for such projects the heating control is hidden. DesignSettings raises
' events that enable or disable the heating control. The heating control's ApplyAllChanges event,
' ValidateTab and the Validated event all lead to a full ApplyProperties.
Partial Public Class DesignSettingsControl
    Inherits UserControl
    Implements CAD.Application.ISettingsTab

    Public Sub New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Disables rather than hides the heating control, so it stays visible but cannot be edited
    ''' until ShowHeatLossControl runs.
    ''' </summary>
    Public Sub HideHeatLossControl() Handles DesignSettings.HideHeatingSystemSettingsControl
        HeatingSystemControl1.Enabled = False
    End Sub

    Public Sub ShowHeatLossControl() Handles DesignSettings.ShowHeatingSystemSettingsControl
        HeatingSystemControl1.Enabled = True
    End Sub

    ''' <summary>
    ''' Lets the heating child request a full apply, so the design settings are written together
    ''' with its own settings.
    ''' </summary>
    Public Sub ApplyAllChanges() Handles HeatingSystemControl1.ApplyAllChanges
        ApplyProperties()
    End Sub

    Public Sub ApplyProperties() Implements CAD.Application.ISettingsTab.ApplyProperties

        ' With no open document there is nothing to write to, so the call does nothing.
        If CAD.Application.App.AW.CurrentDocument Is Nothing Then Exit Sub

        DesignSettings.ApplyProperties()

        If CAD.Application.App.AW.CurrentDocument.RadiantDesignDefaults.IsSnowMeltProject Then
            '	snow melt does not have any equipment, don't apply heating and pipe standards properites
        Else
            HeatingSystemControl1.ApplyProperties()
        End If

    End Sub

    ReadOnly Property ID As String Implements CAD.Application.ISettingsTab.ID
        Get
            Return "DESIGNSETTINGS"
        End Get
    End Property

    ''' <summary>
    ''' Needs an open document, since the snow-melt flag is read from it without a Nothing check.
    ''' </summary>
    Public Sub ReadProperties() Implements CAD.Application.ISettingsTab.ReadProperties
        DesignSettings.ReadProperties()
        If CAD.Application.App.AW.CurrentDocument.RadiantDesignDefaults.IsSnowMeltProject Then
            '	snow melt does not have any equipment, don't apply heating and pipe standards properites
            HeatingSystemControl1.Visible = False
        Else
            HeatingSystemControl1.Visible = True
            HeatingSystemControl1.ReadProperties()
        End If
    End Sub

    ReadOnly Property TabEnabled As Boolean Implements CAD.Application.ISettingsTab.TabEnabled
        Get
            If CAD.Application.App.AW.CurrentDocument Is Nothing Then Return False

            ' Tests the document type, not the IsSnowMeltProject flag used by apply and read, so a
            ' document flagged as snow melt still shows this tab, with the heating control hidden.
            Dim isSnowMeltOnlyDesign As Boolean = (CAD.Application.App.AW.CurrentDocument.DocumentType = CAD.Document.DocumentType.SNOWMELTDOC)

            Return Not isSnowMeltOnlyDesign
        End Get
    End Property

    ReadOnly Property TabName As String Implements CAD.Application.ISettingsTab.TabName
        Get
            Return "Design Settings"
        End Get
    End Property

    Public Function ValidateTab() As Boolean Implements CAD.Application.ISettingsTab.ValidateTab

        ' When validation succeeds the tab's values are also applied, so a passing ValidateTab
        ' commits them; on failure nothing is written.
        If Me.Validate() Then
            ApplyProperties()
            Return True
        Else
            Return False
        End If

    End Function

    Private Sub DesignSettingsControl_Validated(sender As Object, e As EventArgs) Handles Me.Validated
        ApplyProperties()
    End Sub

    ''' <summary>
    ''' The tab keeps no state of its own, so there is nothing to reset.
    ''' </summary>
    Public Sub Clear() Implements CAD.Application.ISettingsTab.Clear

    End Sub

    ReadOnly Property Description As String Implements CAD.Application.ISettingsTab.Description
        Get
            Return ""
        End Get
    End Property
End Class
