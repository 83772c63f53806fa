' Registers the CSA summary sheet as a report, with fixed category, name, description and ID
' strings and no options control. Each read of the report property builds a new report. When a
' document is open, it loads the CSA building results, fills the calculator contact fields, and
' joins disclaimer text from several sources. Blank contact fields are filled by writing into the
' document's own CSA settings, so those values stay on the document after the report is built.
' When no document is open, the report is returned with none of its data set.
Imports Belderio.CAD.Application
Imports Belderio.Heatloss.UI
Imports Belderio.HeatLoss
Imports Belderio.HeatLoss.CSA2012
Public Class CSASummarySheetReportItem

    Implements IReport
    Public Property FieldInfo As CSASummarySheetFieldInfo

    Private ReadOnly Property _Category As String Implements IReport.Category
        Get
            Return "CSA"
        End Get
    End Property
    Private ReadOnly Property _CreateReport As DataDynamics.ActiveReports.ActiveReport Implements IReport.CreateReport
        Get
            Dim N = New CSASummarySheetReport()
            If App.AW.CurrentDocument IsNot Nothing Then
                Dim _csaBuilding As CSABuilding = CSA2012Heatloss.GetCSAResults()
                N.Building = _csaBuilding
                ' Declared outside the Try so that the Catch can fall back to whatever was read
                ' before a failure. If reading the setting itself throws, the report gets a new,
                ' empty field info instead.
                Dim storedInfo As CSASummarySheetFieldInfo = Nothing
                Try
                    storedInfo = App.AW.CurrentDocument.DesignSettings.CSASettings.CSASummarySheetReportFieldInfo
                    ' Fields are filled only while the stored info is still marked default. Each
                    ' field is filled only when it is null or empty, so values the user entered
                    ' are kept.
                    If App.AW.CurrentDocument.DesignSettings.CSASettings.CSASummarySheetReportFieldInfo IsNot Nothing AndAlso App.AW.CurrentDocument.DesignSettings.CSASettings.CSASummarySheetReportFieldInfo.IsDefault Then
                        If String.IsNullOrEmpty(App.AW.CurrentDocument.DesignSettings.CSASettings.CSASummarySheetReportFieldInfo.CalcName) Then
                            ' The name, address, company, province, postal code, phone, fax and
                            ' email all come from the quotation's user. A failure reading them
                            ' jumps to the Catch after any earlier fields were already set.
                            App.AW.CurrentDocument.DesignSettings.CSASettings.CSASummarySheetReportFieldInfo.CalcName = App.AW.CurrentDocument.Quotation.User.FullName
                        End If
                        If String.IsNullOrEmpty(App.AW.CurrentDocument.DesignSettings.CSASettings.CSASummarySheetReportFieldInfo.CalcAddress) Then
                            App.AW.CurrentDocument.DesignSettings.CSASettings.CSASummarySheetReportFieldInfo.CalcAddress = App.AW.CurrentDocument.Quotation.User.Address1
                        End If
                        If String.IsNullOrEmpty(App.AW.CurrentDocument.DesignSettings.CSASettings.CSASummarySheetReportFieldInfo.CalcCompany) Then
                            App.AW.CurrentDocument.DesignSettings.CSASettings.CSASummarySheetReportFieldInfo.CalcCompany = App.AW.CurrentDocument.Quotation.User.Company
                        End If
                        If String.IsNullOrEmpty(App.AW.CurrentDocument.DesignSettings.CSASettings.CSASummarySheetReportFieldInfo.CalcCityProv) Then
                            App.AW.CurrentDocument.DesignSettings.CSASettings.CSASummarySheetReportFieldInfo.CalcCityProv = App.AW.CurrentDocument.Quotation.User.StateProv
                        End If
                        If String.IsNullOrEmpty(App.AW.CurrentDocument.DesignSettings.CSASettings.CSASummarySheetReportFieldInfo.CalcPostalCode) Then
                            App.AW.CurrentDocument.DesignSettings.CSASettings.CSASummarySheetReportFieldInfo.CalcPostalCode = App.AW.CurrentDocument.Quotation.User.PostalCode
                        End If
                        If String.IsNullOrEmpty(App.AW.CurrentDocument.DesignSettings.CSASettings.CSASummarySheetReportFieldInfo.CalcTelephone) Then
                            App.AW.CurrentDocument.DesignSettings.CSASettings.CSASummarySheetReportFieldInfo.CalcTelephone = App.AW.CurrentDocument.Quotation.User.Phone
                        End If
                        If String.IsNullOrEmpty(App.AW.CurrentDocument.DesignSettings.CSASettings.CSASummarySheetReportFieldInfo.CalcFax) Then
                            App.AW.CurrentDocument.DesignSettings.CSASettings.CSASummarySheetReportFieldInfo.CalcFax = App.AW.CurrentDocument.Quotation.User.Fax
                        End If
                        If String.IsNullOrEmpty(App.AW.CurrentDocument.DesignSettings.CSASettings.CSASummarySheetReportFieldInfo.CalcEmail) Then
                            App.AW.CurrentDocument.DesignSettings.CSASettings.CSASummarySheetReportFieldInfo.CalcEmail = App.AW.CurrentDocument.Quotation.User.Email
                        End If
                        If String.IsNullOrEmpty(App.AW.CurrentDocument.DesignSettings.CSASettings.CSASummarySheetReportFieldInfo.Notes) Then
                            ' Notes are the one field taken from the document header rather than
                            ' from the quotation's user.
                            App.AW.CurrentDocument.DesignSettings.CSASettings.CSASummarySheetReportFieldInfo.Notes = App.AW.CurrentDocument.Header.Notes
                        End If
                    End If
                    ' The report receives the object held in the document's settings, including
                    ' any values just filled in.
                    N.FieldInfo = App.AW.CurrentDocument.DesignSettings.CSASettings.CSASummarySheetReportFieldInfo
                Catch
                    ' If() returns storedInfo when it is not Nothing, and otherwise a new field
                    ' info.
                    N.FieldInfo = If(storedInfo, New CSASummarySheetFieldInfo())
                End Try

                N.Project = App.AW.CurrentDocument
                ' The disclaimer is built in this order: heat loss method, add-on, commercial
                ' message, then resource text. Every part except the last is followed by two line
                ' breaks. For example, if only the method and resource texts are non-empty, the
                ' result is the method text, two CRLFs, then the resource text.
                If LoopCADAddOnBase.SafeGetHeatlossMethod(App.AW.CurrentDocument).Disclaimer <> String.Empty Then
                    N.Disclaimer = LoopCADAddOnBase.SafeGetHeatlossMethod(App.AW.CurrentDocument).Disclaimer & vbCrLf & vbCrLf
                End If
                If LoopCADAddOnBase.Instance().ReportDisclaimer <> String.Empty Then
                    N.Disclaimer &= LoopCADAddOnBase.Instance().ReportDisclaimer & vbCrLf & vbCrLf
                End If
                ' And evaluates both settings. The message is added only in commercial mode when
                ' heat loss is calculated rather than entered manually.
                If App.AW.CurrentDocument.DesignSettings.IsCommercialMode And Not App.AW.CurrentDocument.DesignSettings.IsManualHeatloss Then
                    N.Disclaimer &= Commercial.ResidentialCommercialConverter.ResidentialHeatLossReportMessage & vbCrLf & vbCrLf
                End If
                If My.Resources.BelderioDisclaimer <> String.Empty Then
                    N.Disclaimer &= My.Resources.BelderioDisclaimer
                End If
                ' The unit symbol is read from the Btu-per-hour unit, so the legend follows that
                ' unit's symbol.
                N.Legend = "All load values shown in " & Units.UnitPower.Btu_per_Hour.Symbol
                N.AdditionalFooter = String.Empty
            End If
            Return N
        End Get
    End Property
    Private ReadOnly Property _Description As String Implements IReport.Description
        Get
            Return "Annex D - Heat loss and gain calculation summary sheet"
        End Get
    End Property
    Private ReadOnly Property _Enabled As String Implements IReport.Enabled
        Get
            Return False
        End Get
    End Property
    Private ReadOnly Property _Name As String Implements IReport.Name
        Get
            Return "CSA Summary Sheet"
        End Get
    End Property
    Private ReadOnly Property _OptionsControl As IReportOptionControl Implements IReport.OptionsControl
        Get
            Return Nothing
        End Get
    End Property
    Private ReadOnly Property _ID As String Implements IReport.ID
        Get
            ' The report is identified by this fixed key, while _Name is the text shown for it.
            Return "ID_CSASummarySheet"
        End Get
    End Property
End Class
