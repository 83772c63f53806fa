' Edits a cloned copy of the document's design settings and writes that copy back only when the
' page is finalized or applied. Initialize clones the settings and chooses a display configuration
' from the heat-loss method ID and the commercial flag. SetupDesignConditionsDisplay uses that
' configuration to enable and show controls, and SetupDesignConditionsDataBinding then binds them
' to the clone. Validated events and location picking recompute the derived readouts: temperature
' differences, moisture differences, dew point and permafrost notes. FinalizeProject and
' ApplyProperties both run CommitDocumentChanges first and then restore the document settings from
' a saved state of the clone; ApplyProperties does so only when the states differ, inside an undo
' transaction.
Imports Belderio.Units
Imports System.ComponentModel
Imports System.ServiceModel
Imports System.Windows.Forms
Imports Belderio.CAD.Document
Imports Belderio.CAD.Document.DrawingEntities
Imports Belderio.CAD.Application
Imports Belderio.Library
Imports Belderio.Quotation
Imports Belderio.CAD.Document.Building
Imports Belderio.Heatloss.UI
Imports Belderio.HeatLoss.ASHRAE
Imports DevComponents.DotNetBar.Controls
Imports Belderio.LoopCAD.DesignConditions
Imports Belderio.LoopCAD.PropertyControls.DesignConditions

