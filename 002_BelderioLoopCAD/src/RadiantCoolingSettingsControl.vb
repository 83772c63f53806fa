''' <summary>
''' Provides a radiant cooling settings tab, enabled only for commercial-mode application drawings
''' where the add-on offers radiant cooling. IsEnabled mirrors the document's cooling flag.
''' ReadProperties loads it and switches between a "no cooling" panel and the embedded
''' RadiantCoolingProperties control, which is then filled from the document. Clicking the add
''' button enables cooling in the document immediately and notifies the add-on that the radiant
''' system type changed. ApplyProperties writes the flag back and, when cooling is enabled, has the
''' embedded control save its values.
''' </summary>
Public Class RadiantCoolingSettingsControl
    Implements CAD.Application.ISettingsTab

    ''' <summary>
    ''' This is set from the document in ReadProperties and is only ever set to True elsewhere in
    ''' this class.
    ''' </summary>
    Private IsEnabled As Boolean

    Private Sub RadiantCoolingSettingsControl_Load(sender As Object, e As EventArgs) Handles Me.Load

    End Sub

    Private Sub AddRadiantCooling_Click(sender As Object, e As EventArgs) Handles AddRadiantCooling.Click
        EnableRadiantCooling()
        ' Showing the options also reads them from the document, after the add-on has been
        ' notified of the change.
        ShowHideRadiantCooingOptions(IsEnabled)
    End Sub

#Region "Interface Implementation"
    Private ReadOnly Property TabName() As String Implements CAD.Application.ISettingsTab.TabName
        Get
            Return "Radiant Cooling"
        End Get
    End Property

    Private ReadOnly Property Description() As String Implements CAD.Application.ISettingsTab.Description
        Get
            Return "Radiant Cooling Settings"
        End Get
    End Property

    Private ReadOnly Property ID() As String Implements CAD.Application.ISettingsTab.ID
        Get
            Return ("RADIANTCOOLINGSETTINGS")
        End Get
    End Property

    Private ReadOnly Property TabEnabled() As Boolean Implements CAD.Application.ISettingsTab.TabEnabled
        Get
            ' All four conditions must hold. The null check comes first, and AndAlso stops
            ' evaluation before the document is touched.
            If CAD.Application.App.AW.CurrentDocument IsNot Nothing AndAlso
                (LoopCADAddOnBase.Instance().IsRadiantCoolingAvailable And
                CAD.Application.App.AW.CurrentDocument.DesignSettings.IsCommercialMode) AndAlso
                CAD.Application.App.AW.CurrentDocument.DocumentType = CAD.Document.DocumentType.ApplicationDrawingCAD Then
                Return True
            Else
                Return False
            End If

        End Get
    End Property

    Public Sub ReadProperties() Implements CAD.Application.ISettingsTab.ReadProperties
        ' This expects an open document. It then picks which panel to show.
        IsEnabled = CAD.Application.App.AW.CurrentDocument.RadiantDesignDefaults.IsCoolingEnabled
        ShowHideRadiantCooingOptions(IsEnabled)
    End Sub

    Public Sub ApplyProperties() Implements CAD.Application.ISettingsTab.ApplyProperties
        If CAD.Application.App.AW.CurrentDocument IsNot Nothing Then
            CAD.Application.App.AW.CurrentDocument.RadiantDesignDefaults.IsCoolingEnabled = IsEnabled

            ' When cooling is off, the embedded control's values are not saved.
            If IsEnabled = True Then
                RadiantCoolingProperties.ApplyProperties()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Validate
    ''' </summary>
    Public Function ValidateTab() As Boolean Implements CAD.Application.ISettingsTab.ValidateTab
        Return Me.Validate
    End Function

#End Region

    Private Sub ShowHideRadiantCooingOptions(ByVal flag As Boolean)
        ' The two panels are mutually exclusive, so exactly one is visible for any flag value.
        TableLayoutPanelNoRadiantCooling.Visible = Not flag

        RadiantCoolingProperties.Visible = flag

        If flag = True Then
            ' The options are refreshed from the document only when shown.
            RadiantCoolingProperties.ReadProperties()
        End If
    End Sub

    Private Sub EnableRadiantCooling()
        ' This writes the document directly, so cooling is already enabled there before
        ' ApplyProperties runs.
        IsEnabled = True
        CAD.Application.App.AW.CurrentDocument.RadiantDesignDefaults.IsCoolingEnabled = IsEnabled
        LoopCADAddOnBase.Instance().OnRadiantSystemTypeChanged(CAD.Application.App.AW.CurrentDocument)
    End Sub

    Public Sub Clear() Implements CAD.Application.ISettingsTab.Clear


    End Sub
End Class
