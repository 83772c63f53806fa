Imports System.IO
Imports Belderio.CAD.Application
Imports Belderio.CAD.Document
Imports Belderio.LoopCAD
Imports Belderio.Quotation.Extensions.Pricing
Imports Belderio.Radiant.GenericMaterials
Imports LoopCAD.Tests.RadiantRun

Namespace ReportValuesAndPrices

    ''' <summary>Values of the calculated two-room design in its reports, and its materials list priced after a price file import.</summary>
    <Collection("Workspace")>
    Public Class ReportValuesAndPricesTests

        ''' <summary>
        ''' The rows (texts left to right) of the report's pages that hold a run of text first; the
        ''' rows in order from the top.
        ''' </summary>
        Friend Shared Function RowsOf(reportName As String, first As String) As List(Of List(Of String))
            Dim pages = ReportOutput.Run(App.AW.PrintReports().EnabledReports().First(Function(r) r.Name = reportName)).Document.Pages
            Dim rows As New List(Of List(Of String))
            For i = 0 To pages.Count - 1
                Dim runs = pages(i).Items.OfType(Of DataDynamics.ActiveReports.Document.TextItem)().ToList()
                For Each y In runs.Where(Function(t) t.Text = first).Select(Function(t) Math.Round(t.Y, 2)).Distinct().OrderBy(Function(v) v)
                    rows.Add(runs.Where(Function(t) Math.Round(t.Y, 2) = y).OrderBy(Function(t) t.X).Select(Function(t) t.Text).ToList())
                Next
            Next
            Return rows
        End Function

        ''' <summary>Update, then the Heating System Summary's room table shows each room's RH load (Total Load after BB, FA and Other).</summary>
        <Fact>
        Public Sub The_heating_system_summary_shows_each_rooms_RH_load()
            RadiantRunTests.WithTwoRoomDesign(
                Sub(form, doc)
                    LoopCADAddOnBase.RadiantCalculations.FullCalculation()
                    Dim rooms = doc.CurrentFloorplan.Rooms.Cast(Of Belderio.CAD.Document.DrawingEntities.Room)().ToList()
                    Dim rows = RowsOf("Heating System Summary", rooms(0).Name)
                    Assert.Equal(rooms.Count, rows.Count)
                    For i = 0 To rooms.Count - 1
                        Dim view As New HeatingSystemSummaryView(rooms(i))
                        Dim load = LoopCADAddOnBase.MeasureInputTemplates.HeatLossTemplate.ValueText(view.TotalRadiantLoad)
                        Assert.True(view.TotalRadiantLoad.RawValue > 0)
                        Assert.Equal({load, view.BaseBoardLoadText, view.ForcedAirLoadText, view.OtherLoadText, view.TotalLoadText}, rows(i).Skip(rows(i).Count - 5))
                    Next
                End Sub)
        End Sub

        ''' <summary>
        ''' Update, then the Water Supply Summary's supply row gives the head loss its manifold's pump
        ''' must overcome, after the total flow.
        ''' </summary>
        <Fact>
        Public Sub The_water_supply_summary_shows_the_supplys_head_loss()
            RadiantRunTests.WithTwoRoomDesign(
                Sub(form, doc)
                    LoopCADAddOnBase.RadiantCalculations.FullCalculation()
                    Dim supply = doc.RadiantHeatingSystem.WaterTempSupplies.Single()
                    Dim manifold = doc.CurrentFloorplan.Manifolds.Single()
                    Assert.True(manifold.MaxHeadloss.RawValue > 0)
                    Dim row = RowsOf("Water Supply Summary", supply.Name).First()
                    Dim flow = row.IndexOf(LoopCADAddOnBase.MeasureInputTemplates.CircuitFlowTemplate.ValueText(supply.TotalFlow))
                    Assert.Equal(LoopCADAddOnBase.MeasureInputTemplates.PressureTemplate.ValueText(manifold.MaxHeadloss), row(flow + 1))
                End Sub)
        End Sub

        ''' <summary>
        ''' The design's materials list refreshed and the project saved and closed; a price file
        ''' imported (every listed part at 10) and the project opened again: Update All prices its
        ''' lines at the catalogue's new prices.
        ''' </summary>
        <Fact>
        Public Sub Update_prices_after_a_price_import_prices_a_saved_projects_lines()
            Dim catalog = LoopCADData.Instance.ComponentsData
            Dim file = Path.Combine(Path.GetTempPath(), "i40-" & Guid.NewGuid().ToString("N") & ".htg")
            Dim priceFile = New FileInfo(Path.ChangeExtension(file, "plf"))
            Dim prices = catalog.Components.ToDictionary(Function(c) c.ID, Function(c) {c.PriceEach, c.PricePackage})
            RadiantRunTests.WithTwoRoomDesign(
                Sub(form, doc)
                    Try
                        LoopCADAddOnBase.RadiantCalculations.FullCalculation()
                        Dim materialsStep = form.Views.OfType(Of MaterialsListStep)().Single()
                        Assert.True(form.ShowView(materialsStep))
                        form.Show()
                        materialsStep.RefreshMaterialsButtonItem.RaiseClick()
                        Dim parts = materialsStep.ShownItems.Where(Function(q) q.Component IsNot Nothing).Select(Function(q) q.SourceComponentID).ToList()
                        Assert.NotEmpty(parts)
                        doc.Save(file)
                        Assert.True(form.CloseDocument())
                        Dim products As New PriceListProductCollection
                        For Each id In parts.Distinct()
                            products.Add(New PriceListProduct(catalog.Components(id)) With {.PriceEach = 10, .PricePackage = 10})
                        Next
                        Dim header As New PriceListHeader("Net 30", New Version(1, 0), "", "LOOPCAD", Nothing, "", "") With {.VersionNumber = New Version(98, 0, 0, 0)}
                        IO.File.WriteAllText(priceFile.FullName, New PriceList(header, products).ToString())
                        Assert.Equal(PriceListFilterMatch.Match, Global.Belderio.LoopCAD.Pricing.ManualImportPriceList(priceFile))
                        Assert.True(form.OpenDocument(file))
                        Assert.True(form.ShowView(materialsStep))
                        materialsStep.UpdateAllPricesBtn.RaiseClick()
                        Assert.All(materialsStep.ShownItems.Where(Function(q) q.Component IsNot Nothing), Sub(q) Assert.Equal(10.0, q.BasePrice))
                    Finally
                        PricingFileFunctions.ResetStoredPricingFile()
                        For Each c In catalog.Components
                            c.PriceEach = prices(c.ID)(0)
                            c.PricePackage = prices(c.ID)(1)
                        Next
                        IO.File.Delete(file)
                        priceFile.Delete()
                    End Try
                End Sub)
        End Sub

    End Class

End Namespace