Namespace PropertyControls
''' <summary>
''' Serves two hosts: a wizard, which calls Initialize and then FinalizeProject, and a settings
''' dialog, which calls ReadProperties and then ApplyProperties.
''' </summary>
Public Class DesignConditionsControl
    Implements IPropertyPageUserControl, ISettingsPropertyPage

    ''' <summary>
    ''' Document given to Initialize. FinalizeProject writes into its DesignSettings, and it also
    ''' supplies the heat-loss method, the unit system and the multi-zone check.
    ''' </summary>
    Private project As CADDocument
    ''' <summary>
    ''' Working copy cloned from the document settings. Every binding on the page targets this copy,
    ''' so edits stay off the document until they are committed.
    ''' </summary>
    Private designDefaults As DesignDefaults
    ''' <summary>
    ''' Set by SetDisplayConfig. Its flags decide which controls are enabled, shown and bound, and
    ''' which derived readouts are computed.
    ''' </summary>
    Private idesignConditionsDisplayConfiguration As Belderio.LoopCAD.DesignConditions.IDesignConditionsDisplayConfiguration

    ''' <summary>
    ''' Built in Initialize over the clone. It shows the orientation label and combo, and
    ''' CommitDocumentChanges asks it to write the orientation back.
    ''' </summary>
    Private buildingOrientationPropertyAndUIController As BuildingOrientationPropertyAndUIController

    Private Const AboutText As String = "When the number of building occupants is unknown, set this value" & vbCrLf & "to a number equal to the number of bedrooms plus one."

    ''' <summary>
    ''' Compares against ManualJ.ManualJ.MethodID. The soil-type and water-table setup both use it
    ''' to choose between Manual J and CSA 2012 lists.
    ''' </summary>
    Private ReadOnly Property IsManualJ As Boolean
        Get
            Return designDefaults.HeatlossMethodID = Belderio.HeatLoss.ManualJ.ManualJ.MethodID
        End Get
    End Property

    ''' <summary>
    ''' Order matters here: the clone must exist before the orientation controller and the display
    ''' configuration read it. ReadProperties calls this again, which re-clones and discards any
    ''' unapplied edits.
    ''' </summary>
    Public Sub Initialize(project As CADDocument, ByVal config As Configuration.ApplicationConfiguration, simpleMode As Boolean) Implements IPropertyPageUserControl.Initialize
        Me.project = project

        ' Cloned so that leaving the page without committing leaves the document settings
        ' untouched.
        Me.designDefaults = project.DesignSettings.Clone()
        buildingOrientationPropertyAndUIController = New BuildingOrientationPropertyAndUIController(designDefaults, LabelBuildingOrientation, ComboBoxBuildingOrientation)

        SetDisplayConfig(designDefaults.HeatlossMethodID, designDefaults.IsCommercialMode)

        ' Whether orientation is shown and bound depends on whether cooling loads are included.
        buildingOrientationPropertyAndUIController.DisplayAndBindBuildingOrientation(designDefaults.IncludeCoolingLoad)

        ToolTipCSABuildingLoads.SetToolTip(PictureBoxBuildingOccupants, AboutText)

    End Sub

    ''' <summary>
    ''' Maps the method ID to a display configuration. The display setup then runs before data
    ''' binding, because the binding step tests the Enabled states that the display step sets.
    ''' </summary>
    Private Sub SetDisplayConfig(heatlossMethodID As String, isCommercialMode As Boolean)

        Select Case heatlossMethodID
            Case ManualJHeatloss.MethodID
                idesignConditionsDisplayConfiguration = New DisplayConfigurationManualJ

            ' An empty method ID is treated like the manual method, so the commercial flag alone
            ' picks between the commercial and residential layouts.
            Case ManualHeatlossMethod.MethodID, String.Empty
                If (isCommercialMode) Then
                    idesignConditionsDisplayConfiguration = New DisplayConfigurationCommercialManual
                Else
                    idesignConditionsDisplayConfiguration = New DisplayConfigurationResidentialManual
                End If

            Case CSAHeatloss.MethodID
                idesignConditionsDisplayConfiguration = New DisplayConfigurationCSAF280


            Case CSA2012Heatloss.MethodID
                idesignConditionsDisplayConfiguration = New DisplayConfigurationCSAF28012

            Case ASHRAEHeatloss.MethodID
                idesignConditionsDisplayConfiguration = New DisplayConfigurationASHRAE

            Case ManualHeatlossWithBacklossMethod.MethodID
                idesignConditionsDisplayConfiguration = New DisplayConfigurationManualWithBackloss

        End Select
        ' Swapping these two calls would bind against Enabled states left from before the new
        ' configuration.
        SetupDesignConditionsDisplay()
        SetupDesignConditionsDataBinding()
    End Sub

    Private Sub SetupDesignConditionsDisplay()
        'Outdoor conditions
        TextBoxDesignLocation.Enabled = idesignConditionsDisplayConfiguration.DesignLocation
        ' setSoilTemp is False so that opening the page keeps the stored soil temperature instead
        ' of replacing it with the location's mean.
        If idesignConditionsDisplayConfiguration.DesignLocation = True Then
            If designDefaults.DesignLocation IsNot Nothing Then SetupDesignLocation(designDefaults.DesignLocation, False)
        Else
            TextBoxDesignLocation.Text = ""
        End If


        TextBoxMeanSoilTemp.Enabled = idesignConditionsDisplayConfiguration.LocationMeanSoilTemperature
        ' The template is assigned before the possible blanking below, so the box keeps the
        ' soil-temperature format either way.
        TextBoxMeanSoilTemp.Template = App.AW.MeasureInputTemplates.SoilTemperatureInputTemplate
        If Not idesignConditionsDisplayConfiguration.LocationMeanSoilTemperature Then TextBoxMeanSoilTemp.SetValue(Nothing)

        ComboBoxSoilConductivity.Enabled = idesignConditionsDisplayConfiguration.LocationSoilConductivity
        ' Removes the binding, data source and items, so a method without soil conductivity shows
        ' an empty combo.
        If Not idesignConditionsDisplayConfiguration.LocationSoilConductivity Then ClearSoilTypeComboBox()

        ComboBoxWaterTable.Enabled = idesignConditionsDisplayConfiguration.LocationWaterTable

        'Indoor conditions
        TextBoxRoomTempAboveGradeHeating.Visible = idesignConditionsDisplayConfiguration.RoomTemperatureAboveGradeHeating
        TextBoxRoomTempAboveGradeCooling.Visible = idesignConditionsDisplayConfiguration.RoomTemperatureAboveGradeCooling
        If idesignConditionsDisplayConfiguration.RoomTemperatureAboveGradeHeating Or idesignConditionsDisplayConfiguration.RoomTemperatureAboveGradeCooling Then LabelRoomTempAboveGrade.Visible = True

        TextBoxRoomTempBasementHeating.Visible = idesignConditionsDisplayConfiguration.RoomTemperatureBasementHeating
        TextBoxRoomTempBasementCooling.Visible = idesignConditionsDisplayConfiguration.RoomTemperatureBasementCooling
        ' When basement temperatures are shown, the above-grade label gets a qualifier. Otherwise
        ' it reads simply "Room Temperature:".
        If idesignConditionsDisplayConfiguration.RoomTemperatureBasementHeating Or idesignConditionsDisplayConfiguration.RoomTemperatureBasementCooling Then
            LabelRoomTempBasement.Visible = True
            LabelRoomTempAboveGrade.Text = "Room Temperature - Above Grade:"
        Else
            LabelRoomTempBasement.Visible = False
            LabelRoomTempAboveGrade.Text = "Room Temperature:"
        End If

        TableLayoutPanelIndoorHumidityHeating.Enabled = idesignConditionsDisplayConfiguration.IndoorHumidityHeating
        TableLayoutPanelIndoorHumidityCooling.Enabled = idesignConditionsDisplayConfiguration.IndoorHumidityCooling

        'Other settings
        LabelDesignTempDiff.Visible = idesignConditionsDisplayConfiguration.DesignTempDiffHeating Or idesignConditionsDisplayConfiguration.DesignTempDiffCooling
        LabelDesignTempDiffHeating.Visible = idesignConditionsDisplayConfiguration.DesignTempDiffHeating
        LabelDesignTempDiffCooling.Visible = idesignConditionsDisplayConfiguration.DesignTempDiffCooling
        LabelMoistureDiff.Visible = idesignConditionsDisplayConfiguration.MoistureDiffHeating Or idesignConditionsDisplayConfiguration.MoistureDiffCooling
        LabelMoistureDiffHeating.Visible = idesignConditionsDisplayConfiguration.MoistureDiffHeating
        LabelMoistureDiffCooling.Visible = idesignConditionsDisplayConfiguration.MoistureDiffCooling

        LabelDewPoint.Visible = idesignConditionsDisplayConfiguration.DewPoint
        MeasureLabelDewPoint.Visible = idesignConditionsDisplayConfiguration.DewPoint

        ' Handles both the visibility and the binding of the occupants section.
        ReadAndDisplayOccupants(idesignConditionsDisplayConfiguration.BuildingOccupants)

        ' These visibility lines follow the Enabled values set above, so the Enabled assignments
        ' must come first.
        LabelMeanSoilTemp.Visible = TextBoxMeanSoilTemp.Enabled
        TableLayoutPanelMeanSoilTemp.Visible = TextBoxMeanSoilTemp.Enabled
        LabelWaterTable.Visible = ComboBoxWaterTable.Enabled
        ComboBoxWaterTable.Visible = ComboBoxWaterTable.Enabled
        LabelIndoorHumidity.Visible = idesignConditionsDisplayConfiguration.IndoorHumidityHeating Or idesignConditionsDisplayConfiguration.IndoorHumidityCooling
        ' Both humidity panels become visible if either humidity is used. The unused one stays
        ' visible but disabled by the assignments above.
        TableLayoutPanelIndoorHumidityHeating.Visible = idesignConditionsDisplayConfiguration.IndoorHumidityHeating Or idesignConditionsDisplayConfiguration.IndoorHumidityCooling
        TableLayoutPanelIndoorHumidityCooling.Visible = idesignConditionsDisplayConfiguration.IndoorHumidityCooling Or idesignConditionsDisplayConfiguration.IndoorHumidityHeating

        ' The cooling header appears when any cooling temperature or cooling humidity input is
        ' shown.
        Dim visibilityOfAnyCoolingSetting As Boolean = idesignConditionsDisplayConfiguration.RoomTemperatureAboveGradeCooling Or idesignConditionsDisplayConfiguration.RoomTemperatureBasementCooling Or idesignConditionsDisplayConfiguration.IndoorHumidityCooling

        Me.ResumeLayout()
        LabelCoolingHeader.Visible = visibilityOfAnyCoolingSetting

        LabelDesignLocation.Visible = TextBoxDesignLocation.Enabled
        TextBoxDesignLocation.Visible = TextBoxDesignLocation.Enabled
        LabelSoilConductivity.Visible = ComboBoxSoilConductivity.Enabled
        ComboBoxSoilConductivity.Visible = ComboBoxSoilConductivity.Enabled
        ' The outdoor header appears when at least one of the four outdoor controls is enabled.
        Dim visibilityOfAnyOutdoorDesignCondson As Boolean = TextBoxDesignLocation.Enabled Or TextBoxMeanSoilTemp.Enabled Or ComboBoxSoilConductivity.Enabled Or ComboBoxWaterTable.Enabled
        LabelOutdoorDesignConditionsHeader.Visible = visibilityOfAnyOutdoorDesignCondson

    End Sub

    ''' <summary>
    ''' Each binding is guarded by its control's Enabled state, so controls a method does not use
    ''' stay unbound.
    ''' </summary>
    Private Sub SetupDesignConditionsDataBinding()
        If (TextBoxMeanSoilTemp.Enabled) Then TextBoxMeanSoilTemp.BindValue(designDefaults, "SoilTemperature", App.AW.MeasureInputTemplates.SoilTemperatureInputTemplate)
        If ComboBoxSoilConductivity.Enabled Then SetupSoilTypeComboBox(designDefaults)
        If ComboBoxWaterTable.Enabled Then SetupWaterTableComboBox(designDefaults)
        If TextBoxRoomTempAboveGradeHeating.Enabled Then TextBoxRoomTempAboveGradeHeating.BindValue(designDefaults, "RoomTempAboveGrade", App.AW.MeasureInputTemplates.RoomHeatingTemperatureInputTemplate)
        If TextBoxRoomTempAboveGradeCooling.Enabled Then TextBoxRoomTempAboveGradeCooling.BindValue(designDefaults, "RoomCoolingTempAboveGrade", LoopCADAddOnBase.MeasureInputTemplates.RoomCoolingTemperatureInputTemplate)
        If TextBoxRoomTempBasementHeating.Enabled Then TextBoxRoomTempBasementHeating.BindValue(designDefaults, "RoomTempBasement", App.AW.MeasureInputTemplates.RoomHeatingTemperatureInputTemplate)
        If TextBoxRoomTempBasementCooling.Enabled Then TextBoxRoomTempBasementCooling.BindValue(designDefaults, "RoomCoolingTempBasement", LoopCADAddOnBase.MeasureInputTemplates.RoomCoolingTemperatureInputTemplate)

        If idesignConditionsDisplayConfiguration.IndoorHumidityHeating Then
            ' Clearing first matters because this runs again on each Initialize. WinForms throws
            ' if a second binding targets the same "Value" property.
            TextBoxIndoorHumidityHeating.DataBindings.Clear()
            ' Formatting is on, and OnValidation writes the value back when the box validates.
            ' That happens before the Validated handler below recomputes the readouts.
            TextBoxIndoorHumidityHeating.DataBindings.Add("Value", designDefaults, "IndoorHumidityPercent_Heating", True, DataSourceUpdateMode.OnValidation)
        Else
            ' An unused humidity box is zeroed and then given a Nothing value object, so it shows
            ' no number.
            TextBoxIndoorHumidityHeating.Value = 0
            TextBoxIndoorHumidityHeating.ValueObject = Nothing
        End If

        If idesignConditionsDisplayConfiguration.IndoorHumidityCooling Then
            TextBoxIndoorHumidityCooling.DataBindings.Clear()
            TextBoxIndoorHumidityCooling.DataBindings.Add("Value", designDefaults, "IndoorHumidityPercent_Cooling", True, DataSourceUpdateMode.OnValidation)
        Else
            TextBoxIndoorHumidityCooling.Value = 0
            TextBoxIndoorHumidityCooling.ValueObject = Nothing
        End If

        ' Computes the derived readouts once the bindings are in place.
        DisplayOtherDesignSettings()
    End Sub

    ''' <summary>
    ''' The parameter shadows the field of the same name. Any previous list and binding are removed
    ''' before rebinding.
    ''' </summary>
    Private Sub SetupSoilTypeComboBox(designDefaults As DesignDefaults)
        If ComboBoxSoilConductivity.Items.Count > 0 Then
            ClearSoilTypeComboBox()
        End If

        If IsManualJ = True Then

            ' Manual J soil types are bound to the ManualJ settings. Other methods use the CSA
            ' 2012 soil types bound to CSASettings. In each case the list items expose Key as the
            ' stored value and Value as the displayed text.
            ComboBoxSoilConductivity.DataSource = EnumHelper.EnumHelper.EnumToList(GetType(Belderio.HeatLoss.ManualJ.JSoilType))
            ComboBoxSoilConductivity.DisplayMember = "Value"
            ComboBoxSoilConductivity.ValueMember = "Key"

            ' SelectedValue is bound after DataSource and ValueMember are set, so the stored key
            ' resolves to a list item.
            ComboBoxSoilConductivity.DataBindings.Add("SelectedValue", designDefaults.ManualJ, "SoilType")

        Else

            ComboBoxSoilConductivity.DataSource = EnumHelper.EnumHelper.EnumToList(GetType(Belderio.HeatLoss.CSA2012.SoilType))
            ComboBoxSoilConductivity.DisplayMember = "Value"
            ComboBoxSoilConductivity.ValueMember = "Key"

            ComboBoxSoilConductivity.DataBindings.Add("SelectedValue", designDefaults.CSASettings, "SoilType")

        End If

    End Sub

    Private Sub ClearSoilTypeComboBox()
        ComboBoxSoilConductivity.DataBindings.Clear()
        ComboBoxSoilConductivity.DataSource = Nothing
        ' Items can only be cleared after DataSource is Nothing, because WinForms refuses to
        ' modify Items on a data-bound combo.
        ComboBoxSoilConductivity.Items.Clear()
    End Sub

    Private Sub SetupWaterTableComboBox(designDefaults As DesignDefaults)
        If ComboBoxWaterTable.Items.Count > 0 Then
            ComboBoxWaterTable.DataBindings.Clear()
            ComboBoxWaterTable.DataSource = Nothing
            ComboBoxWaterTable.Items.Clear()
        End If

        ' For Manual J the water-table label and combo are hidden and disabled, even if the
        ' display configuration enabled them.
        If IsManualJ = True Then
            LabelWaterTable.Visible = False
            ComboBoxWaterTable.Enabled = False
            ComboBoxWaterTable.Visible = False
        Else

            ComboBoxWaterTable.DataSource = EnumHelper.EnumHelper.EnumToList(GetType(Belderio.HeatLoss.CSA2012.WaterTableType))
            ComboBoxWaterTable.DisplayMember = "Value"
            ComboBoxWaterTable.ValueMember = "Key"

            ' Binds the CSA 2012 water-table enum to CSASettings.WaterTable.
            ComboBoxWaterTable.DataBindings.Add("SelectedValue", designDefaults.CSASettings, "WaterTable")

        End If
    End Sub

    ''' <summary>
    ''' Shows or hides the whole occupants group. Only the Manual J and CSA 2012 methods bind a
    ''' value, so any other method that shows the group gets no binding.
    ''' </summary>
    Private Sub ReadAndDisplayOccupants(visibility As Boolean)
        LabelBuildingOccupantsHeader.Visible = visibility
        LabelBuildingOccupants.Visible = visibility
        IntegerInputBuildingOccupants.Visible = visibility
        PictureBoxBuildingOccupants.Visible = visibility
        LabelNumberOccupants.Visible = visibility
        LabelNumberOccupantsNote.Visible = visibility
        If visibility Then

            IntegerInputBuildingOccupants.DataBindings.Clear()

            If designDefaults.HeatlossMethodID = ManualJHeatloss.MethodID Then

                ReadAndDisplayOccupantsForManualJ()

            ElseIf designDefaults.HeatlossMethodID = CSA2012Heatloss.MethodID Then

                ' The CSA 2012 branch takes the Block or Room choice from the ManualJ settings but
                ' binds its input to CSASettings.NumOccupants.
                DisplayOccupantsInputBasedOnInternalLoadMode(designDefaults.ManualJ.InternalLoadMode)

                IntegerInputBuildingOccupants.DataBindings.Add("Value", designDefaults.CSASettings, "NumOccupants")
            End If
        End If
    End Sub

    ''' <summary>
    ''' In Block mode the input is bound to the block internal loads. In Room mode a read-only label
    ''' shows the room total. Any other mode gets neither.
    ''' </summary>
    Private Sub ReadAndDisplayOccupantsForManualJ()

        DisplayOccupantsInputBasedOnInternalLoadMode(designDefaults.ManualJ.InternalLoadMode)
        If designDefaults.ManualJ.InternalLoadMode = HeatLoss.ManualJ.JLoadScope.Block Then
            IntegerInputBuildingOccupants.DataBindings.Add("Value", designDefaults.ManualJ.InternalLoadsBlock,
                                                           "NumOccupants")

        ElseIf designDefaults.ManualJ.InternalLoadMode = HeatLoss.ManualJ.JLoadScope.Room Then

            ' The Integer total is converted to text. For example, rooms with 2, 3 and 0 occupants
            ' display "5".
            LabelNumberOccupants.Text = CalculateTotalOccupantsFromDrawingRooms

        End If

    End Sub

    ''' <summary>
    ''' Sums the occupants from the application's current document, not from the project field. It
    ''' returns 0 when there is no current document or no rooms.
    ''' </summary>
    Private Function CalculateTotalOccupantsFromDrawingRooms() As Integer
        Dim totalNumOccupants As Integer = 0
        If CAD.Application.App.AW.CurrentDocument IsNot Nothing Then
            Dim allBuildingRooms As RoomCollection = CAD.Application.App.AW.CurrentDocument.AllRooms

            For Each room As DrawingEntities.Room In allBuildingRooms

                totalNumOccupants += room.MJInternalLoads.NumOccupants

            Next
        End If
        Return totalNumOccupants
    End Function

    ''' <summary>
    ''' Block scope shows the editable input and its info icon. Every other scope shows the computed
    ''' label and its note instead.
    ''' </summary>
    Private Sub DisplayOccupantsInputBasedOnInternalLoadMode(ByVal _jLoadScope As HeatLoss.ManualJ.JLoadScope)

        Dim displayControls As Boolean = (_jLoadScope = HeatLoss.ManualJ.JLoadScope.Block)

        IntegerInputBuildingOccupants.Visible = displayControls
        PictureBoxBuildingOccupants.Visible = displayControls

        LabelNumberOccupants.Visible = Not displayControls
        LabelNumberOccupantsNote.Visible = Not displayControls

    End Sub

    ''' <summary>
    ''' Heating difference is indoor above-grade heating temperature minus outdoor heating design
    ''' temperature. Cooling difference is outdoor cooling minus indoor cooling. For example, 21 °C
    ''' indoors and −20 °C outdoors gives 41 degrees. Without a location the labels keep their
    ''' earlier values.
    ''' </summary>
    Private Sub SetupDesignTempDiff()

        Dim JOutDoorDesignTemp As Belderio.HeatLoss.DesignLocation = designDefaults.DesignLocation
        If JOutDoorDesignTemp Is Nothing Then Return
        Dim JDeltaTHeating As Measure(Of UnitTemperatureDiff) = designDefaults.RoomTempAboveGrade - JOutDoorDesignTemp.OutdoorHeatingDesignTemp
        Dim JDeltaTCooling As Measure(Of UnitTemperatureDiff) = JOutDoorDesignTemp.OutdoorCoolingDesignTemp - designDefaults.RoomCoolingTempAboveGrade

        LabelDesignTempDiffCooling.SetValue(JDeltaTCooling, LoopCADAddOnBase.MeasureInputTemplates.DesignDeltaTUnitTemplate)
        LabelDesignTempDiffHeating.SetValue(JDeltaTHeating, LoopCADAddOnBase.MeasureInputTemplates.DesignDeltaTUnitTemplate)

    End Sub

    ''' <summary>
    ''' Builds a Manual J location from the design location, then shows the summer and winter grain
    ''' differences. Both use above-grade temperatures and the matching indoor humidity.
    ''' </summary>
    Private Sub SetupMoistureDiff(designLocation As Belderio.HeatLoss.DesignLocation)
        If designLocation Is Nothing Then Return

        Dim JLoc As New Belderio.HeatLoss.ManualJ.JLocation
        JLoc.CoolingDryBulb = designLocation.OutdoorCoolingDesignTemp
        JLoc.HeatingDryBulb = designLocation.OutdoorHeatingDesignTemp
        JLoc.Elevation = designLocation.Altitude
        JLoc.WebBulb = designLocation.WetBulb
        JLoc.DailyRange = designLocation.MJDailyRange

        Dim dJDiffCooling As Double = JLoc.GrainsDifference_Summer(designDefaults.RoomCoolingTempAboveGrade, designDefaults.IndoorHumidityPercent_Cooling)
        Dim dJDiffHeating As Double = JLoc.GrainsDifference_Winter(designDefaults.RoomTempAboveGrade, designDefaults.IndoorHumidityPercent_Heating)
        ' "#0.0" keeps one decimal, so 12.345 shows as "12.3 gr/lb" and 0.04 shows as "0.0 gr/lb".
        LabelMoistureDiffCooling.Text = dJDiffCooling.ToString("#0.0") + " gr/lb"
        LabelMoistureDiffHeating.Text = dJDiffHeating.ToString("#0.0") + " gr/lb"

    End Sub

    ''' <summary>
    ''' Opens the picker with the current location, the method's location list and the document's
    ''' unit system. Only OK applies the choice, and then setSoilTemp defaults to True, so the soil
    ''' temperature is replaced by the location's mean.
    ''' </summary>
    Private Sub PickDesignLocation(sender As Object, e As EventArgs) Handles TextBoxDesignLocation.ButtonCustomClick
        Dim epd As New CustomDesignLocationSelectionDialog

        Dim htmethod As IHeatlossMethod = LoopCADAddOnBase.GetHeatLossMethod(project)
        Dim dr As DialogResult = epd.ShowDialog(Me, designDefaults.DesignLocation, htmethod.DesignLocations, project.DesignUnits.UnitSystem)

        If dr = DialogResult.OK Then

            SetupDesignLocation(epd.SelectedLocation)

        End If
    End Sub

    ''' <summary>
    ''' A Nothing location is ignored. Otherwise it stores the location, updates the text,
    ''' optionally overwrites the soil temperature, refreshes the permafrost notes and readouts, and
    ''' for Manual J sets a default cooling humidity.
    ''' </summary>
    Private Sub SetupDesignLocation(designLocation As Belderio.HeatLoss.DesignLocation, Optional setSoilTemp As Boolean = True)

        If designLocation IsNot Nothing Then
            designDefaults.DesignLocation = designLocation
            TextBoxDesignLocation.Text = GetLocationDisplayString(designLocation, designDefaults.HeatlossMethodID)

            If Me.idesignConditionsDisplayConfiguration.LocationMeanSoilTemperature Then
                If setSoilTemp = True Then designDefaults.SoilTemperature = designLocation.MeanSoilTemp
                ' Re-binds the soil box after the possible overwrite above.
                TextBoxMeanSoilTemp.BindValue(designDefaults, "SoilTemperature", App.AW.MeasureInputTemplates.SoilTemperatureInputTemplate)
            End If

            If idesignConditionsDisplayConfiguration.Permafrost Then
                DisplayPermafrostLabels(designLocation)
            Else
                DisplayPermafrostLabels(False)
            End If

            DisplayOtherDesignSettings()
            ' The cooling humidity is chosen after the readouts were recomputed above.
            If designDefaults.HeatlossMethodID = HeatLoss.ManualJ.ManualJ.MethodID Then
                TextBoxIndoorHumidityCooling.Text = GetManualJIndoorCoolingHumidityValue(designLocation, designDefaults)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Produces "heating temp - Name , ProvState". Manual J inserts " / cooling temp" after the
    ''' heating temperature when a cooling temperature exists.
    ''' </summary>
    Private Function GetLocationDisplayString(designLocation As Belderio.HeatLoss.DesignLocation, heatlossMethodID As String) As String
        Dim displayString As String = String.Empty
        displayString += App.AW.MeasureDisplayTemplates.TemperatureTemplate.ValueUnitsText(designLocation.OutdoorHeatingDesignTemp)
        If heatlossMethodID = HeatLoss.ManualJ.ManualJ.MethodID And designLocation.OutdoorCoolingDesignTemp IsNot Nothing Then
            displayString = displayString + " / " + App.AW.MeasureDisplayTemplates.TemperatureTemplate.ValueUnitsText(designLocation.OutdoorCoolingDesignTemp)
        End If
        displayString = displayString + " - " + designLocation.Name
        displayString = displayString + " , " + designLocation.ProvState
        Return displayString
    End Function

    ''' <summary>
    ''' Returns 50 when the summer grain difference is zero or more and 45 when it is negative. For
    ''' example, 3.2 gives 50 and −1.5 gives 45. A NaN difference fails both tests and returns 0.
    ''' </summary>
    Public Shared Function GetManualJIndoorCoolingHumidityValue(location As HeatLoss.DesignLocation, designSettings As DesignDefaults) As Integer
        Dim manualJLocation As New HeatLoss.ManualJ.JLocation(location)
        Dim CoolingGrainsDifference As Double = GetCoolingGrainsDifference(manualJLocation, designSettings)


        Dim coolingHumidity As Integer = 0
        If CoolingGrainsDifference >= 0 Then
            coolingHumidity = 50
        ElseIf CoolingGrainsDifference < 0 Then
            coolingHumidity = 45
        End If
        Return coolingHumidity
    End Function

    ''' <summary>
    ''' Uses the above-grade cooling temperature and the cooling humidity currently stored in the
    ''' settings.
    ''' </summary>
    Public Shared Function GetCoolingGrainsDifference(manualJLocation As HeatLoss.ManualJ.JLocation, designSettings As DesignDefaults) As Double
        Return manualJLocation.GrainsDifference_Summer(designSettings.RoomCoolingTempAboveGrade, designSettings.IndoorHumidityPercent_Cooling)
    End Function

    ''' <summary>
    ''' The winter counterpart, using the above-grade heating temperature and the heating humidity.
    ''' </summary>
    Public Shared Function GetHeatingGrainsDifference(manualJLocation As HeatLoss.ManualJ.JLocation, designSettings As DesignDefaults) As Double
        Return manualJLocation.GrainsDifference_Winter(designSettings.RoomTempAboveGrade, designSettings.IndoorHumidityPercent_Heating)
    End Function

    ''' <summary>
    ''' Hides the notes first, then shows them if the soil temperature is below −20 °C or the
    ''' location is flagged as permafrost. The comparison is strict, so exactly −20 °C shows nothing
    ''' unless the location is flagged.
    ''' </summary>
    Private Sub DisplayPermafrostLabels(designLocation As Belderio.HeatLoss.DesignLocation)
        DisplayPermafrostLabels(False)

        Dim soilTempAtOrBelow20 As Boolean = (designDefaults.SoilTemperature < -20 * UnitTemperature.Celcius)
        Dim locationPermafrostCode As Boolean = designLocation.Permafrost

        If soilTempAtOrBelow20 Or locationPermafrostCode Then
            DisplayPermafrostLabels(True)

            ' A location flagged as permafrost locks the soil box after a final re-bind. A soil
            ' temperature that is merely low leaves the box editable.
            If locationPermafrostCode AndAlso TextBoxMeanSoilTemp.Visible Then
                If TextBoxMeanSoilTemp.Enabled Then
                    TextBoxMeanSoilTemp.BindValue(designDefaults, "SoilTemperature", App.AW.MeasureInputTemplates.SoilTemperatureInputTemplate)
                End If
                TextBoxMeanSoilTemp.Enabled = False
            End If

        Else
            DisplayPermafrostLabels(False)
            If TextBoxMeanSoilTemp.Visible Then
                TextBoxMeanSoilTemp.Enabled = True
            End If
        End If

        ' Runs last, so a failed multi-zone check disables the visible soil box even after the
        ' branch above re-enabled it.
        If (Not LoopCADAddOnBase.Instance.CheckForMultiZone(project)) Then
            If TextBoxMeanSoilTemp.Visible Then
                TextBoxMeanSoilTemp.Enabled = False
            End If
        End If
    End Sub

    ''' <summary>
    ''' The Boolean overload only toggles the two labels. Passing True or False selects it, and a
    ''' location selects the overload above.
    ''' </summary>
    Private Sub DisplayPermafrostLabels(permafrostVisibility As Boolean)
        LabelPermafrostNote.Visible = permafrostVisibility
        LabelSoilPermafrostWarning.Visible = permafrostVisibility
    End Sub

    ''' <summary>
    ''' Re-evaluates the permafrost notes after the user edits the soil temperature, using the
    ''' stored location.
    ''' </summary>
    Private Sub MeanSoilTempValidated(sender As Object, e As EventArgs) Handles TextBoxMeanSoilTemp.Validated
        If idesignConditionsDisplayConfiguration.Permafrost Then
            DisplayPermafrostLabels(designDefaults.DesignLocation)
        Else
            DisplayPermafrostLabels(False)
        End If
    End Sub

    ''' <summary>
    ''' Every room temperature and humidity edit recomputes the readouts. For the humidity boxes,
    ''' their OnValidation bindings have already written the value when Validated fires.
    ''' </summary>
    Private Sub SetupIndoorHumidity(sender As Object, e As EventArgs) Handles TextBoxRoomTempAboveGradeCooling.Validated, TextBoxRoomTempBasementCooling.Validated, TextBoxRoomTempAboveGradeHeating.Validated, TextBoxRoomTempBasementHeating.Validated, TextBoxIndoorHumidityHeating.Validated, TextBoxIndoorHumidityCooling.Validated
        DisplayOtherDesignSettings()
    End Sub

    ''' <summary>
    ''' Each readout is refreshed only when the display configuration uses it.
    ''' </summary>
    Private Sub DisplayOtherDesignSettings()

        'JDesignTempDiff
        If idesignConditionsDisplayConfiguration.DesignTempDiffHeating Or
            idesignConditionsDisplayConfiguration.DesignTempDiffCooling Then

            SetupDesignTempDiff()

        End If

        'JMoistDiff
        If idesignConditionsDisplayConfiguration.MoistureDiffHeating Or
            idesignConditionsDisplayConfiguration.MoistureDiffCooling Then

            SetupMoistureDiff(designDefaults.DesignLocation)

        End If

        If idesignConditionsDisplayConfiguration.DewPoint Then
            SetupDewPoint()
        End If


    End Sub

    ''' <summary>
    ''' Dew point is computed from the above-grade cooling temperature and the cooling humidity, and
    ''' shown with the cooling-temperature template.
    ''' </summary>
    Private Sub SetupDewPoint()

        Dim JDewDewPoint As Measure(Of UnitTemperature) = GetManualDewPoint(designDefaults.RoomCoolingTempAboveGrade, designDefaults.IndoorHumidityPercent_Cooling)

        MeasureLabelDewPoint.SetValue(JDewDewPoint, LoopCADAddOnBase.MeasureInputTemplates.RoomCoolingTemperatureInputTemplate)

    End Sub

    ''' <summary>
    ''' Any key press in the location box opens the picker, sharing the click handler's name through
    ''' overloading.
    ''' </summary>
    Private Sub PickDesignLocation(sender As Object, e As KeyPressEventArgs) Handles TextBoxDesignLocation.KeyPress

        PickDesignLocation(sender, New EventArgs)
    End Sub


