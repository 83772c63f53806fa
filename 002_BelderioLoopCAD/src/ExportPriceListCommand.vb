' Builds a price list header from the main add-on's pricing terms, app ID, OEM ID and currency,
' the application version and the user comment, then shows that header in a price list info
' dialog.
Imports System.IO
Imports Belderio.CAD.Application
Imports Belderio.Quotation.Extensions
Public Class ExportPriceListCommand
    Inherits CommandBase

    Public Overrides ReadOnly Property Text As String
        Get
            Return "Export Price List File"
        End Get
    End Property

    Public Sub New()
        ' The comment starts empty, so the header gets an empty comment rather than Nothing unless
        ' a caller sets one.
        Me.PriceListComment = String.Empty
    End Sub

    Public Property PriceListComment As String
    Public Overrides Sub Execute()

        Dim pll As Belderio.CAD.Application.IMaterialsList = App.AW.MainAddOn
        Dim ph As New Belderio.Quotation.Extensions.Pricing.PriceListHeader(pll.ComponentData.PricingTerms(), My.Application.Info.Version, App.AW.MainAddOn.AppID, App.AW.MainAddOn.Info.OEMID, New Version(My.Application.Info.Version.Major, 0, 0, 0), App.AW.MainAddOn.Info.CurrencyID, Me.PriceListComment)
        ph.VersionNumber = New Version(My.Application.Info.Version.Major, My.Application.Info.Version.Minor, My.Application.Info.Version.Build, 0)
        Dim dlg As New PriceListInfoDialog(ph)
        If dlg.ShowDialog() = DialogResult.OK Then

        End If
        ' A form shown with ShowDialog is not disposed when it closes, so it is released here.
        dlg.Dispose()
    End Sub


End Class
