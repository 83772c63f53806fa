' Offers a Manual J Form J1 report to the host through IReport, building either a per-room report
' or a whole-building report from a freshly calculated load. The Scope property picks the report
' type and must be set before CreateReport is read. The options control handed out by
' OptionsControl is given this entry. Enabled and CreateReport test the same condition: an open
' document and the add-on in Manual J mode.
Imports Belderio.CAD.Application

Public Class MJFormJ1ReportEntry
    Implements IReport

    ''' <summary>
    ''' Because ShowEntireBuilding is 0, an entry whose Scope was never set produces the
    ''' whole-building report.
    ''' </summary>
    Public Enum ReportScope
        ShowEntireBuilding = 0
        ShowRooms = 1
    End Enum

	Public Property Scope() As MJFormJ1ReportEntry.ReportScope
		Get
			Return Me.m_scope
		End Get
		Set(ByVal value As MJFormJ1ReportEntry.ReportScope)
			Me.m_scope = value
		End Set
	End Property

    Private ReadOnly Property Category() As String Implements IReport.Category
        Get
            Return "Manual J"
        End Get
    End Property

	Private ReadOnly Property CreateReport() As DataDynamics.ActiveReports.ActiveReport Implements IReport.CreateReport
		Get
			' Case Else catches any integer outside the enum and builds the building report, but
			' without the commercial message.
			Select Case Me.m_scope
				Case MJFormJ1ReportEntry.ReportScope.ShowRooms
					' When the guard fails this branch returns Nothing, while the other branches
					' return an empty, unfilled MJFormJ1Report.
					Dim result As FormJ1RoomsReport = Nothing
					If App.ApplicationWorkspace.CurrentDocument IsNot Nothing AndAlso LoopCADAddOnBase.Instance.IsManualJ Then
                        ' The load is recalculated on every read of CreateReport; nothing is
                        ' cached between reads.
                        Dim jbuilding As HeatLoss.ManualJ.JBuilding = ManualJLoadCalculation.CalculateLoad(App.AW.CurrentDocument)
						result = New FormJ1RoomsReport(jbuilding.AllRooms)
						result.Building = jbuilding
						result.Project = App.AW.CurrentDocument
						' Disclaimer text is built in a fixed order: heat loss method text, add-on
						' text, then the resource text. Each part except the last ends with two
						' line breaks so the parts read as separate paragraphs. This first
						' assignment replaces the disclaimer rather than appending to it.
						If LoopCADAddOnBase.SafeGetHeatlossMethod(App.AW.CurrentDocument).Disclaimer <> String.Empty Then
							result.Disclaimer = LoopCADAddOnBase.SafeGetHeatlossMethod(App.AW.CurrentDocument).Disclaimer + ControlChars.CrLf + ControlChars.CrLf
						End If
						If LoopCADAddOnBase.Instance.ReportDisclaimer <> String.Empty Then
							result.Disclaimer = result.Disclaimer + LoopCADAddOnBase.Instance.ReportDisclaimer + ControlChars.CrLf + ControlChars.CrLf
						End If

						If My.Resources.BelderioDisclaimer <> String.Empty Then
							result.Disclaimer = result.Disclaimer + My.Resources.BelderioDisclaimer
						End If
						' The legend names the Btu per hour symbol because the load values are
						' reported in that unit.
						result.Legend = "All load values shown in " + Units.UnitPower.Btu_per_Hour.Symbol
						result.AdditionalFooter = String.Empty
					End If
					Return result
				Case MJFormJ1ReportEntry.ReportScope.ShowEntireBuilding
					Dim buildingReport As New MJFormJ1Report()

					If App.ApplicationWorkspace.CurrentDocument IsNot Nothing AndAlso LoopCADAddOnBase.Instance.IsManualJ Then
						Dim jbuilding As HeatLoss.ManualJ.JBuilding = ManualJLoadCalculation.CalculateLoad(App.AW.CurrentDocument)
						buildingReport.Building = jbuilding
						buildingReport.Project = App.AW.CurrentDocument
						If LoopCADAddOnBase.SafeGetHeatlossMethod(App.AW.CurrentDocument).Disclaimer <> String.Empty Then
							buildingReport.Disclaimer = LoopCADAddOnBase.SafeGetHeatlossMethod(App.AW.CurrentDocument).Disclaimer + ControlChars.CrLf + ControlChars.CrLf
						End If
						If LoopCADAddOnBase.Instance.ReportDisclaimer <> String.Empty Then
							buildingReport.Disclaimer = buildingReport.Disclaimer + LoopCADAddOnBase.Instance.ReportDisclaimer + ControlChars.CrLf + ControlChars.CrLf
						End If

						' The converter message is added only for commercial-mode designs whose
						' heat loss is not entered manually. The non-short-circuit And evaluates
						' both settings. It sits between the add-on text and the resource text.
						If App.AW.CurrentDocument.DesignSettings.IsCommercialMode And Not App.AW.CurrentDocument.DesignSettings.IsManualHeatloss Then
							buildingReport.Disclaimer = buildingReport.Disclaimer + Commercial.ResidentialCommercialConverter.ResidentialHeatLossReportMessage + ControlChars.CrLf + ControlChars.CrLf
						End If

						If My.Resources.BelderioDisclaimer <> String.Empty Then
							buildingReport.Disclaimer = buildingReport.Disclaimer + My.Resources.BelderioDisclaimer
						End If
						buildingReport.Legend = "All load values shown in " + Units.UnitPower.Btu_per_Hour.Symbol
						buildingReport.AdditionalFooter = String.Empty
					End If
					Return buildingReport
				Case Else
					Dim formJ1Report As New MJFormJ1Report()

					If App.ApplicationWorkspace.CurrentDocument IsNot Nothing AndAlso LoopCADAddOnBase.Instance.IsManualJ Then
						Dim jbuilding As HeatLoss.ManualJ.JBuilding = ManualJLoadCalculation.CalculateLoad(App.AW.CurrentDocument)
						formJ1Report.Building = jbuilding
						formJ1Report.Project = App.AW.CurrentDocument
						If LoopCADAddOnBase.SafeGetHeatlossMethod(App.AW.CurrentDocument).Disclaimer <> String.Empty Then
							formJ1Report.Disclaimer = LoopCADAddOnBase.SafeGetHeatlossMethod(App.AW.CurrentDocument).Disclaimer + ControlChars.CrLf + ControlChars.CrLf
						End If
						If LoopCADAddOnBase.Instance.ReportDisclaimer <> String.Empty Then
							formJ1Report.Disclaimer = formJ1Report.Disclaimer + LoopCADAddOnBase.Instance.ReportDisclaimer + ControlChars.CrLf + ControlChars.CrLf
						End If

						If My.Resources.BelderioDisclaimer <> String.Empty Then
							formJ1Report.Disclaimer = formJ1Report.Disclaimer + My.Resources.BelderioDisclaimer
						End If
						formJ1Report.Legend = "All load values shown in " + Units.UnitPower.Btu_per_Hour.Symbol
						formJ1Report.AdditionalFooter = String.Empty
					End If
					Return formJ1Report
			End Select
		End Get
    End Property

    Private ReadOnly Property Description() As String Implements IReport.Description
        Get
            Return "Manual J Form J1"
        End Get
    End Property

	''' <summary>
	''' Holds the chosen scope; it keeps the default of 0 until Scope is set.
	''' </summary>
	Private m_scope As MJFormJ1ReportEntry.ReportScope

    Private ReadOnly Property Enabled() As String Implements IReport.Enabled
        Get
			' This matches the guard in CreateReport, so the report is enabled exactly when
			' CreateReport would fill it.
			If App.ApplicationWorkspace.CurrentDocument IsNot Nothing AndAlso LoopCADAddOnBase.Instance.IsManualJ Then
				Return True
			End If
			Return False
        End Get
    End Property

    Private ReadOnly Property Name() As String Implements IReport.Name
        Get
            Return "MJ8 Form J1"
        End Get
    End Property

    Private ReadOnly Property OptionsControl() As IReportOptionControl Implements IReport.OptionsControl
        Get
			' The control is created on first read and registered with this entry through
			' AddReportItem. Later reads return the same instance.
			If Me.m_optionsControl Is Nothing Then
				Me.m_optionsControl = New MJFormJ1ReportOptionControl()
				Me.m_optionsControl.AddReportItem(Me)
			End If
			Return Me.m_optionsControl
        End Get
    End Property

#Region " ID "
    ''' <summary>
    ''' A fixed identifier, independent of Scope, so both report types share one ID.
    ''' </summary>
    Public ReadOnly Property ID() As String Implements IReport.ID
        Get
            Return "ID_MJ8Form1"
        End Get
    End Property
#End Region

    ''' <summary>
    ''' Stays Nothing until OptionsControl is first read.
    ''' </summary>
    Private m_optionsControl As MJFormJ1ReportOptionControl
End Class
