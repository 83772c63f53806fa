' A property page for the ASHRAE snow-melt load method. It edits a clone of the document's radiant
' design defaults, binds the ratio, confidence, wind multiplier and characteristic-length inputs
' to that clone, and shows the unit load for the chosen location. Initialize must run before the
' page is used, because it stores the document and configuration and fills the controls. The
' document stays unchanged until ApplyMethodPropertiesToProject copies the edited snow-melt fields
' back. Each committed input change, and each location picked in the selection dialog, recomputes
' the displayed load.
Imports Belderio.HeatLoss.ASHRAE.SnowMelting
Imports Belderio.Heatloss
Imports Belderio.Heatloss.UI
Imports Belderio.CAD.Document
Imports Belderio.CAD.Application
Imports DevComponents.DotNetBar
Imports Belderio.Units
Imports Belderio.LoopCAD.Configuration
Imports Belderio.EnumHelper

Namespace PropertyControls.SnowMeltLoadCalculation
Partial Public Class SnowMeltMethodASHRAE
  Implements IProjectPropertyUserControl


  Dim CADDocument As CADDocument
  Dim ApplicationConfiguration As ApplicationConfiguration
  ''' <summary>
  ''' The working copy; its nested SnowMeltSettings member is the object the controls bind to and
  ''' write into.
  ''' </summary>
  Dim SnowMeltSettings As RadiantDesignDefaults 'Clone of CADDocument.RadiantDesignDefaults

  ''' <summary>
  ''' Supplies the disclaimer text that decides whether a disclaimer link is added.
  ''' </summary>
  Dim GroupInterface As IProjectPropertyControlGroup = New SnowMeltMethodASHRAEGroup

  Dim SnowMeltMethodControlPositioner As SnowMeltMethodControlPositioner = New SnowMeltMethodControlPositioner
  Dim ControlsToPositionLeft() As Control
  Dim ControlsToPositionRight() As Control

  Public Sub New()

    InitializeComponent()
    ' Runs after InitializeComponent, since it references the designer-created labels and inputs.
    InitializeControls()

  End Sub


  Private Sub InitializeControls()
    ' The two arrays pair by index: each label sits beside the input at the same position, so
    ' their order and lengths must match.
    ControlsToPositionLeft = { _
        Me.LabelDesignLocation, _
        Me.LabelSnowFreeRatio, _
        Me.LabelConfidence, _
        Me.LabelWindSpeedMultiplier, _
        Me.LabelCharacteristicLength, _
        Me.LabelUnitLoad}

    ControlsToPositionRight = { _
    Me.TextBoxSnowMeltLocation, _
    Me.ComboBoxSnowFreeRatio, _
    Me.ComboBoxConfidence, _
    Me.DoubleWindSpeedMultiplier, _
    Me.MeasureInputCharacteristicLength, _
    Me.LabelUnitLoadValue}

    SnowMeltMethodControlPositioner.PositionControls(ControlsToPositionLeft, ControlsToPositionRight, SnowMeltLoadMethodControlsSettingsValues.FieldColumnSpacing)


    AddDisclaimerAndHelpLinks()
  End Sub

  Private Sub AddDisclaimerAndHelpLinks()
    ' The disclaimer link is added only when the group has disclaimer text, but the help link is
    ' always added.
    If Not String.IsNullOrEmpty(Me.GroupInterface.Disclaimer) Then
      SnowMeltMethodControlPositioner.CreateAndAddDisclaimerLink(Me, Me.GroupInterface, ControlsToPositionLeft, ControlsToPositionRight)
    End If
    Dim helplink = SnowMeltMethodControlPositioner.CreateAndAddHelpLink(Me, Me.GroupInterface, ControlsToPositionLeft, ControlsToPositionRight, "")
    AddHandler helplink.Click, AddressOf ShowHelpTopic
  End Sub

  Private Sub ShowHelpTopic(sender As LabelX, eventArgs As EventArgs)
    Dim topic As String = "/Snowmelt/Snow_Melt_Loads.htm"
    Help.ShowHelp(Me, BelderioHelpProvider1.HelpNamespace, HelpNavigator.Topic, topic)
  End Sub

  Public Sub Initialize(project As CADDocument, config As ApplicationConfiguration, simpleMode As Boolean) Implements IProjectPropertyUserControl.Initialize
    Me.CADDocument = project
    Me.ApplicationConfiguration = config
    ' Editing a clone lets the dialog be cancelled without touching the project.
    Me.SnowMeltSettings = project.RadiantDesignDefaults.Clone
    LoadGUIWithData()
  End Sub

  ''' <summary>
  ''' Only these five snow-melt fields are transferred, and the same document instance that was
  ''' passed in is returned.
  ''' </summary>
  Public Function ApplyMethodPropertiesToProject(project As CADDocument) As CADDocument Implements IProjectPropertyUserControl.ApplyMethodPropertiesToProject

    'Set edited values to project
    project.RadiantDesignDefaults.SnowMeltSettings.SnowMeltLocation = SnowMeltSettings.SnowMeltSettings.SnowMeltLocation
    project.RadiantDesignDefaults.SnowMeltSettings.SnowFreeRatio = SnowMeltSettings.SnowMeltSettings.SnowFreeRatio
    project.RadiantDesignDefaults.SnowMeltSettings.Confidence = SnowMeltSettings.SnowMeltSettings.Confidence
    project.RadiantDesignDefaults.SnowMeltSettings.WindSpeedMultiplier = SnowMeltSettings.SnowMeltSettings.WindSpeedMultiplier
    project.RadiantDesignDefaults.SnowMeltSettings.ChatacteristicLength = SnowMeltSettings.SnowMeltSettings.ChatacteristicLength

    Return project
  End Function

  Private Sub LoadGUIWithData()
    ' No location has been chosen yet when this is Nothing, so a placeholder is shown instead of a
    ' name.
    If Me.SnowMeltSettings.SnowMeltSettings.SnowMeltLocation IsNot Nothing Then
      Me.TextBoxSnowMeltLocation.Text = Me.SnowMeltSettings.SnowMeltSettings.SnowMeltLocation.Name & ", " & SnowMeltSettings.SnowMeltSettings.SnowMeltLocation.State
    Else
      Me.TextBoxSnowMeltLocation.Text = "?"
    End If

    ' Bindings are cleared first because adding a second binding for the same property throws when
    ' this method runs again.
    Me.ComboBoxSnowFreeRatio.DataBindings.Clear()
    Me.ComboBoxSnowFreeRatio.DataSource = EnumHelper.EnumHelper.EnumToList(GetType(SnowFreeAreaRatio))
    Me.ComboBoxSnowFreeRatio.DisplayMember = "Value"
    Me.ComboBoxSnowFreeRatio.ValueMember = "Key"
    ' Key holds the enum value and Value its display text, so the bound SelectedValue writes the
    ' enum into the clone.
    Me.ComboBoxSnowFreeRatio.DataBindings.Add("SelectedValue", SnowMeltSettings.SnowMeltSettings, "SnowFreeRatio")

    Me.ComboBoxConfidence.DataBindings.Clear()
    Me.ComboBoxConfidence.DataSource = EnumHelper.EnumHelper.EnumToList(GetType(SnowMeltConfidence))
    Me.ComboBoxConfidence.DisplayMember = "Value"
    Me.ComboBoxConfidence.ValueMember = "Key"
    Me.ComboBoxConfidence.DataBindings.Add("SelectedValue", SnowMeltSettings.SnowMeltSettings, "Confidence")

    Me.DoubleWindSpeedMultiplier.DataBindings.Clear()
    Me.DoubleWindSpeedMultiplier.DataBindings.Add("Value", SnowMeltSettings.SnowMeltSettings, "WindSpeedMultiplier")

    Me.MeasureInputCharacteristicLength.BindValue(SnowMeltSettings.SnowMeltSettings, "ChatacteristicLength",
                                                 App.AW.MeasureInputTemplates.GenericLengthTemplate)

    UpdateOutputValue()
  End Sub

  Private Sub UpdateOutputValue()
    ' The load is hidden whenever the characteristic length is Nothing, and it is computed only
    ' when a location is also set.
    Dim IsSnowMeltUnitVisible As Boolean = IsLastValueSavedOK()
    Me.LabelUnitLoadValue.Visible = IsSnowMeltUnitVisible
    If IsSnowMeltUnitVisible AndAlso SnowMeltSettings.SnowMeltSettings.SnowMeltLocation IsNot Nothing Then

      LabelUnitLoadValue.SetValue(GetSnowMeltUnitLoad, LoopCADAddOnBase.MeasureInputTemplates.SnowMeltUnitLoadTemplate)
    End If
  End Sub

  Private Function GetSnowMeltUnitLoad() As Measure(Of UnitPowerFlux)
    ' The combo selections are read from the controls rather than the clone, because
    ' SelectionChangeCommitted can fire before the binding pushes the new value to the data
    ' source.
    Return SnowMeltSettings.SnowMeltSettings.SnowMeltLocation.Load(Me.ComboBoxSnowFreeRatio.SelectedValue,
                                                                    Me.ComboBoxConfidence.SelectedValue,
                                                                    SnowMeltSettings.SnowMeltSettings.WindSpeedMultiplier,
                                                                    SnowMeltSettings.SnowMeltSettings.ChatacteristicLength)
  End Function

  ''' <summary>
  ''' The combo boxes react to user-committed selections. The numeric inputs react on Validated,
  ''' after focus leaves and the binding has written their value into the clone.
  ''' </summary>
  Private Sub SnowFreeRatioOrConfidence_Changed(sender As Object, e As EventArgs) Handles ComboBoxSnowFreeRatio.SelectionChangeCommitted,
                                                                                                                           ComboBoxConfidence.SelectionChangeCommitted,
                                                                                                                           DoubleWindSpeedMultiplier.Validated,
                                                                                                                           MeasureInputCharacteristicLength.Validated
    UpdateOutputValue()
  End Sub

  Private Sub TextBoxSnowMeltLocation_ButtonCustomClick(sender As Object, e As EventArgs) Handles TextBoxSnowMeltLocation.ButtonCustomClick
    ' The Using block disposes the dialog once its result has been read, and the location is taken
    ' only when the result is OK.
    Using SnowMeltLocationForm = ShowSnowMeltLocationForm()
      If SnowMeltLocationForm.DialogResult = Windows.Forms.DialogResult.OK Then
        UpdateSnowMeltLocation(SnowMeltLocationForm.SelectedLocation)
      End If
    End Using
  End Sub

  Private Function ShowSnowMeltLocationForm() As SnowMeltSelectionDialog
    Dim SnowMeltLocationForm As New SnowMeltSelectionDialog
    ' The current location is the initial selection, offered from the full location list in the
    ' document's unit system.
    SnowMeltLocationForm.ShowDialog(Me, SnowMeltSettings.SnowMeltSettings.SnowMeltLocation, SnowMeltData.Locations(), CADDocument.DesignUnits.UnitSystem)
    Return SnowMeltLocationForm
  End Function

  Private Sub UpdateSnowMeltLocation(LocationEdit As ASHRAESnowMeltLocation)
    Me.TextBoxSnowMeltLocation.Text = LocationEdit.Name & ", " & LocationEdit.State
    ' Only the clone changes here, and the project sees the new location on Apply.
    Me.SnowMeltSettings.SnowMeltSettings.SnowMeltLocation = LocationEdit
    UpdateOutputValue()
  End Sub

  ''' <summary>
  ''' Only the characteristic length is checked.
  ''' </summary>
  Private Function IsLastValueSavedOK() As Boolean
    Dim bUnitValueSetAndOK As Boolean = True
    'check validity of last value saved
    If Me.SnowMeltSettings.SnowMeltSettings.ChatacteristicLength Is Nothing Then
      bUnitValueSetAndOK = False
    End If
    Return bUnitValueSetAndOK
  End Function

  Public ReadOnly Property IsAvailable As Boolean Implements IProjectPropertyUserControl.IsAvailable
    Get
      Dim IsStandardEdition As Boolean = LoopCADAddOnBase.Instance.Edition = LoopCADEditions.Standard
      Dim IsExcelApplicator As Boolean = Me.CADDocument.DocumentType = DocumentType.ExcelApplicatorData
      Dim SnowMeltHasLoadcalcs = Me.ApplicationConfiguration.SpreadSheetSnowMeltHasLoadCalcs

      ' A Standard-edition user with an ordinary drawing gets False. An Excel applicator document
      ' is available only when the configuration says its spreadsheet snow melt has load calcs,
      ' whatever the edition.
      Return (Not IsExcelApplicator And Not IsStandardEdition) Or (IsExcelApplicator And SnowMeltHasLoadcalcs)
    End Get
  End Property

  Public ReadOnly Property HasChanges As Boolean Implements IProjectPropertyUserControl.HasChanges
    Get
      ' Compares the saved forms of the document's defaults and the clone, so any differing field
      ' counts as a change. CADDocument is set only by Initialize.
      Return Not Me.CADDocument.RadiantDesignDefaults.Save.IsEqualTo(Me.SnowMeltSettings.Save)
    End Get
  End Property
End Class
End Namespace
