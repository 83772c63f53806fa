' Editor for a manually entered snow-melt unit load. The constructor lays out its single
' label/value row with SnowMeltMethodControlPositioner. Initialize must run before the other
' members: it keeps the document, clones its radiant design defaults, shows the unit text and
' binds the measure input to the clone's SnowMeltManualHeatloss. ApplyMethodPropertiesToProject
' copies only that one value into the given document, and HasChanges compares that same value.
Imports Belderio.CAD.Document
Imports Belderio.LoopCAD.Configuration
Namespace PropertyControls.SnowMeltLoadCalculation
Public Class SnowMeltMethodManual
    Implements IProjectPropertyUserControl

    Private _project As CADDocument
    Private _radiantDesignDefaults As RadiantDesignDefaults
    Private _method As ISnowMeltMethod = New ManualSnowMeltMethod

    Private _snowMeltMethodPositioner As New SnowMeltMethodControlPositioner
    ''' <summary>
    ''' These initializers run before InitializeComponent creates the designer controls.
    ''' setPositioning therefore rebuilds both arrays once the controls exist.
    ''' </summary>
    Private _fieldLabels() As Control = {LabelManualUnitLoad}
    Private _fieldValues() As Control = {MeasureInputManualUnitLoad}

    Public Sub New()
        ' This call is required by the designer.
        InitializeComponent()

        'set initial positioning of controls
        Me.setPositioning()

        ' Add any initialization after the InitializeComponent() call.
    End Sub

    Private Sub setPositioning()
        _fieldLabels = {LabelManualUnitLoad}
        _fieldValues = {MeasureInputManualUnitLoad}

        _snowMeltMethodPositioner.PositionControls(_fieldLabels, _fieldValues, SnowMeltLoadMethodControlsSettingsValues.FieldColumnSpacing)
    End Sub

    Public Sub Initialize(project As CADDocument, config As Configuration.ApplicationConfiguration, simpleMode As Boolean) Implements IProjectPropertyUserControl.Initialize
        _project = project
        ' Edits typed into the measure input land on the object returned by Clone. That object is
        ' what HasChanges compares and what ApplyMethodPropertiesToProject copies from.
        _radiantDesignDefaults = project.RadiantDesignDefaults.Clone

        'initialize manual method values
        LabelUnits.Text = LoopCADAddOnBase.MeasureInputTemplates.SnowMeltUnitLoadTemplate.MeasureTemplate.UnitsText
        MeasureInputManualUnitLoad.BindValue(_radiantDesignDefaults, "SnowMeltManualHeatloss", LoopCADAddOnBase.MeasureInputTemplates.SnowMeltUnitLoadTemplate)

    End Sub

    Public Function ApplyMethodPropertiesToProject(project As CADDocument) As CADDocument Implements IProjectPropertyUserControl.ApplyMethodPropertiesToProject
        project.RadiantDesignDefaults.SnowMeltManualHeatloss = _radiantDesignDefaults.SnowMeltManualHeatloss
        Return project
    End Function

    Public ReadOnly Property IsAvailable As Boolean Implements IProjectPropertyUserControl.IsAvailable
        Get
            ' The manual method is offered unconditionally.
            Return True
        End Get
    End Property

    Public ReadOnly Property HasChanges As Boolean Implements IProjectPropertyUserControl.HasChanges
        Get
            ' This needs Initialize to have run, because _project is only set there.
            Return _project.RadiantDesignDefaults.SnowMeltManualHeatloss <> _radiantDesignDefaults.SnowMeltManualHeatloss
        End Get
    End Property
End Class
End Namespace
