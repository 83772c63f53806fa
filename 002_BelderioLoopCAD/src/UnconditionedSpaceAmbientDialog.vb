' A dialog for picking one of five preset unconditioned-space scenarios (garages, sunrooms, an
' encapsulated attic). For the chosen scenario it derives a heating and a cooling ambient
' temperature from the design location's outdoor design temperatures, and it shows fixed text
' describing the scenario. The constructor stores the location and hides any temperature panel
' that isn't wanted. Load fills the combo box from the enum and calls Select_Control for the first
' item, and each user pick calls Select_Control again. Select_Control writes the two private
' fields that the read-only properties expose, so a caller reads them after the OK or Cancel
' handler sets DialogResult and closes the form.
Imports Belderio.Units
Imports Belderio.EnumHelper
Imports Belderio.HeatLoss.ManualJ
Imports Belderio.CAD.Application

Public Class UnconditionedSpaceAmbientDialog
    ''' <summary>
    ''' Member order decides the order of the combo list and the first selection Load works from,
    ''' which is Garage1. The EnumDescription text is what the list shows, because Load sets
    ''' DisplayMember to "Value". Select_Control branches on these member names.
    ''' </summary>
    Private Enum AmbientSpaces
        <EnumDescription("Garage 1")> Garage1
        <EnumDescription("Garage 2")> Garage2
        <EnumDescription("Sunroom 1")> Sunroom1
        <EnumDescription("Sunroom 2")> Sunroom2
        <EnumDescription("Encapsulated Attic")> EncapsulatedAttic
    End Enum

    ''' <summary>
    ''' Each space has three strings: a one-paragraph description, the main-space details and the
    ''' partition details. Select_Control puts them in three labels. They are display text only, and
    ''' no calculation reads them.
    ''' </summary>
    Const description_Garage1 As String = "Two car garage, no significant glass area, one insulated partition wall, garage walls have no insulation, uninsulated garage ceiling under vented attic. (Note: The garage door is assumed to be open for only a few minutes during any given day.)"
    Const details_Garage1 As String = "Garage:" & vbNewLine &
                                      "Slab floor area: 22 Ft wide x 24 Ft deep" & vbNewLine &
                                      "Ceiling height = 8 Ft" & vbNewLine &
                                      "Exterior wall insulation: None" & vbNewLine &
                                      "Exterior finish: Brick, siding or stucco" & vbNewLine &
                                      "Interior finish: Plasterboard" & vbNewLine &
                                              "Glass in exterior walls: 0% to 5% of wall area" & vbNewLine &
                                              "Ceiling type: Below vented attic" & vbNewLine &
                                              "Attic roof: Dark asphalt shingles" & vbNewLine &
                                              "Ceiling insulation: None" & vbNewLine &
                                              "Ceiling finish: Plasterboard" & vbNewLine &
                                              "20 Ft, uninsulated metal door" & vbNewLine &
                                              "Winter ACH = 1.0; Summer ACH = 0.5" & vbNewLine &
                                              "Duct system regain: None" & vbNewLine &
                                              "Adjustment for vehicle cool-down: None"
    Const detailsSub_Garage1 As String = "Partition:" & vbNewLine &
                                              "Wall area = 192 SqFt" & vbNewLine &
                                              "R-value of insulation: R-13" & vbNewLine &
                                              "Finish: Plaster board on both sides" & vbNewLine &
                                              "Glass area: None" & vbNewLine &
                                              "Entrance door: Insignificant issue"

    ''' <summary>
    ''' Garage2 keeps the same three-string layout as Garage1, and Select_Control picks the set by
    ''' the matching enum member.
    ''' </summary>
    Const description_Garage2 As String = "Two car garage, no significant glass area, conditioned space above garage, insulated ceiling partition, one insulated partition wall, garage walls have no insulation. (Note: A conditioned space above a garage should be a separate zone, and the garage door is assumed to be open for only a few minutes during any given day.)"
    Const details_Garage2 As String = "Garage:" & vbNewLine &
                                      "Slab floor area: 22 Ft wide x 24 Ft deep" & vbNewLine &
                                      "Ceiling height = 8 Ft" & vbNewLine &
                                      "Exterior wall insulation: None" & vbNewLine &
                                      "Exterior finish: Brick, siding or stucco" & vbNewLine &
                                      "Interior finish: Plasterboard" & vbNewLine &
                                              "Glass in exterior walls: 0% to 5% of wall area" & vbNewLine &
                                              "Ceiling type: Below vented attic" & vbNewLine &
                                              "Attic roof: Dark asphalt shingles" & vbNewLine &
                                              "Ceiling insulation: None" & vbNewLine &
                                              "Ceiling finish: Plasterboard" & vbNewLine &
                                              "20 Ft, uninsulated metal door" & vbNewLine &
                                              "Winter ACH = 1.0; Summer ACH = 0.5" & vbNewLine &
                                              "Duct system regain: None" & vbNewLine &
                                              "Adjustment for vehicle cool-down: None"
    Const detailsSub_Garage2 As String = "Partitions:" & vbNewLine &
                                              "Ceiling area;" & vbNewLine &
                                              "R-value of ceiling insulation: R-19" & vbNewLine &
                                              "Wall area = SqFt" & vbNewLine &
                                              "R-value of wall insulation: R-13" & vbNewLine &
                                              "Finish: Plaster board on both sides" & vbNewLine &
                                              "Glass area: None" & vbNewLine &
                                              "Entrance door: Insignificant issue"

    ''' <summary>
    ''' The two sunroom sets differ only in the glazing lines. The cooling offsets in Select_Control
    ''' are larger for Sunroom1 than for Sunroom2.
    ''' </summary>
    Const description_Sunroom1 As String = "Primary exposure faces South, 24 Ft wide by 12 Ft deep, sunroom walls are 60 percent double-pane clear glass (no external or internal shade), sunroom walls and ceiling are insulated, one insulated partition wall with sliding glass door."
    Const details_Sunroom1 As String = "Sunroom:" & vbNewLine &
                            "Slab floor area: 24 Ft wide x 12 Ft deep" & vbNewLine &
                            "Ceiling height = 8 Ft" & vbNewLine &
                            "Exterior wall insulation: R-11" & vbNewLine &
                            "Exterior finish: Brick, siding or stucco" & vbNewLine &
                            "Interior finish: Plasterboard" & vbNewLine &
                            "Glass in exterior walls: 60 % of exposed wall area" & vbNewLine &
                            "Type: Double-pane clear; wood frame, no shades" & vbNewLine &
                            "Overhang adjustment: None" & vbNewLine &
                            "Window position: Closed" & vbNewLine &
                            "Ceiling type: Below vented truss space." & vbNewLine &
                            "Roof: Dark asphalt shingles" & vbNewLine &
                            "Ceiling insulation: R-19" & vbNewLine &
                            "Ceiling finish: Plasterboard" & vbNewLine &
                            "Winter ACH = 0.50; Summer ACH = 0.25"
    Const detailsSub_Sunroom1 As String = "Partition:" & vbNewLine &
                            "Gross wall area = 192 SqFt" & vbNewLine &
                            "R-value of insulation: R-13" & vbNewLine &
                            "Finish: Plaster board on both sides" & vbNewLine &
                            "Glass door area: 42 SqFt" & vbNewLine &
                            "Type: Double-pane clear; wood frame" & vbNewLine &
                            "Overhang: Shaded by sunroom ceiling" & vbNewLine &
                            "Glass door is closed."

    Const description_Sunroom2 As String = "Primary exposure faces South, 24 Ft wide by 12 Ft deep, sunroom walls are 60 percent spectrally-selective glass (no external or internal shade), sunroom walls and ceiling are insulated, one insulated partition wall with sliding glass door."
    Const details_Sunroom2 As String = "Sunroom:" & vbNewLine &
                            "Slab floor area: 24 Ft wide x 12 Ft deep" & vbNewLine &
                            "Ceiling height = 8 Ft" & vbNewLine &
                            "Exterior wall insulation: R-11" & vbNewLine &
                            "Exterior finish: Brick, siding or stucco" & vbNewLine &
                            "Interior finish: Plasterboard" & vbNewLine &
                            "Glass in exterior walls: 60 % of exposed wall area" & vbNewLine &
                            "Type: NFRC U = 0.30; SHGC = 0.45, no shades" & vbNewLine &
                            "Overhang adjustment: None" & vbNewLine &
                            "Window position: Closed" & vbNewLine &
                            "Ceiling type: Below vented truss space" & vbNewLine &
                            "Roof: Dark asphalt shingles" & vbNewLine &
                            "Ceiling insulation: R-19" & vbNewLine &
                            "Ceiling finish: Plasterboard" & vbNewLine &
                            "Winter ACH = 0.50; Summer ACH = 0.25"
    Const detailsSub_Sunroom2 As String = "Partition:" & vbNewLine &
                            "Gross wall area = 192 SqFt" & vbNewLine &
                            "R-value of insulation: R-13" & vbNewLine &
                            "Finish: Plaster board on both sides" & vbNewLine &
                            "Glass door area: 42 SqFt" & vbNewLine &
                            "Type: NFRC U = 0.30; SHGC = 0.45" & vbNewLine &
                            "Overhang: Shaded by sunroom ceiling" & vbNewLine &
                            "Glass door is closed."

    ''' <summary>
    ''' The encapsulated attic has only one partition, the ceiling below it, so its sub-details
    ''' string holds just that ceiling.
    ''' </summary>
    Const description_EncapsulatedAttic As String = "Attic space roof and gable ends sprayed with R-19 insulating foam. Attic space sealed (no vents, infiltration 0.15 ACH or less). Attic floor is uninsulated plasterboard (ceiling of conditioned space below the attic)."
    Const details_EncapsulatedAttic As String = "Attic:" & vbNewLine &
                            "Attic floor area: 40 Ft wide x 60 Ft long" & vbNewLine &
                            "Ridge height = 8 Ft" & vbNewLine &
                            "Gable wall insulation: R-19" & vbNewLine &
                            "Gable wall finish: Brick, siding or stucco" & vbNewLine &
                            "Ceiling type: Below encapsulated attic" & vbNewLine &
                            "Attic roof: Dark asphalt shingles" & vbNewLine &
                            "Attic roof insulation: R-19" & vbNewLine &
                            "Attic floor: See partition ceiling" & vbNewLine &
                            "Winter ACH = 0.15" & vbNewLine &
                            "Summer ACH = 0.15" & vbNewLine &
                            "Duct system regain: None"
    Const detailsSub_EncapsulatedAttic As String = "Partition ceiling:" & vbNewLine &
                            "Load area = 2,400 SqFt" & vbNewLine &
                            "R-value of insulation: No insulation" & vbNewLine &
                            "Finish: Plaster board"

    ''' <summary>
    ''' These two fields hold the latest result of Select_Control and back the public properties.
    ''' Load binds the labels to those properties by name.
    ''' </summary>
    Dim _heatingAmbientTemperature As Measure(Of UnitTemperature)
    Dim _coolingAmbientTemperature As Measure(Of UnitTemperature)
    ''' <summary>
    ''' The location is set once in the constructor. Select_Control reads its outdoor heating and
    ''' cooling design temperatures and its daily range on every selection.
    ''' </summary>
    Dim _designLocation As HeatLoss.DesignLocation

    ''' <summary>
    ''' The flags only hide panels. Select_Control still computes both temperatures, so both
    ''' properties are filled whatever is shown.
    ''' </summary>
    Sub New(showHeatingTemp As Boolean, showCoolingTemp As Boolean,
            loc As HeatLoss.DesignLocation)

        ' This call is required by the designer.
        InitializeComponent()

        ' Each hidden panel takes 25 pixels off the form height, so hiding both panels makes the
        ' form 50 pixels shorter.
        If showHeatingTemp = False Then
            HeatingTempPanel.Enabled = False
            HeatingTempPanel.Visible = False
            Me.Size = New System.Drawing.Size(Me.Size.Width, Me.Size.Height - 25)
        End If

        If showCoolingTemp = False Then
            CoolingTempPanel.Enabled = False
            CoolingTempPanel.Visible = False
            Me.Size = New System.Drawing.Size(Me.Size.Width, Me.Size.Height - 25)
        End If
        _designLocation = loc

    End Sub

    Private Sub UnconditionedSpaceAmbientDialog_Load(sender As Object, e As EventArgs) Handles Me.Load

        ' Fill the combo box
        AreaTypeComboBoxEx.DataSource = Belderio.EnumHelper.EnumHelper.EnumToList(GetType(AmbientSpaces))
        AreaTypeComboBoxEx.DisplayMember = "Value"
        AreaTypeComboBoxEx.ValueMember = "Key"

        ' Select_Control runs before the BindValue calls below. The fields behind the bound
        ' properties therefore already hold values for the first listed space when binding
        ' happens. SelectedItem.key is resolved late-bound from the list EnumToList built.
        Select_Control(CType(AreaTypeComboBoxEx.SelectedItem.key, AmbientSpaces))

        HeatingTemperatureMeasureLabel.BindValue(Me, "HeatingAmbientTemperature", App.AW.MeasureInputTemplates.RoomHeatingTemperatureInputTemplate)
        CoolingTemperatureMeasureLabel.BindValue(Me, "CoolingAmbientTemperature", App.AW.MeasureInputTemplates.RoomHeatingTemperatureInputTemplate)

    End Sub

    Private Sub Select_Control(selection As AmbientSpaces)

        ' By default the heating ambient is the outdoor heating design temperature in °F, rounded
        ' to a whole number by CInt. Garage1 and both sunrooms keep it unchanged. For example,
        ' 12.4 °F gives 12.
        Dim selectionTemp As Integer = CInt(_designLocation.OutdoorHeatingDesignTemp.ConvertTo(UnitTemperature.Fahernheit))

        Select Case selection

            Case AmbientSpaces.EncapsulatedAttic

                ' For the attic, the outdoor temperature is only used to pick a band, and the
                ' cases are tested top-down so the first match wins. For example, -20 °F gives 57
                ' and 5 °F gives 61. Exactly -10 °F is not below -10, so it falls to 61. Exactly
                ' 30 °F or warmer gives 66.
                Select Case _designLocation.OutdoorHeatingDesignTemp
                    Case Is < -10.0 * UnitTemperature.Fahernheit
                        selectionTemp = 57
                    Case Is < 10.0 * UnitTemperature.Fahernheit
                        selectionTemp = 61
                    Case Is < 30.0 * UnitTemperature.Fahernheit
                        selectionTemp = 64
                    Case Else
                        selectionTemp = 66
                End Select

            Case AmbientSpaces.Garage2
                ' Garage2 sits 5 °F above outdoor in heating. For example, an outdoor temperature
                ' of 12 °F gives 17 °F.
                selectionTemp += 5

        End Select

        ' The whole-degree value is turned back into a Fahrenheit measure and pushed to the label.
        ' The label's own refresh happens at the end of the method.
        _heatingAmbientTemperature = selectionTemp * UnitTemperature.Fahernheit
        HeatingTemperatureMeasureLabel.SetValue(_heatingAmbientTemperature)

        ' The cooling calculation starts again from the rounded outdoor cooling design
        ' temperature, which overwrites the heating value held in this variable. Each space then
        ' adds an offset chosen by the location's daily range.
        selectionTemp = CInt(_designLocation.OutdoorCoolingDesignTemp.ConvertTo(UnitTemperature.Fahernheit))

        Select Case selection

            ' In each space's offset table the offsets drop by 5 °F from Low to Medium to High.
            ' For example, Garage1 at 95 °F outdoor with a Medium range gives 95 + 17 = 112. A
            ' daily range that matches none of the three cases leaves the outdoor value
            ' unadjusted.
            Case AmbientSpaces.Garage1

                ' Apply CADtemperature adjustment
                Select Case _designLocation.MJDailyRange
                    Case DailyRange.Low
                        selectionTemp += 22
                    Case DailyRange.Medium
                        selectionTemp += 17
                    Case DailyRange.High
                        selectionTemp += 12
                End Select

            ' Garage2's offsets are 11 lower than Garage1's at every range. For example, 95 °F
            ' with a High range gives 96.
            Case AmbientSpaces.Garage2

                ' Apply CADtemperature adjustment
                Select Case _designLocation.MJDailyRange
                    Case DailyRange.Low
                        selectionTemp += 11
                    Case DailyRange.Medium
                        selectionTemp += 6
                    Case DailyRange.High
                        selectionTemp += 1
                End Select

            ' Sunroom1 has the largest offsets of the five spaces. For example, 95 °F with a Low
            ' range gives 122.
            Case AmbientSpaces.Sunroom1

                ' Apply CADtemperature adjustment
                Select Case _designLocation.MJDailyRange
                    Case DailyRange.Low
                        selectionTemp += 27
                    Case DailyRange.Medium
                        selectionTemp += 22
                    Case DailyRange.High
                        selectionTemp += 17
                End Select

            ' Sunroom2's offsets are 13 below Sunroom1's. For example, 95 °F with a Medium range
            ' gives 104.
            Case AmbientSpaces.Sunroom2

                ' Apply CADtemperature adjustment
                Select Case _designLocation.MJDailyRange
                    Case DailyRange.Low
                        selectionTemp += 14
                    Case DailyRange.Medium
                        selectionTemp += 9
                    Case DailyRange.High
                        selectionTemp += 4
                End Select

            ' The attic ignores the daily range. It maps the outdoor cooling temperature to a
            ' fixed value with first-match bands: 85 °F gives 78, 95 °F gives 79, and exactly 110
            ' °F or warmer gives 81.
            Case AmbientSpaces.EncapsulatedAttic

                Select Case _designLocation.OutdoorCoolingDesignTemp
                    Case Is < 90.0 * UnitTemperature.Fahernheit
                        selectionTemp = 78
                    Case Is < 100.0 * UnitTemperature.Fahernheit
                        selectionTemp = 79
                    Case Is < 110.0 * UnitTemperature.Fahernheit
                        selectionTemp = 80
                    Case Else
                        selectionTemp = 81
                End Select

        End Select

        ' This field is overwritten on each selection, as the heating field is. The property
        ' returns whichever space was picked last.
        _coolingAmbientTemperature = selectionTemp * UnitTemperature.Fahernheit
        CoolingTemperatureMeasureLabel.SetValue(_coolingAmbientTemperature)

        ' The text switch runs after both temperatures are set, and it only changes the three
        ' labels.
        Select Case selection

            Case AmbientSpaces.Garage1
                DescriptionTextLabelX.Text = description_Garage1
                DetailsMainTextLabelX.Text = details_Garage1
                DetailsSubTextLabelX.Text = detailsSub_Garage1

            Case AmbientSpaces.Garage2
                DescriptionTextLabelX.Text = description_Garage2
                DetailsMainTextLabelX.Text = details_Garage2
                DetailsSubTextLabelX.Text = detailsSub_Garage2

            Case AmbientSpaces.Sunroom1
                DescriptionTextLabelX.Text = description_Sunroom1
                DetailsMainTextLabelX.Text = details_Sunroom1
                DetailsSubTextLabelX.Text = detailsSub_Sunroom1

            Case AmbientSpaces.Sunroom2
                DescriptionTextLabelX.Text = description_Sunroom2
                DetailsMainTextLabelX.Text = details_Sunroom2
                DetailsSubTextLabelX.Text = detailsSub_Sunroom2

            Case AmbientSpaces.EncapsulatedAttic
                DescriptionTextLabelX.Text = description_EncapsulatedAttic
                DetailsMainTextLabelX.Text = details_EncapsulatedAttic
                DetailsSubTextLabelX.Text = detailsSub_EncapsulatedAttic

        End Select

        ' These commands have to be executed because there wasn't an underlying change in the measure object that would trigger this by automation.
        HeatingTemperatureMeasureLabel.Update()
        CoolingTemperatureMeasureLabel.Update()

        ' Refresh invalidates and repaints the labels at once, so the new values show without
        ' waiting for another paint.
        HeatingTemperatureMeasureLabel.Refresh()
        CoolingTemperatureMeasureLabel.Refresh()

    End Sub

    ''' <summary>
    ''' SelectionChangeCommitted fires only when the user commits a choice, not when Load sets
    ''' DataSource. That is why Load calls Select_Control itself for the first item. The sender is
    ''' read late-bound to get the selected key.
    ''' </summary>
    Private Sub AreaTypeCombo_SelectedIndexChanged(sender As Object, e As EventArgs) Handles AreaTypeComboBoxEx.SelectionChangeCommitted

        Select_Control(CType(sender.SelectedItem.key, AmbientSpaces))

    End Sub

    ''' <summary>
    ''' This returns the value from the latest Select_Control call. Load binds the heating label to
    ''' this property by its name as a string, so renaming the property breaks that binding.
    ''' </summary>
    Public ReadOnly Property HeatingAmbientTemperature As Measure(Of UnitTemperature)

        Get

            Return _heatingAmbientTemperature

        End Get

    End Property

    ''' <summary>
    ''' Like the heating property, this is bound by its name string in Load and reflects the most
    ''' recently selected space.
    ''' </summary>
    Public ReadOnly Property CoolingAmbientTemperature As Measure(Of UnitTemperature)

        Get

            Return _coolingAmbientTemperature

        End Get

    End Property

    ''' <summary>
    ''' OK sets DialogResult before Close, so ShowDialog returns OK. The caller then reads the two
    ''' properties.
    ''' </summary>
    Private Sub OkButton_Click(sender As Object, e As EventArgs) Handles OkButton.Click

        DialogResult = Windows.Forms.DialogResult.OK
        Close()

    End Sub

    ''' <summary>
    ''' On Cancel the properties still hold the last computed values. Only DialogResult tells the
    ''' caller to ignore them.
    ''' </summary>
    Private Sub CancelButton_Click(sender As Object, e As EventArgs) Handles CancelButton.Click

        DialogResult = Windows.Forms.DialogResult.Cancel
        Close()

    End Sub

End Class
