' Edits foundation heat-loss defaults for one of two calculation models. It shows either a pair of
' CSA2012 child controls (basement and slab) or a single legacy child control. Initialize must run
' first: it stores the defaults and the model, switches which children are visible, and seeds the
' visible children from the defaults. ApplyChanges later copies the edited values from those same
' children back onto the stored defaults. Reset-link events from the active children are forwarded
' through this control's own four events, so a parent subscribes once whatever the model.
Imports Belderio.CAD.Document.Building
Imports Belderio.CAD.Document.Extensions
Imports Belderio.CAD.Application
Imports Belderio.CAD.Document
Imports Belderio.Units
Imports Belderio.HeatLoss.CSA2012.Basements

Public Class FoundationFieldsSettingsControl

#Region "Fields"

    ''' <summary>
    ''' Defaults handed to Initialize; ApplyChanges writes the children's edited settings back onto
    ''' this stored value.
    ''' </summary>
    Private _constructionDefaults As ConstructionDefaults
    ''' <summary>
    ''' Model chosen in Initialize; ApplyChanges branches on it so it reads only the children that
    ''' Initialize seeded. A model other than the two handled leaves the children in their designer
    ''' state and makes ApplyChanges do nothing.
    ''' </summary>
    Private _foundationLossModel As FoundationLossModel

#End Region

#Region "Events"

    Public Event ResetBasementSettingsLinkClicked(e As LinkLabelLinkClickedEventArgs)
    Public Event IsResetBasementLinkVisible(e As Heatloss.UI.CSA2012.CSA2012FoundationSettingsControl.ResetLinkVisibleEventArgs)
    Public Event ResetSlabSettingsLinkClicked(e As LinkLabelLinkClickedEventArgs)
    Public Event IsResetSlabLinkVisible(e As Heatloss.UI.CSA2012.CSA2012FoundationSettingsControl.ResetLinkVisibleEventArgs)

#End Region

    '***********************************************************************
    ''' <summary> Handles Control Initialization </summary>
    '''
    Public Sub Initialize(basementModel As FoundationLossModel, ByRef constructionSettings As ConstructionDefaults)
        _constructionDefaults = constructionSettings
        _foundationLossModel = basementModel
        Select Case basementModel
            Case FoundationLossModel.CSA2012
                InitializeCSA2012Controls()

            Case FoundationLossModel.CSALegacy
                InitializeCSALegacyControls()
        End Select
    End Sub

    Private Sub InitializeCSA2012Controls()
        ' Hide the legacy control so only one model's editors show; each CSA2012 child edits its
        ' own basement or slab settings.
        CSALegacyFoundationSettingsControl.Visible = False
        CSABasementSettingsControl.Visible = True
        CSASlabSettingsControl.Visible = True

        ' Both CSA2012 children take the insulation template that allows zero and the
        ' exposed-length template.
        CSABasementSettingsControl.Initialize(_constructionDefaults.CSABasementFoundation,
                                              App.AW.MeasureInputTemplates.InsulationInputTemplateAllowZero,
                                              App.AW.MeasureInputTemplates.ExposedLengthInputTemplate)


        CSASlabSettingsControl.Initialize(_constructionDefaults.CSASlabFoundation,
                                          App.AW.MeasureInputTemplates.InsulationInputTemplateAllowZero,
                                          App.AW.MeasureInputTemplates.ExposedLengthInputTemplate)
    End Sub

    Private Sub InitializeCSALegacyControls()
        CSABasementSettingsControl.Visible = False
        CSASlabSettingsControl.Visible = False
        CSALegacyFoundationSettingsControl.Visible = True

        ' The legacy control edits slab and basement together from the CSASlab and CSABasement
        ' properties, not the CSA2012 foundation properties.
        CSALegacyFoundationSettingsControl.Initialize(_constructionDefaults.CSASlab,
                                                      _constructionDefaults.CSABasement,
                                                      App.AW.MeasureInputTemplates.InsulationInputTemplateAllowZero,
                                                      True,
                                                      True)
    End Sub


    Public Sub ApplyChanges()
        Select Case _foundationLossModel
            Case FoundationLossModel.CSA2012
                ' FoundationSettings is cast to the concrete settings type; DirectCast throws
                ' InvalidCastException if the child returns a different type.
                _constructionDefaults.CSABasementFoundation = DirectCast(CSABasementSettingsControl.FoundationSettings, CSABasementSettings)
                _constructionDefaults.CSASlabFoundation = DirectCast(CSASlabSettingsControl.FoundationSettings, CSASlabSettings)

            Case FoundationLossModel.CSALegacy
                ' The legacy control returns its basement and slab settings separately, so each is
                ' copied to its own property.
                _constructionDefaults.CSABasement = CSALegacyFoundationSettingsControl.CSABasementSettings
                _constructionDefaults.CSASlab = CSALegacyFoundationSettingsControl.CSASlabSettings
        End Select


    End Sub

    ''' <summary>
    ''' Forward the child's visibility query, passing the same e along so the parent handler works
    ''' on the child's own event arguments.
    ''' </summary>
    Private Sub CSABasementSettingsControl_IsResetLinkVisible(e As Heatloss.UI.CSA2012.CSA2012FoundationSettingsControl.ResetLinkVisibleEventArgs) Handles CSABasementSettingsControl.IsResetLinkVisible
        RaiseEvent IsResetBasementLinkVisible(e)
    End Sub

    ''' <summary>
    ''' Basement reset clicks leave this control under a basement-specific name, keeping them apart
    ''' from slab clicks.
    ''' </summary>
    Private Sub CSABasementSettingsControl_ResetSettingsLinkClicked(e As LinkLabelLinkClickedEventArgs) Handles CSABasementSettingsControl.ResetSettingsLinkClicked
        RaiseEvent ResetBasementSettingsLinkClicked(e)
    End Sub

    Private Sub CSASlabSettingsControl_IsResetLinkVisible(e As Heatloss.UI.CSA2012.CSA2012FoundationSettingsControl.ResetLinkVisibleEventArgs) Handles CSASlabSettingsControl.IsResetLinkVisible
        RaiseEvent IsResetSlabLinkVisible(e)
    End Sub

    Private Sub CSASlabSettingsControl_ResetSettingsLinkClicked(e As LinkLabelLinkClickedEventArgs) Handles CSASlabSettingsControl.ResetSettingsLinkClicked
        RaiseEvent ResetSlabSettingsLinkClicked(e)
    End Sub

    ''' <summary>
    ''' The legacy control's basement and slab queries map onto the same outward events as the
    ''' CSA2012 children, so listeners need not know which model is active.
    ''' </summary>
    Private Sub CSALegacyFoundationSettingsControl_IsResetBasementsLinkVisible(e As Heatloss.UI.CSA2012.CSA2012FoundationSettingsControl.ResetLinkVisibleEventArgs) Handles CSALegacyFoundationSettingsControl.IsResetBasementsLinkVisible
        RaiseEvent IsResetBasementLinkVisible(e)
    End Sub

    Private Sub CSALegacyFoundationSettingsControl_IsResetSlabsLinkVisible(e As Heatloss.UI.CSA2012.CSA2012FoundationSettingsControl.ResetLinkVisibleEventArgs) Handles CSALegacyFoundationSettingsControl.IsResetSlabsLinkVisible
        RaiseEvent IsResetSlabLinkVisible(e)
    End Sub

    Private Sub CSALegacyFoundationSettingsControl_ResetBasementSettingsLinkClicked(e As LinkLabelLinkClickedEventArgs) Handles CSALegacyFoundationSettingsControl.ResetBasementSettingsLinkClicked
        RaiseEvent ResetBasementSettingsLinkClicked(e)
    End Sub

    ''' <summary>
    ''' Slab reset clicks from the legacy control reach parents through the same event as those from
    ''' the CSA2012 slab control.
    ''' </summary>
    Private Sub CSALegacyFoundationSettingsControl_ResetSlabSettingsLinkClicked(e As LinkLabelLinkClickedEventArgs) Handles CSALegacyFoundationSettingsControl.ResetSlabSettingsLinkClicked
        RaiseEvent ResetSlabSettingsLinkClicked(e)
    End Sub
End Class
