' Holds two commands for the component price list. ImportPriceListCommand is enabled only when the
' add-on has a component database and runs only with no project open. It lets the user pick one
' .plf file and imports it through Pricing.ManualImportPriceList. On a Match result it refreshes
' the view and records the applied pricing version; otherwise it reports which filter check
' failed. ExportComponentsToClipboardCommand builds a ten-column table of all the radiant
' provider's components and puts its HTML rendering on the clipboard.
Imports Belderio.Quotation.Extensions.Pricing
Imports System.IO
Imports Belderio.CAD.Application
Imports Belderio.Quotation

Imports System.Windows.Forms
Imports CadApp = Belderio.CAD.Application.App

Public Class ImportPriceListCommand
    Inherits CommandBase


    ''' <summary>
    ''' Set only after a successful import, so callers can read the applied version once Execute
    ''' returns.
    ''' </summary>
    Public Property ResultPricingVersion As String

    Public Overrides ReadOnly Property Text() As String
        Get
            Return "Import Price List..."
        End Get
    End Property

    Public Overrides Function CanExecute() As Boolean
        Return LoopCADAddOnBase.Instance().HasComponentDatabase
    End Function

    ''' <summary>
    ''' Invoke the dialogue
    ''' </summary>
    Public Overrides Sub Execute()

        If CadApp.AW.CurrentDocument IsNot Nothing Then
            MessageBox.Show("Pricing can only be imported when no projects are open." &
                                vbNewLine & vbNewLine &
                                "Please close the currently open project and attempt this action again.",
                                "Import Not Permitted", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Return
        End If
        ' Multiselect is off, so exactly one file is imported per run.
        Dim dialog As New OpenFileDialog With {.Filter = "Pricing File |*.plf", .Multiselect = False}
        If dialog.ShowDialog() = DialogResult.OK Then
            Try
                'Get library before setting its filter
                Dim library As IPriceListLibrary = PriceListLibraryFactory.GetPriceListLibrary()

                'Calling an existing filter keeps the same filter for the pricing file
                'and the file in the user pricing store
                PricingFileFunctions.GetPriceListFilter()

                ' The result is a PriceListFilterMatch value, and only Match counts as success.
                Dim result = Pricing.ManualImportPriceList(New FileInfo(dialog.FileName))

                ' Success
                If result = PriceListFilterMatch.Match Then
                    ' Refresh Heatcad app
                    CadApp.AW.CurrentView.RefreshView()
                    ' Read after the import so that it reflects the newly applied file.
                    ResultPricingVersion = Pricing.CurrentPricingFileVersion.ToString
                    MessageBox.Show("The price list file has been imported and applied successfully." & vbNewLine & "Version: " & ResultPricingVersion)
                Else
                    Dim resultMessage As String = "The price list file was not imported." & vbNewLine & "Reason: "
                    ' Each non-Match value maps to one reason; any value not listed here is
                    ' reported as Unknown.
                    Select Case result
                        Case PriceListFilterMatch.OEM
                            resultMessage &= "Mismatch OEM."
                        Case PriceListFilterMatch.Country
                            resultMessage &= "Mismatch country."
                        Case PriceListFilterMatch.SoftwareMinimum
                            resultMessage &= "Mismatch software minimum."
                        Case PriceListFilterMatch.Application
                            resultMessage &= "Mismatch application."
                        Case PriceListFilterMatch.PricingVersion
                            resultMessage &= "Mismatch pricing version."
                        Case PriceListFilterMatch.Error
                            resultMessage &= "An error has occured."
                        Case Else
                            resultMessage &= "Unknown."
                    End Select
                    MessageBox.Show(resultMessage)
                End If

            Catch
                ' Any exception from the library, filter or import ends here with a generic
                ' message, and ResultPricingVersion keeps its previous value.
                MessageBox.Show("The price list file could not be imported.")
            End Try
        End If

    End Sub
End Class

Public Class ExportComponentsToClipboardCommand
    Inherits CommandBase

    Public Overrides ReadOnly Property Text() As String
        Get
            Return "Export Components To Clipboard"
        End Get
    End Property

    Public Overrides Sub Execute()
        Dim stringBuilder As New System.Text.StringBuilder

        ' The header order must match the argument order in AddRow below, or values land under the
        ' wrong columns.
        Dim rep = New Units.ReportTable()
        rep.Title = LoopCADAddOnBase.RadiantProvider.ProviderName & " - Components"
        rep.Header.Add("PartNumber")
        rep.Header.Add("DisplayGroupText")
        rep.Header.Add("Description")
        rep.Header.Add("PackageDescriptor")
        rep.Header.Add("PackageQuantity")
        rep.Header.Add("MinSellingQuantity")
        rep.Header.Add("PriceEach")
        rep.Header.Add("PricePackage")
        rep.Header.Add("DisplayPrice")
        rep.Header.Add("QuoteInPackages")

        Dim components As ComponentCollection = LoopCADAddOnBase.RadiantProvider.ComponentsData.Components

        ' Adds one row per component, in the collection's order.
        For Each c As Component In components
            rep.AddRow(c.PartNumber, c.DisplayGroupText, c.Description, c.PackageDescriptor, c.PackageQuantity, c.MinSellingQuantity, c.PriceEach, c.PricePackage, c.DisplayPrice, c.QuoteInPackages)
        Next

        ' The table is wrapped in a ReportGroup because that is what HTMLReportRenderer.Render
        ' takes.
        Dim rg As New Units.ReportGroup
        rg.Tables.Add(rep)

        ' Clipboard access in Windows Forms needs an STA thread, so Execute must run on the UI
        ' thread.
        Clipboard.SetText(Units.HTMLReportRenderer.Render(rg))

    End Sub

End Class
