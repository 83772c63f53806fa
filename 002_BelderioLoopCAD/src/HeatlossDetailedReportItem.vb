Imports Belderio.CAD.Application

''' <summary>
''' Report entry for the heat loss detail report. It is shown only when the Enabled conditions hold,
''' and it builds a landscape report for the current document.
''' </summary>
Public Class HeatlossDetailedReportItem
Implements IReport

#Region " Prop - IReport Implementation "

#Region " Prop - Category "

    ''' <summary> Returns the name of this report. </summary>
    ''' <value></value>
    Private ReadOnly Property Name() As String Implements IReport.Name
        Get
            Return "Heat Loss Detail"
        End Get
    End Property

#End Region

#Region " Prop - Category "

    ''' <summary> The ID identifies this report uniquily within the application. The 
    ''' Name may be localized, but the ID will always be the same. </summary>
    ''' <value></value>
    Private ReadOnly Property ID() As String Implements IReport.ID
        Get
            Return "ID_HeatLossDetail"
        End Get
    End Property

#End Region

#Region " Prop - Category "

    ''' <summary> Returns the description of this report. </summary>
    ''' <value></value>
    Private ReadOnly Property Description() As String Implements IReport.Description
        Get
            Return "Heat Loss Detail"
        End Get
    End Property

#End Region

#Region " Prop - Category "

    ''' <summary> Return CreateReport </summary>
    ''' <value> CreateReport </value>
    '''
    Private ReadOnly Property CreateReport() As DataDynamics.ActiveReports.ActiveReport Implements IReport.CreateReport
        Get
            Dim report As HeatlossDetailedReport = Nothing

            ' Runs the full radiant calculation first when the radiant design is not valid, so the
            ' report is built from current figures.
            If Not App.AW.CurrentDocument.RadiantHeatingSystem.IsRadiantDesignValid Then LoopCADAddOnBase.RadiantCalculations.FullCalculation()
            report = New HeatlossDetailedReport(App.AW.CurrentDocument)
            With report
                .PageSettings.Orientation = DataDynamics.ActiveReports.Document.PageOrientation.Landscape
                .Name = Me.Name

                ' The disclaimer is built in this order: heat loss defaults, the instance
                ' disclaimer, then the commercial message. Only this line assigns; the later lines
                ' append, so it must stay first. Each part is followed by a blank line.
                If SafeGetHeatlossMethod(App.AW.CurrentDocument).Disclaimer <> String.Empty Then .Disclaimer = SafeGetHeatlossMethod(App.AW.CurrentDocument).Disclaimer & ControlChars.NewLine & ControlChars.NewLine

                If Instance.ReportDisclaimer <> String.Empty Then report.Disclaimer &= Instance.ReportDisclaimer & ControlChars.NewLine & ControlChars.NewLine

                ' The residential-to-commercial message is added only in commercial mode when the
                ' heat loss is calculated rather than entered manually.
                If App.AW.CurrentDocument.DesignSettings.IsCommercialMode And Not App.AW.CurrentDocument.DesignSettings.IsManualHeatloss Then
                    report.Disclaimer &= Commercial.ResidentialCommercialConverter.ResidentialHeatLossReportMessage & ControlChars.NewLine & ControlChars.NewLine
                End If

                .GeneralDisclaimer = My.Resources.BelderioDisclaimer

                .WarningText = Instance.CustomReportNotes(Me, App.AW.CurrentDocument)
                ' A defaults name of "Basement" gives the subtitle "Basement Load Calculation".
                .ReportSubTitle = SafeGetHeatlossMethod(App.AW.CurrentDocument).Name & " Load Calculation"
            End With

            Return report
        End Get
    End Property

#End Region

#Region " Prop - Category "

    ''' <summary> Returns the expression that determines if this report is enabled. 
    ''' </summary>
    ''' <value></value>
    Private ReadOnly Property Enabled() As String Implements IReport.Enabled
        Get
            ' The report is disabled for snow melt projects, manual heat loss, drawing-only
            ' designs, Manual J, and the CSA 2012 heat loss method.
            If Instance.Enabled(App.AW.CurrentDocument) _
                AndAlso Not App.AW.CurrentDocument Is Nothing _
                AndAlso (Not App.AW.CurrentDocument.RadiantDesignDefaults.IsSnowMeltProject _
                And (Not App.AW.CurrentDocument.DesignSettings.IsManualHeatloss)) _
                AndAlso ((Not App.AW.CurrentDocument.DesignSettings.DrawingOnly) _
                And (Not Instance.IsManualJ) _
                And (App.AW.CurrentDocument.DesignSettings.HeatlossMethodID <> CSA2012Heatloss.MethodID)) Then
                Return True
            Else
                Return False
            End If
        End Get
    End Property

#End Region

#Region " Prop - Category "

    ''' <summary> Returns the interface to the report options (usually a user control). 
    ''' </summary>
    ''' <value>Null if the report has no options.</value>
    Private ReadOnly Property OptionsControl() As Belderio.CAD.Application.IReportOptionControl Implements IReport.OptionsControl
        Get
            Return Nothing
        End Get
    End Property

#End Region

#Region " Prop - Category "

    ''' <summary> Returns the name of the Report item this Report belongs to If this
    ''' report is not linked to a report item, then the Report is always shown. 
    ''' </summary>
    ''' <value></value>
    Private ReadOnly Property Category() As String Implements IReport.Category
        Get
            Return "Heat Loss"
        End Get
    End Property

#End Region

#End Region

End Class
