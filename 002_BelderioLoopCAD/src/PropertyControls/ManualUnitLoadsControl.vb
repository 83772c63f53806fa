' Lets the user enter manual unit heating and cooling loads, with the input boxes bound to the
' project's DesignSettings. Initialize must run first, because every other method reads the
' document, configuration and simple-mode flag it stores. In commercial mode, the radiant design
' defaults decide which fields are enabled, and UpdateFieldDisplay applies new flags later.
' Residential mode always has heating on and cooling off. FinalizeProject returns the same
' document, and in commercial mode it first copies the above-grade load into the basement load.
Imports Belderio.CAD.Document
Imports Belderio.LoopCAD.Configuration
Imports Belderio.Units

Namespace PropertyControls
Public Class ManualUnitLoadsControl
    Implements IPropertyPageUserControl
    Implements ISettingsPropertyPage

    ''' <summary>
    ''' Its DesignSettings hold every unit load that the boxes bind to or receive.
    ''' </summary>
    Dim _project As CADDocument
    ''' <summary>
    ''' Only IsRadiantCoolingAvailable is read, to choose between disabling and hiding the cooling
    ''' row.
    ''' </summary>
    Dim _config As ApplicationConfiguration
    ''' <summary>
    ''' When set, the basement heating row is hidden instead of disabled, and the first layout
    ''' column is fixed at 165 pixels.
    ''' </summary>
    Dim _simpleMode As Boolean

    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

    End Sub

    Public Sub Initialize(project As CADDocument, config As ApplicationConfiguration, simpleMode As Boolean) Implements IPropertyPageUserControl.Initialize
        _project = project
        _config = config
        _simpleMode = simpleMode
        ' Both boxes are bound and then have their DataBindings cleared, so they start unbound;
        ' the branch below rebinds only the fields that stay active.
        InputBoxUnitHeatingLoadAboveGrade.BindValue(_project.DesignSettings, "UnitLoadAboveGrade", CAD.Application.App.AW.MeasureInputTemplates.UnitLoadTemplate)
        InputBoxUnitHeatingLoadAboveGrade.DataBindings.Clear()
        InputBoxUnitCoolingLoadAboveGrade.BindValue(_project.DesignSettings, "UnitLoadCooling", CAD.Application.App.AW.MeasureInputTemplates.UnitLoadTemplate)
        InputBoxUnitCoolingLoadAboveGrade.DataBindings.Clear()

        If _project.DesignSettings.IsCommercialMode Then
            UpdateHeatingFields(_project.RadiantDesignDefaults.IsHeatingEnabled)
            UpdateCoolingFields(_project.RadiantDesignDefaults.IsCoolingEnabled)
            UpdateManualInputFields(_project.RadiantDesignDefaults.IsHeatingEnabled, _project.RadiantDesignDefaults.IsCoolingEnabled)
        Else
            ' In residential mode the cooling box always ends unbound at zero, and only the two
            ' heating boxes are rebound.
            UpdateHeatingFields(True)
            UpdateCoolingFields(False)
            InitializeFieldSelections()
        End If

        If simpleMode Then
            TableLayoutPanelResidential.ColumnStyles(0).SizeType = SizeType.Absolute
            TableLayoutPanelResidential.ColumnStyles(0).Width = 165.0
        End If
    End Sub

    ''' <summary>
    ''' The update calls come first because they unbind and zero disabled boxes; the rebinding after
    ''' them restores only the enabled ones. For example, heating on with cooling off leaves cooling
    ''' at zero and both heating boxes bound.
    ''' </summary>
    Public Sub UpdateFieldDisplay(isHeatingEnabled As Boolean, isCoolingEnabled As Boolean)
        UpdateHeatingFields(isHeatingEnabled)
        UpdateCoolingFields(isCoolingEnabled)
        UpdateManualInputFields(isHeatingEnabled, isCoolingEnabled)
    End Sub

    Private Sub UpdateHeatingFields(isHeatingEnabled As Boolean)
        If _project.DesignSettings.IsCommercialMode Then
            LabelUnitHeatingLoadAboveGrade.Text = "Unit Heating Load:"
        End If
        ' Suspending layout makes the enabled and visibility changes lay out once, at
        ' ResumeLayout.
        Me.TableLayoutPanelResidential.SuspendLayout()
        LabelUnitHeatingLoadAboveGrade.Enabled = isHeatingEnabled
        InputBoxUnitHeatingLoadAboveGrade.Enabled = isHeatingEnabled

        If _simpleMode Then
            ' Basement heating exists only in residential mode, so in a commercial project this
            ' stays False even with heating on.
            LabelUnitHeatingLoadBasement.Visible = isHeatingEnabled And Not _project.DesignSettings.IsCommercialMode
            InputBoxUnitHeatingLoadBasement.Visible = isHeatingEnabled And Not _project.DesignSettings.IsCommercialMode
        Else
            LabelUnitHeatingLoadBasement.Enabled = isHeatingEnabled And Not _project.DesignSettings.IsCommercialMode
            InputBoxUnitHeatingLoadBasement.Enabled = isHeatingEnabled And Not _project.DesignSettings.IsCommercialMode
        End If

        Me.TableLayoutPanelResidential.ResumeLayout()

        ' Bindings are cleared before the zero is set, so the zero goes into a box whose
        ' DataBindings no longer point at DesignSettings.
        If Not InputBoxUnitHeatingLoadAboveGrade.Enabled Or Not InputBoxUnitHeatingLoadAboveGrade.Visible Then
            InputBoxUnitHeatingLoadAboveGrade.DataBindings.Clear()
            InputBoxUnitHeatingLoadAboveGrade.SetValue(0 * UnitPowerFlux.Zero)
        End If
    End Sub

    Private Sub UpdateCoolingFields(isCoolingEnabled As Boolean)
        Me.TableLayoutPanelResidential.SuspendLayout()
        ' Without radiant cooling, the cooling row is hidden instead of greyed out.
        If _config.IsRadiantCoolingAvailable Then
            LabelUnitCoolingLoadAboveGrade.Enabled = isCoolingEnabled
            InputBoxUnitCoolingLoadAboveGrade.Enabled = isCoolingEnabled
        Else
            LabelUnitCoolingLoadAboveGrade.Visible = isCoolingEnabled
            InputBoxUnitCoolingLoadAboveGrade.Visible = isCoolingEnabled
        End If
        Me.TableLayoutPanelResidential.ResumeLayout()

        If Not isCoolingEnabled Then
            InputBoxUnitCoolingLoadAboveGrade.DataBindings.Clear()
            InputBoxUnitCoolingLoadAboveGrade.SetValue(0 * UnitPowerFlux.Zero)
        End If
    End Sub

    Private Sub InitializeFieldSelections()
        InputBoxUnitHeatingLoadAboveGrade.BindValue(_project.DesignSettings, "UnitLoadAboveGrade", CAD.Application.App.AW.MeasureInputTemplates.UnitLoadTemplate)
        InputBoxUnitHeatingLoadBasement.BindValue(_project.DesignSettings, "UnitLoadBasement", CAD.Application.App.AW.MeasureInputTemplates.UnitLoadTemplate)
    End Sub

    ''' <summary>
    ''' This method only binds and never unbinds, so it relies on the earlier update calls to clear
    ''' the disabled boxes. The basement box is rebound whenever heating is on, even in commercial
    ''' mode, where it is disabled.
    ''' </summary>
    Private Sub UpdateManualInputFields(isHeatingEnabled As Boolean, isCoolingEnabled As Boolean)
        If isHeatingEnabled Then
            InputBoxUnitHeatingLoadAboveGrade.BindValue(_project.DesignSettings, "UnitLoadAboveGrade", CAD.Application.App.AW.MeasureInputTemplates.UnitLoadTemplate)
            InputBoxUnitHeatingLoadBasement.BindValue(_project.DesignSettings, "UnitLoadBasement", CAD.Application.App.AW.MeasureInputTemplates.UnitLoadTemplate)
        End If
        If isCoolingEnabled Then
            InputBoxUnitCoolingLoadAboveGrade.BindValue(_project.DesignSettings, "UnitLoadCooling", CAD.Application.App.AW.MeasureInputTemplates.UnitLoadTemplate)
        End If
    End Sub

    Public Function FinalizeProject() As CADDocument Implements IPropertyPageUserControl.FinalizeProject
        ' Commercial mode has no basement input of its own, so the basement load takes the
        ' above-grade value.
        If _project.DesignSettings.IsCommercialMode Then
            _project.DesignSettings.UnitLoadBasement = _project.DesignSettings.UnitLoadAboveGrade
        End If
        Return _project
    End Function

    Public Sub ApplyProperties() Implements ISettingsPropertyPage.ApplyProperties
    End Sub

    Public Sub ReadProperties() Implements ISettingsPropertyPage.ReadProperties
    End Sub

    Public ReadOnly Property WizardPage As DevComponents.DotNetBar.WizardPage Implements IPropertyPageUserControl.WizardPage
        Get
            Return WizardPageManualUnitLoads
        End Get
    End Property

    Public ReadOnly Property IsVisible As Boolean Implements IPropertyPageUserControl.IsVisible
        Get
            Return True
        End Get
    End Property

    Public ReadOnly Property HelpTopicPage As String Implements IPropertyPageUserControl.HelpTopicPage
        Get
            Return Nothing
        End Get
    End Property

    Public Event SignalFinished(sender As System.Object, e As System.EventArgs) Implements IPropertyPageUserControl.SignalFinished
End Class
End Namespace