#Region "IPropertyPageUserControl"

    Public ReadOnly Property WizardPage As DevComponents.DotNetBar.WizardPage Implements IPropertyPageUserControl.WizardPage
        Get
            Return Me.WizardPageDesignConditions
        End Get
    End Property
    ''' <summary>
    ''' The page is always offered.
    ''' </summary>
    Public ReadOnly Property IsVisible As Boolean Implements IPropertyPageUserControl.IsVisible
        Get
            Return True
        End Get

    End Property

    ''' <summary>
    ''' No help topic is linked.
    ''' </summary>
    Public ReadOnly Property HelpTopicPage As String Implements IPropertyPageUserControl.HelpTopicPage
        Get
            Return Nothing
        End Get
    End Property

    ''' <summary>
    ''' Commits, then copies the clone's saved state into the project settings and returns the same
    ''' document. Unlike ApplyProperties, it makes no comparison and no undo entry.
    ''' </summary>
    Public Function FinalizeProject() As Belderio.CAD.Document.CADDocument Implements IPropertyPageUserControl.FinalizeProject

        CommitDocumentChanges()

        project.DesignSettings.RestoreState(designDefaults.SaveState())
        Return project
    End Function


#End Region

    ''' <summary>
    ''' In commercial mode the heating humidity is set equal to the cooling humidity before the
    ''' orientation is committed. The returned clone is ignored by both callers.
    ''' </summary>
    Private Function CommitDocumentChanges() As DesignDefaults
        If (designDefaults.IsCommercialMode) Then
            designDefaults.IndoorHumidityPercent_Heating = designDefaults.IndoorHumidityPercent_Cooling
        End If
        buildingOrientationPropertyAndUIController.CommitBuildingOrientation(designDefaults)
        Return designDefaults
    End Function

