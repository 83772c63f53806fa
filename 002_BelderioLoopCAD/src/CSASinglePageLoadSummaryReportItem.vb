' Builds the single-page CSA load summary report for the open document and describes it to the
' report host through the IReport members. CreateReport fills a new CSASinglePageLoadSummaryReport
' with the CSA results, the project, a combined disclaimer, a legend and footer notes. The other
' members return fixed text. Enabled depends on whether a document is open and is not
' drawing-only.
Imports Belderio.CAD.Application

Public Class CSASinglePageLoadSummaryReportItem
    Implements IReport


    Public ReadOnly Property Category() As String Implements IReport.Category
        Get
            Return "CSA"
        End Get
    End Property

    ''' <summary>
    ''' A new report is built on every read of this property. With no open document it is returned
    ''' with none of its data set.
    ''' </summary>
    Public ReadOnly Property CreateReport() As DataDynamics.ActiveReports.ActiveReport Implements IReport.CreateReport

        Get

            Dim rpt As New CSASinglePageLoadSummaryReport
            If App.ApplicationWorkspace.CurrentDocument IsNot Nothing Then


                ' The same building object is kept in a local variable because the footer logic
                ' below reads its air-flow settings.
                Dim objBuilding As HeatLoss.CSA2012.CSABuilding = CSA2012Heatloss.GetCSAResults()
                rpt.Building = objBuilding


                rpt.Project = App.AW.CurrentDocument
                ' The disclaimer is built in a fixed order: the document's own text, the add-on's
                ' report text, the commercial message, then the resource text. Each of the first
                ' three is followed by two line breaks. When the document text is empty, the later
                ' parts are appended to whatever value the report already holds.
                If (LoopCADAddOnBase.GetDocumentLoopCADData(App.AW.CurrentDocument).Disclaimer <> String.Empty) Then
                    rpt.Disclaimer = LoopCADAddOnBase.GetDocumentLoopCADData(App.AW.CurrentDocument).Disclaimer & vbCrLf & vbCrLf
                End If

                If (LoopCADAddOnBase.Instance.ReportDisclaimer <> String.Empty) Then
                    rpt.Disclaimer += LoopCADAddOnBase.Instance.ReportDisclaimer & vbCrLf & vbCrLf
                End If

                ' The residential heat-loss message is added only in commercial mode when heat
                ' loss is not entered manually.
                If App.AW.CurrentDocument.DesignSettings.IsCommercialMode And Not App.AW.CurrentDocument.DesignSettings.IsManualHeatloss Then
                    rpt.Disclaimer += Commercial.ResidentialCommercialConverter.ResidentialHeatLossReportMessage & vbCrLf & vbCrLf
                End If

                If My.Resources.BelderioDisclaimer = String.Empty Then
                End If

                rpt.Disclaimer += My.Resources.BelderioDisclaimer
                rpt.Legend = String.Format("Calculations meet requirements of CSA F280-12 (R2021 Update 3){0}", vbCrLf) & ReportFunctions.ReportLegendTextPortrait

                ' Footer notes (1) and (2) appear only when air-flow calculation is on and at
                ' least one room is air-heated or air-cooled. A sizing mode other than the two
                ' listed leaves only note (1).
                If objBuilding.CalculateAirFlowEnabled And (objBuilding.Rooms.AirCooledRooms.Count > 0 Or objBuilding.Rooms.AirHeatedRooms.Count > 0) Then

                    rpt.AdditionalFooter = "(1) ΔT: Difference between supply air and return air"

                    Select Case objBuilding.DefaultAirHandler.SizingMode

                        Case HeatLoss.AirHandlerSizingMode.UseTemperatureDifference
                            rpt.AdditionalFooter += vbTab & "(2) Estimated air flow based on specified supply air ΔT"

                        Case HeatLoss.AirHandlerSizingMode.UserSpecifiedCapacity
                            rpt.AdditionalFooter += vbTab & "(2) User specified blower capacity"

                    End Select
                Else
                    ' Clearing the footer here means it then holds only the HRV note, which starts
                    ' with a line break.
                    rpt.AdditionalFooter = String.Empty
                End If

                rpt.AdditionalFooter += vbCrLf & "(*) Heating: apparent sensible effectiveness of the HRV;   " &
                "Cooling: adjusted total recovery efficiency of the HRV/ERV."


            End If
            Return rpt
        End Get
    End Property

    Public ReadOnly Property Description() As String Implements IReport.Description
        Get
            Return "CSA Load Summary Report"
        End Get
    End Property
    Public ReadOnly Property Enabled As String Implements IReport.Enabled
        Get
            ' The Boolean result is stored as text in this String property, so callers receive
            ' "True" or "False".
            Return If(App.ApplicationWorkspace.CurrentDocument IsNot Nothing AndAlso Not App.ApplicationWorkspace.CurrentDocument.DesignSettings.DrawingOnly, True, False)
        End Get
    End Property
    Public ReadOnly Property ID As String Implements IReport.ID
        Get
            Return "ID_CSALoadSummary"
        End Get
    End Property

    Public ReadOnly Property Name() As String Implements IReport.Name
        Get
            Return "CSA Load Summary"
        End Get
    End Property

    ''' <summary>
    ''' Nothing is returned, so the report has no options control.
    ''' </summary>
    Public ReadOnly Property OptionsControl As IReportOptionControl Implements IReport.OptionsControl
        Get
            Return Nothing
        End Get
    End Property

End Class
