' Renders one design location's climate data as a report section, or collapses that section to
' nothing when the location is not custom. The constructor stores the location and font size that
' both section events read later. While the detail section formats, the text of a custom
' location's Source picks which fields go into two ItemTableReport tables. Each table's generated
' report is then placed in the left and right subreport controls. Before printing, a non-custom
' location has every control and the section itself set to zero height and hidden.
Imports Belderio.Units
Imports Belderio.EnumHelper
Imports Belderio.Reports
Imports System.Drawing
Imports Belderio.CAD

Partial Public Class DesignLocationSubReport : Inherits DataDynamics.ActiveReports.ActiveReport

	''' <summary>
	''' Read by both section events. A custom location is expected to have a non-Nothing Source,
	''' because Format calls ToUpper on it.
	''' </summary>
	Private designLocation As HeatLoss.DesignLocation
	Private columnsize() As Single
	Private fontsize As Single

	''' <summary>
	''' InitializeReport runs first so that the designer controls exist before any section event can
	''' touch them.
	''' </summary>
	Public Sub New(location As HeatLoss.DesignLocation, columnsize() As Single, fontsize As Single)
		Me.InitializeReport()
		Me.designLocation = location
		Me.columnsize = columnsize
		Me.fontsize = fontsize
	End Sub

	''' <summary>
	''' Does the real hiding for non-custom locations, because Format leaves those locations
	''' untouched. It zeroes each control's height as well as hiding it, so the space they took is
	''' removed too.
	''' </summary>
	Private Sub Detail1_BeforePrint(sender As Object, e As System.EventArgs) Handles Detail1.BeforePrint

		If designLocation.IsCustomLocation = False Then
			Me.lblHeaderTitle.Height = 0
			Me.lblHeaderTitle.Visible = False
			Me.lblTableSource.Height = 0
			Me.lblTableSource.Visible = False
			Me.HeatingLoadSubReportLeft.Height = 0
			Me.HeatingLoadSubReportLeft.Visible = False
			Me.HeatingLoadSubReportRight.Height = 0
			Me.HeatingLoadSubReportRight.Visible = False
			Me.SpacerLabel.Height = 0
			Me.SpacerLabel.Visible = False
			' Collapsing the section itself is what stops it from taking any page space. Hiding
			' only the controls inside it would still leave its designed height.
			Detail1.Height = 0
			Detail1.Visible = False
		End If

	End Sub
	''' <summary>
	''' Does work only for custom locations. Two tables are built fresh on every Format, so a
	''' section that formats again does not gather duplicate rows.
	''' </summary>
	Private Sub Detail1_Format(sender As Object, e As System.EventArgs) Handles Detail1.Format

		Dim regular As Boolean = True

		If designLocation.IsCustomLocation = True Then
			' Makes the section visible again in case it was hidden earlier.
			Detail1.Visible = True
			Me.lblTableSource.Text = designLocation.Source
			' Fonts are sized from fontsize: with 9, the source line is 8 pt, the header is 10 pt
			' bold and the table cells are 9 pt. A fontsize of 1 or less gives a size that Font
			' rejects.
			Me.lblTableSource.Font = New Font("Arial", fontsize - 1, FontStyle.Regular)
			Me.lblHeaderTitle.Font = New Font("Arial", fontsize + 1, FontStyle.Bold)

			Dim hrep1 As New ItemTableReport(1.75, 1.5, 0.5)
			hrep1.DefaultCellFont = New Font("Arial", fontsize, FontStyle.Regular)
			Dim hrep2 As New ItemTableReport(1.25, 0.75, 0.5)
			hrep2.DefaultCellFont = New Font("Arial", fontsize, FontStyle.Regular)

			With designLocation
				' Select Case True runs only the first case whose test is true. A Source
				' containing both "ASHRAE" and "CSA" therefore gets the ASHRAE layout. A Source
				' matching none of the cases leaves both tables empty, but they are still
				' generated.
				Select Case True
					' ToUpper makes the match ignore case, so "Ashrae 2009" matches here.
					Case .Source.ToUpper.Contains("ASHRAE")
						hrep1.ReportItems.AddNew("Location:", .BaseName, "")
						hrep1.ReportItems.AddNew("Province/State:", .ProvState, "")
						hrep1.ReportItems.AddNew("Country:", .Country, "")
						' Measured values are given a template as the third argument. Plain
						' numbers such as degree days are turned into text with CStr and given an
						' empty string instead.
						hrep1.ReportItems.AddNew("Outdoor Heating Design Temp:", .OutdoorHeatingDesignTemp, MeasureInputTemplates.OutdoorHeatingDesignTemperatureInputTemplate)
						hrep1.ReportItems.AddNew("Heating Degree Days:", CStr(.DegDay), "")

						hrep2.ReportItems.AddNew("Altitude:", .Altitude, UnitTemplates.LongLengthTemplate)
						hrep2.ReportItems.AddNew("Standard Pressure:", .StandardPressure, UnitTemplates.PressureTemplate)
						' In the ASHRAE layout, both tables hold 5 rows before the monthly block.
						' This blank row sits opposite Country.
						hrep2.ReportItems.AddBlankRow()
						hrep2.ReportItems.AddNew("Humidity Ratio:", CStr(.HumidityRatio), "")
						hrep2.ReportItems.AddNew("Mean Soil Temp:", .MeanSoilTemp, MeasureInputTemplates.SoilTemperatureInputTemplate)

						hrep1.ReportItems.AddNew("Average Air Temperatures:", "", "")
						hrep1.ReportItems.AddNew("January:", .AvgAirTempJan, MeasureInputTemplates.HeatingDesignTemperatureInputTemplate)
						hrep1.ReportItems.AddNew("February:", .AvgAirTempFeb, MeasureInputTemplates.HeatingDesignTemperatureInputTemplate)
						hrep1.ReportItems.AddNew("March:", .AvgAirTempMarch, MeasureInputTemplates.HeatingDesignTemperatureInputTemplate)
						hrep1.ReportItems.AddNew("April:", .AvgAirTempApr, MeasureInputTemplates.HeatingDesignTemperatureInputTemplate)
						hrep1.ReportItems.AddNew("May:", .AvgAirTempMay, MeasureInputTemplates.HeatingDesignTemperatureInputTemplate)
						hrep1.ReportItems.AddNew("June:", .AvgAirTempJun, MeasureInputTemplates.HeatingDesignTemperatureInputTemplate)

						' This blank row is the 6th row of the right table and lines up with the
						' "Average Air Temperatures:" heading on the left. As a result,
						' January–June (rows 7–12) sit beside July–December (rows 7–12).
						hrep2.ReportItems.AddBlankRow()
						hrep2.ReportItems.AddNew("July:", .AvgAirTempJuly, MeasureInputTemplates.HeatingDesignTemperatureInputTemplate)
						hrep2.ReportItems.AddNew("August:", .AvgAirTempAug, MeasureInputTemplates.HeatingDesignTemperatureInputTemplate)
						hrep2.ReportItems.AddNew("September:", .AvgAirTempSept, MeasureInputTemplates.HeatingDesignTemperatureInputTemplate)
						hrep2.ReportItems.AddNew("October:", .AvgAirTempOct, MeasureInputTemplates.HeatingDesignTemperatureInputTemplate)
						hrep2.ReportItems.AddNew("November:", .AvgAirTempNov, MeasureInputTemplates.HeatingDesignTemperatureInputTemplate)
						hrep2.ReportItems.AddNew("December:", .AvgAirTempDec, MeasureInputTemplates.HeatingDesignTemperatureInputTemplate)

					' "MJ" is a plain substring test, so any Source containing those two letters
					' in a row lands here unless it already matched ASHRAE. This layout has no
					' monthly block: each table has 5 rows.
					Case .Source.ToUpper.Contains("MANUAL"), .Source.ToUpper.Contains("MJ")
						hrep1.ReportItems.AddNew("Location:", .BaseName, "")
						hrep1.ReportItems.AddNew("Province/State:", .ProvState, "")
						hrep1.ReportItems.AddNew("Country:", .Country, "")
						hrep1.ReportItems.AddNew("Outdoor Heating Design Temp:", .OutdoorHeatingDesignTemp, MeasureInputTemplates.OutdoorHeatingDesignTemperatureInputTemplate)
						hrep1.ReportItems.AddNew("Outdoor Cooling Design Temp:", .OutdoorCoolingDesignTemp, MeasureInputTemplates.OutdoorCoolingTempTemplate())

						hrep2.ReportItems.AddNew("Altitude:", .Altitude, UnitTemplates.LongLengthTemplate)
						hrep2.ReportItems.AddNew("Latitude:", CStr(.Latitude), "")
						hrep2.ReportItems.AddBlankRow()
						hrep2.ReportItems.AddNew("Wet Bulb Temperature:", .WetBulb, MeasureInputTemplates.HeatingDesignTemperatureInputTemplate)
						hrep2.ReportItems.AddNew("Daily Range:", .MJDailyRange.GetDescription, "")

					' In the CSA layout, the left table has 7 rows before its monthly heading. The
					' right table fills the same 7 with Latitude, two blanks, soil temperature,
					' humidity and the two wind rows.
					Case .Source.ToUpper.Contains("CSA")
						hrep1.ReportItems.AddNew("Location:", .BaseName, "")
						hrep1.ReportItems.AddNew("Province/State:", .ProvState, "")
						hrep1.ReportItems.AddNew("Country:", .Country, "")
						hrep1.ReportItems.AddNew("Outdoor Heating Design Temp:", .OutdoorHeatingDesignTemp, MeasureInputTemplates.OutdoorHeatingDesignTemperatureInputTemplate)
						hrep1.ReportItems.AddNew("Outdoor Cooling Design Temp:", .OutdoorCoolingDesignTemp, MeasureInputTemplates.OutdoorCoolingTempTemplate())
						hrep1.ReportItems.AddNew("Heating Degree Days:", CStr(.DegDay), "")
						hrep1.ReportItems.AddNew("Summer Mean Temp Range:", .Strange, UnitTemplates.TemperatureDiffTemplate)

						hrep2.ReportItems.AddNew("Latitude:", CStr(.Latitude), "")

						hrep2.ReportItems.AddBlankRow()
						hrep2.ReportItems.AddBlankRow()
						hrep2.ReportItems.AddNew("Mean Soil Temp:", .MeanSoilTemp, MeasureInputTemplates.SoilTemperatureInputTemplate)
						hrep2.ReportItems.AddNew("Humidity Ratio:", CStr(.HumidityRatio), "")

						hrep2.ReportItems.AddNew("January Wind:", .JanWind, MeasureInputTemplates.CircuitVelocityTemplate)
						hrep2.ReportItems.AddNew("July Wind:", .JulWind, MeasureInputTemplates.CircuitVelocityTemplate)

						hrep1.ReportItems.AddNew("Average Air Temperatures:", "", "")
						hrep1.ReportItems.AddNew("January:", .AvgAirTempJan, MeasureInputTemplates.HeatingDesignTemperatureInputTemplate)
						hrep1.ReportItems.AddNew("February:", .AvgAirTempFeb, MeasureInputTemplates.HeatingDesignTemperatureInputTemplate)
						hrep1.ReportItems.AddNew("March:", .AvgAirTempMarch, MeasureInputTemplates.HeatingDesignTemperatureInputTemplate)
						hrep1.ReportItems.AddNew("April:", .AvgAirTempApr, MeasureInputTemplates.HeatingDesignTemperatureInputTemplate)
						hrep1.ReportItems.AddNew("May:", .AvgAirTempMay, MeasureInputTemplates.HeatingDesignTemperatureInputTemplate)
						hrep1.ReportItems.AddNew("June:", .AvgAirTempJun, MeasureInputTemplates.HeatingDesignTemperatureInputTemplate)

						' This blank row is row 8 on the right, opposite the heading on the left.
						' The months then run as rows 9–14 in both tables.
						hrep2.ReportItems.AddBlankRow()
						hrep2.ReportItems.AddNew("July:", .AvgAirTempJuly, MeasureInputTemplates.HeatingDesignTemperatureInputTemplate)
						hrep2.ReportItems.AddNew("August:", .AvgAirTempAug, MeasureInputTemplates.HeatingDesignTemperatureInputTemplate)
						hrep2.ReportItems.AddNew("September:", .AvgAirTempSept, MeasureInputTemplates.HeatingDesignTemperatureInputTemplate)
						hrep2.ReportItems.AddNew("October:", .AvgAirTempOct, MeasureInputTemplates.HeatingDesignTemperatureInputTemplate)
						hrep2.ReportItems.AddNew("November:", .AvgAirTempNov, MeasureInputTemplates.HeatingDesignTemperatureInputTemplate)
						hrep2.ReportItems.AddNew("December:", .AvgAirTempDec, MeasureInputTemplates.HeatingDesignTemperatureInputTemplate)
				End Select

			End With

			' The tables take effect only through these assignments. Reports are generated only
			' after every row has been added.
			Me.HeatingLoadSubReportLeft.Report = hrep1.GenerateReport()
			Me.HeatingLoadSubReportRight.Report = hrep2.GenerateReport()

		End If

	End Sub

End Class