#Region " ISettingsPropertyPage "

    Public Event SignalFinished As IPropertyPageUserControl.SignalFinishedEventHandler Implements IPropertyPageUserControl.SignalFinished

    ''' <summary>
    ''' Targets the application's current document rather than the project field. It does nothing
    ''' without a document or when the saved states are equal, so an unchanged page adds no undo
    ''' step.
    ''' </summary>
    Public Sub ApplyProperties() Implements ISettingsPropertyPage.ApplyProperties

        CommitDocumentChanges()

        If (App.AW.CurrentDocument IsNot Nothing) Then
            If Not (App.AW.CurrentDocument.DesignSettings.SaveState().IsEqualTo(designDefaults.SaveState())) Then
                App.AW.BeginTransaction("Edit Design Conditions")
                ' Pushed before the restore, so undo brings back the previous settings.
                App.AW.CurrentDocument.UndoManager.PushObjectToUndoStack(App.AW.CurrentDocument.DesignSettings)
                App.AW.CurrentDocument.DesignSettings.RestoreState(designDefaults.SaveState)
                App.AW.CommitTransaction()
            End If
        End If

    End Sub

    ''' <summary>
    ''' Rebuilds the page from the current document, which discards unapplied edits, and gives the
    ''' table a window background.
    ''' </summary>
    Public Sub ReadProperties() Implements ISettingsPropertyPage.ReadProperties

        Initialize(App.AW.CurrentDocument, LoopCADAddOnBase.Instance.ApplicationConfiguration, False)
        TableLayoutPanelDesignConditions.BackColor = System.Drawing.SystemColors.Window
    End Sub

#End Region

    Private Function GetManualDewPoint(temperature As Measure(Of UnitTemperature), humidityPercentage As Double) As Measure(Of UnitTemperature)

        Return MoistAirProperties.DewPoint(temperature, humidityPercentage)

    End Function


    ''' <summary>
    ''' On focus changes the caret goes to the start with an empty selection, so the location text
    ''' is not left highlighted.
    ''' </summary>
    Private Sub SelectAllText(sender As DevComponents.DotNetBar.Controls.TextBoxX, eventArgs As EventArgs) Handles TextBoxDesignLocation.GotFocus, TextBoxDesignLocation.Leave, TextBoxDesignLocation.LostFocus
        sender.SelectionStart = 0
        sender.SelectionLength = 0
    End Sub

End Class
End Namespace
