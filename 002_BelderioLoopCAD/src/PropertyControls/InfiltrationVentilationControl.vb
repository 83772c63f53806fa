' Provides the infiltration page of the property wizard, which hosts one infiltration control
' chosen by the project's heat-loss method. Initialize stores the project and configuration,
' resolves the active method through SafeGetHeatlossMethod and loads the matching control into
' InfiltrationPanel. FinalizeProject asks that hosted control to apply its edits only when the
' project uses the manual method, then hands the project back.
Imports Belderio.CAD.Application
Imports Belderio.CAD.Document
Imports Belderio.HeatLoss
Imports Belderio.LoopCAD.Configuration
Imports Belderio.CAD.Document.Extensions
Imports Belderio.HeatLoss.Manual

Namespace PropertyControls
Public Class InfiltrationVentilationControl
    Implements IPropertyPageUserControl

    ''' <summary>
    ''' Set by Initialize and read again by FinalizeProject, so Initialize must run first.
    ''' </summary>
    Private m_project As CADDocument
    Private m_config As ApplicationConfiguration
    Public Sub Initialize(project As CADDocument, config As ApplicationConfiguration, simpleMode As Boolean) Implements Belderio.LoopCAD.PropertyControls.IPropertyPageUserControl.Initialize
        m_project = project
        m_config = config
        Dim activeMethod As IHeatlossMethod = LoopCADAddOnBase.SafeGetHeatlossMethod(m_project)
        LoadInfiltrationControl(activeMethod.ID)
    End Sub


    Public Event SignalFinished(sender As Object, e As EventArgs) Implements Belderio.LoopCAD.PropertyControls.IPropertyPageUserControl.SignalFinished

    Public Function FinalizeProject() As CADDocument Implements Belderio.LoopCAD.PropertyControls.IPropertyPageUserControl.FinalizeProject
        If m_project.DesignSettings.HeatlossMethodID = ManualHeatlossMethod.MethodID Then
            If (InfiltrationPanel.Controls.Count > 0) Then
                ' The first child must implement ISettingsTab, or CType throws
                ' InvalidCastException.
                Dim currentPanel As ISettingsTab = CType(InfiltrationPanel.Controls(0), ISettingsTab)
                currentPanel.ApplyProperties()
            End If
        End If

        Return m_project
    End Function

    Public ReadOnly Property WizardPage As DevComponents.DotNetBar.WizardPage Implements Belderio.LoopCAD.PropertyControls.IPropertyPageUserControl.WizardPage
        Get
            Return WizardPageInfiltrationVentilation
        End Get
    End Property

    ''' <summary>
    ''' Clearing first keeps at most one child in the panel; an unmatched method ID leaves the panel
    ''' empty and FinalizeProject then skips ApplyProperties.
    ''' </summary>
    Private Sub LoadInfiltrationControl(methodID As String)
        InfiltrationPanel.Controls.Clear()
        Dim newPanel As UserControl = Nothing

        Select Case methodID
            Case ASHRAEHeatloss.MethodID
                Dim ctrl As New InfiltrationSettingsASHRAEControl
                ' Three of the four controls hide their ventilation section; the CSA2012 control
                ' keeps its default.
                ctrl.Init(m_project.InfiltrationSettings, Nothing)
                ctrl.BackColor = Me.BackColor
                ctrl.ShowVentilation = False
                newPanel = ctrl
            Case CSAHeatloss.MethodID
                Dim ctrl As New InfiltrationSettingsCSAControl
                ctrl.Init(m_project.InfiltrationSettings)
                ctrl.BackColor = Me.BackColor
                ctrl.ShowVentilation = False
                newPanel = ctrl
            Case ManualJHeatloss.MethodID
                Dim ctrl As New InfiltrationManualJControl
                ' The Manual J control also receives the whole project and its ManualJ settings,
                ' not only the infiltration settings.
                ctrl.Init(m_project, m_project.InfiltrationSettings, m_project.DesignSettings.ManualJ, True)
                ctrl.ShowVentilation = False
                newPanel = ctrl
            Case CSA2012Heatloss.MethodID
                Dim ctrl As New InfiltrationSettingsCSA2012
                ctrl.Init(m_project.InfiltrationSettings, m_project, True)
                newPanel = ctrl

        End Select


        If newPanel IsNot Nothing Then
            ' Shared layout applied to whichever control was built: host back colour, top
            ' alignment, visible.
            newPanel.BackColor = Me.BackColor
            newPanel.Top = 0
            newPanel.Visible = True
            Me.InfiltrationPanel.Controls.Add(newPanel)
        End If

    End Sub

    Public ReadOnly Property IsVisible As Boolean Implements Belderio.LoopCAD.PropertyControls.IPropertyPageUserControl.IsVisible
        Get
            Return True
        End Get
    End Property

    Public ReadOnly Property HelpTopicPage As String Implements Belderio.LoopCAD.PropertyControls.IPropertyPageUserControl.HelpTopicPage
        Get
            Return Nothing
        End Get
    End Property

End Class
End Namespace
