' Exposes a design-conditions page as a settings tab. Reading and applying settings are passed
' straight to DesignConditionsPage. Validating the tab writes the settings through only when
' validation passes. Whether the tab is enabled depends on the current document.
Imports Belderio.Radiant
Imports Belderio.CAD.Document
Imports Belderio.HeatCAD
Imports Belderio.CAD.Application
Imports Belderio.CAD

Public Class DesignConditionsSettingsControl
    Implements ISettingsTab


    Public Sub ApplyProperties() Implements ISettingsTab.ApplyProperties
        DesignConditionsPage.ApplyProperties()
    End Sub

    Private ReadOnly Property ID As String Implements ISettingsTab.ID
        Get
            Return "DESIGNCONDITIONS"
        End Get
    End Property



    Public Sub ReadProperties() Implements ISettingsTab.ReadProperties
        DesignConditionsPage.ReadProperties()
    End Sub

    Private ReadOnly Property TabEnabled As Boolean Implements ISettingsTab.TabEnabled
        Get
            If App.AW.CurrentDocument Is Nothing Then
                Return False
            Else
                ' The tab is enabled only for documents that are not components, not snow-melt
                ' projects and not drawing-only.
                Return App.AW.CurrentDocument.DocumentType <> DocumentType.Component AndAlso Not App.AW.CurrentDocument.RadiantDesignDefaults.IsSnowMeltProject AndAlso Not App.AW.CurrentDocument.DesignSettings.DrawingOnly
            End If
        End Get
    End Property

    Private ReadOnly Property TabName As String Implements ISettingsTab.TabName
        Get
            Return "Design Conditions"
        End Get
    End Property


    Public Function ValidateTab() As Boolean Implements ISettingsTab.ValidateTab
        ' When validation fails, nothing is applied and the caller receives False.
        If Me.Validate() Then
            ApplyProperties()
            Return True
        End If
        Return False
    End Function

    ''' <summary>
    ''' Settings are also applied whenever the Validated event fires, apart from ValidateTab.
    ''' </summary>
    Private Sub DesignConditionsSettingsControl_Validated(sender As Object, e As EventArgs) Handles Me.Validated
        ApplyProperties()
    End Sub

    Dim designDefaults As DesignDefaults
    ''' <summary>
    ''' Clear does nothing, so there is nothing to reset between uses.
    ''' </summary>
    Public Sub Clear() Implements ISettingsTab.Clear
    End Sub

    Private ReadOnly Property ISettingsTab_Description As String Implements ISettingsTab.Description
        Get
            Return ""
        End Get
    End Property

    ''' <summary>
    ''' These label texts are public, so other code can use the same wording.
    ''' </summary>
    Public Const _roomTemperatureLabel As String = "Room Temperature:"
    Public Const _roomTemperatureAboveGradeLabel As String = "Room Temperature - Above Grade:"

End Class
