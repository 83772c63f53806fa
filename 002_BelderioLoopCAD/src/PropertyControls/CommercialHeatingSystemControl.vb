' Hosts a heating-system wizard page that combines two child controls and passes each page-level
' call to both. Initialize stores the project, configuration and mode, then hands the same values
' to each child. Reading, applying and finalizing always run on the radiant system types control
' first and the manual unit loads control second. A heating/cooling change raised by the radiant
' control updates the load fields in the other control.
Imports Belderio.LoopCAD.Configuration

Namespace PropertyControls
Public Class CommercialHeatingSystemControl
    Implements IPropertyPageUserControl
    Implements ISettingsPropertyPage

    ''' <summary>
    ''' Set only by Initialize and returned by FinalizeProject, so it stays Nothing until Initialize
    ''' runs.
    ''' </summary>
    Private project As CAD.Document.CADDocument
    Private config As ApplicationConfiguration
    Private SimpleMode As Boolean

    Public ReadOnly Property WizardPage As DevComponents.DotNetBar.WizardPage Implements IPropertyPageUserControl.WizardPage
        Get
            Return WizardPageHeatingSystem
        End Get
    End Property

    Public Event SignalFinished(sender As Object, e As EventArgs) Implements IPropertyPageUserControl.SignalFinished
    ''' <summary>
    ''' Applies the radiant settings before the unit loads, matching the order used by
    ''' ReadProperties and FinalizeProject.
    ''' </summary>
    Public Sub ApplyProperties() Implements ISettingsPropertyPage.ApplyProperties

        RadiantSystemTypesControl1.ApplyProperties()
        ManualUnitLoadsControl1.ApplyProperties()

    End Sub

    Sub ReadProperties() Implements ISettingsPropertyPage.ReadProperties
        Me.RadiantSystemTypesControl1.ReadProperties()

        Me.ManualUnitLoadsControl1.ReadProperties()

    End Sub
    Public Sub Initialize(ByVal project As CAD.Document.CADDocument, ByVal config As ApplicationConfiguration, ByVal simpleMode As Boolean) Implements IPropertyPageUserControl.Initialize
        Me.project = project
        Me.config = config
        Me.SimpleMode = simpleMode
        Me.RadiantSystemTypesControl1.Initialize(Me.project, config, simpleMode)
        Me.ManualUnitLoadsControl1.Initialize(Me.project, config, simpleMode)

    End Sub

    ''' <summary>
    ''' Makes the load fields' enabled state and default values follow the radiant control's
    ''' heating/cooling selection.
    ''' </summary>
    Private Sub RadiantSystemTypesControl1_SignalHeatingCoolingChanged(ByVal sender As System.Object, ByVal e As System.EventArgs, ByVal EnableLoadFields As Boolean, ByVal SetDefaultSystemLoadValues As Boolean) Handles RadiantSystemTypesControl1.SignalHeatingCoolingChanged
        Me.ManualUnitLoadsControl1.UpdateFieldDisplay(EnableLoadFields, SetDefaultSystemLoadValues)
    End Sub

    ''' <summary>
    ''' Returns the same project reference given to Initialize after both children finalize, or
    ''' Nothing if Initialize was never called.
    ''' </summary>
    Public Function FinalizeProject() As CAD.Document.CADDocument Implements IPropertyPageUserControl.FinalizeProject
        Me.RadiantSystemTypesControl1.FinalizeProject()
        Me.ManualUnitLoadsControl1.FinalizeProject()
        Return Me.project
    End Function

    ReadOnly Property IsVisible As Boolean Implements IPropertyPageUserControl.IsVisible
        Get
            Return True
        End Get
    End Property


    Public ReadOnly Property HelpTopicPage As String Implements IPropertyPageUserControl.HelpTopicPage
        Get
            Return Nothing
        End Get
    End Property
End Class
End Namespace
