' Builds a Manual J load breakdown section for a building. When the detail band formats, it
' attaches a sub-report table of zone heating, sensible and latent loads. It then fills a block of
' summary labels from the building's zone load and its heating and cooling systems. The
' constructor stores the building, column widths and font size, which are read only later, during
' formatting. Cooling figures are filled in only when the building has cooled rooms; otherwise
' those labels are collapsed and hidden.
Imports Belderio.Reports
Imports DataDynamics.ActiveReports.Document
Imports DataDynamics.ActiveReports
Imports Belderio.Units
Imports Belderio.HeatLoss.ManualJ
Imports Belderio.HeatLoss
Imports Belderio.EnumHelper

Public Class MJLoadBreakdownTableReport

    Private _building As JBuilding
    Private _fontSize As Single
    Private _colSize As Single()
    ''' <summary>
    ''' Shared across instances; flow values are formatted in CFM with the "0" format, so they show
    ''' no decimal places.
    ''' </summary>
    Private Shared measureInputTemplate_FlowCFM As New MeasureInputTemplate(Of UnitVolumetricFlowRate)(UnitVolumetricFlowRate.CFM, "0")
    ''' <summary>
    ''' Reuses the add-on base's CSA equipment delta-T template, so the heating and cooling delta-T
    ''' labels are formatted the same way.
    ''' </summary>
    Private Shared measureInputTemplate_Temperature As MeasureInputTemplate(Of UnitTemperatureDiff) = LoopCADAddOnBase.MeasureInputTemplates.CSAEquipmentDeltaTInputTemplate

    ''' <summary>
    ''' columnsize must hold at least four widths, read by index 0 to 3 for the Name, Heating,
    ''' Sensible and Latent columns. fontsize is the base size that the label fonts use directly or
    ''' offset by one point.
    ''' </summary>
    Public Sub New(building As JBuilding, columnsize As Single(), fontsize As Single)


        ' This call is required by the designer.
        InitializeComponent()
        _building = building
        _colSize = columnsize
        _fontSize = fontsize
        ' Add any initialization after the InitializeComponent() call.

    End Sub
    ''' <summary>
    ''' Reads the stored building each time the band formats, so labels and the sub-report reflect
    ''' its state at print time, not at construction.
    ''' </summary>
    Private Sub Detail1_Format(sender As System.Object, e As System.EventArgs) Handles Detail1.Format
        HeatingLoadSubReport.Report = GetHeatingLoadTable(_building.ZoneLoad).GenerateReport()


        ' The following code updates the report caption.
        If _building.ZoneLoad.PeakCoolingSeason = Fenestration.CoolingSeason.Fall Then

            lblTableCaption.Text = "*Average Load Procedure (" & Belderio.EnumHelper.EnumHelper.GetDescription(_building.ZoneLoad.PeakCoolingSeason) & ")"
        Else
            lblTableCaption.Text = "*Average Load Procedure"
        End If

        ' The caption is one point below the base and the title one point above; for example, a
        ' base of 8 gives a 7-point caption and a 9-point bold title.
        lblTableCaption.Font = New Drawing.Font("Arial", _fontSize - 1, Drawing.FontStyle.Regular)
        lblloadbreakdown.Font = New Drawing.Font("Arial", _fontSize + 1, Drawing.FontStyle.Bold)
        lblCoolingDeltaT.Font = New Drawing.Font("Arial", _fontSize, Drawing.FontStyle.Regular)
        lblCoolingCFM.Font = New Drawing.Font("Arial", _fontSize, Drawing.FontStyle.Regular)
        lblSHR.Font = New Drawing.Font("Arial", _fontSize, Drawing.FontStyle.Regular)
        lblTons.Font = New Drawing.Font("Arial", _fontSize, Drawing.FontStyle.Regular)
        lblSqftTons.Font = New Drawing.Font("Arial", _fontSize, Drawing.FontStyle.Regular)
        lblCFMSqFt.Font = New Drawing.Font("Arial", _fontSize, Drawing.FontStyle.Regular)
        lblEstHeatingCFM.Font = New Drawing.Font("Arial", _fontSize, Drawing.FontStyle.Regular)
        lblHeatingDeltaT.Font = New Drawing.Font("Arial", _fontSize, Drawing.FontStyle.Regular)

        ' This test decides which label set appears: with zero cooled rooms, none of the cooling
        ' figures are filled in.
        If _building.AllRooms.CooledRooms.Count > 0 Then
            lblSHR.Text = "JSHR: " & _building.ZoneLoad.PeakCoolingSeasonLoad.SHR.ToString("0.00")
            lblTons.Text = "MJ8 Tons: " & _building.ZoneLoad.PeakCoolingSeasonLoad.TotalTons.ToString("0.00")
            lblSqftTons.Text = "SqFt/Ton: " & _building.ZoneLoad.CoolingSqFtPerTon(_building.ZoneLoad.PeakCoolingSeason).ToString("0")
            lblCFMSqFt.Text = "CFM/SqFt: " & _building.CoolingSystem.CFMPerSqFt.ToString("0.00")
            lblEstHeatingCFM.Text = "Est. Heating CFM" & ChrW(178) & ": " & measureInputTemplate_FlowCFM.ValueText(_building.HeatingSystem.TotalCFM)
            lblCoolingCFM.Text = "Est. Cooling CFM" & ChrW(178) & ": " & measureInputTemplate_FlowCFM.ValueText(_building.CoolingSystem.TotalCFM)
            ' The delta-T label is shown only for Specified sizing and hidden for ManualJ; any
            ' other mode leaves its designed visibility unchanged.
            Select Case _building.HeatingSystem.SizingMode
                Case AirHandlerSizingMode.Specified
                    lblHeatingDeltaT.Visible = True
                    lblHeatingDeltaT.Text = "Heating " & ChrW(916) & "T" & ChrW(185) & ": " & measureInputTemplate_Temperature.ValueText(_building.HeatingSystem.DesignDeltaT)

                Case AirHandlerSizingMode.ManualJ
                    lblHeatingDeltaT.Visible = False
            End Select
            Select Case _building.CoolingSystem.SizingMode
                Case AirHandlerSizingMode.Specified
                    lblCoolingDeltaT.Visible = True
                    lblCoolingDeltaT.Text = "Cooling " & ChrW(916) & "T" & ChrW(185) & ": " & measureInputTemplate_Temperature.ValueText(_building.CoolingSystem.DesignDeltaT)

                Case AirHandlerSizingMode.ManualJ
                    lblCoolingDeltaT.Visible = False
            End Select
        Else


            lblEstHeatingCFM.Text = "Est. Heating CFM" & ChrW(178) & ": " & measureInputTemplate_FlowCFM.ValueText(_building.HeatingSystem.TotalCFM)
            Select Case _building.HeatingSystem.SizingMode
                Case AirHandlerSizingMode.Specified
                    lblHeatingDeltaT.Visible = True
                    lblHeatingDeltaT.Text = "Heating " & ChrW(916) & "T" & ChrW(185) & ": " & measureInputTemplate_Temperature.ValueText(_building.HeatingSystem.DesignDeltaT)
                    ' In the heating-only layout, the heating CFM label takes the cooling delta-T
                    ' label's position, because that label is collapsed below.
                    lblEstHeatingCFM.Location = lblCoolingDeltaT.Location
                Case AirHandlerSizingMode.ManualJ
                    lblHeatingDeltaT.Visible = False
            End Select
            ' Each cooling label is set to zero height as well as hidden, so the unused labels
            ' shrink instead of only going blank.
            lblCoolingDeltaT.Height = 0
            lblCoolingCFM.Height = 0
            lblSHR.Height = 0
            lblTons.Height = 0
            lblSqftTons.Height = 0
            lblCFMSqFt.Height = 0
            lblSHR.Visible = False
            lblTons.Visible = False
            lblSqftTons.Visible = False
            lblCFMSqFt.Visible = False
            lblCoolingCFM.Visible = False
            lblCoolingDeltaT.Visible = False
        End If

    End Sub
    ''' <summary>
    ''' The table's rows come from the zone load summary list. The four columns take their widths
    ''' from the constructor's array in order.
    ''' </summary>
    Private Function GetHeatingLoadTable(jzoneLoad As JZoneLoad) As TableReport
        Dim report As TableReport = ReportFunctions.FormatTableReport(New TableReport)

        With report
            .DataSource = MJReportFunctions.GetJZoneLoadSummaryList(jzoneLoad)
            .AddColumn("Name", _colSize(0), "Name", TextAlignment.Left)
            .AddColumn("Heating", _colSize(1), "Heating", TextAlignment.Right)
            .AddColumn("Sensible", _colSize(2), "Sensible", TextAlignment.Right)
            .AddColumn("Latent", _colSize(3), "Latent", TextAlignment.Right)

            .ShowHeader = True
            .ShowFooter = False
            .HorizontalPadding = 0

            ' The Name column is set as the variable-width column, with a 0.1 minimum column
            ' width.
            .VariableWidthColumn = .Columns(0)
            .MinimumColumnWidth = 0.1

            .DefaultHeaderFont = New Drawing.Font("Arial", _fontSize, Drawing.FontStyle.Bold)
            .DefaultCellFont = New Drawing.Font("Arial", _fontSize, Drawing.FontStyle.Regular)

        End With

        Return report
    End Function


End Class
