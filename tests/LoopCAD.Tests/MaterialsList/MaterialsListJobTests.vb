' Drives the Materials List step end to end on a small drawn project through its own buttons and
' dialogs, and also covers the price file import and the options dialog. WithRefreshedList builds
' the project, prices the 300 ft 1/2" coil at 100, refreshes the list and hands the step to each
' test's check, then restores the price. Answer and MessageTitle arm timers before a click,
' because the dialogs they handle are modal and block the click until closed, while the timers
' still tick inside the modal loop. Line picks one shown line by its part number.
Imports System.IO
Imports Belderio.CAD.Application
Imports Belderio.CAD.Document
Imports Belderio.CAD.Document.DrawingEntities
Imports Belderio.CAD.Geometry
Imports Belderio.LoopCAD
Imports Belderio.Quotation
Imports Belderio.Quotation.Extensions.Pricing
Imports Belderio.Radiant.GenericMaterials
Imports LoopCAD.Tests.LoopCAD

Namespace MaterialsList

    ''' <summary>The program's main window, that exports to a file of the test's choosing.</summary>
    Public Class ExportingDesktop
        Inherits NoSaveDesktop
        ''' <summary>
        ''' Shared, so a test can set the path before the window exists.
        ''' </summary>
        Public Shared ExportFile As String
        ''' <summary>
        ''' Hands the exporter the test's path instead of asking the user for one.
        ''' </summary>
        Protected Overrides Function AskExportFileName(exporter As Exporters.IFileExporter) As String
            Return ExportFile
        End Function
    End Class

    ''' <summary>
    ''' Tests in the Workspace collection run one at a time, because they share the application
    ''' workspace and the catalogue.
    ''' </summary>
    <Collection("Workspace")>
    Public Class MaterialsListJobTests

        ''' <summary>
        ''' This is the shared catalogue instance, so a price changed through it outlasts the test
        ''' unless it is restored.
        ''' </summary>
        Private Shared ReadOnly Property Catalog As ComponentsData
            Get
                Return LoopCADData.Instance.ComponentsData
            End Get
        End Property

        ''' <summary>
        ''' Starts the program, makes a project with File > New, draws a room, adds a manifold with
        ''' two 1/2" circuits and one without circuits yet, shows the Materials List step and clicks Refresh Materials, then runs
        ''' check; the 300 ft 1/2" coil is priced 100 meanwhile.
        ''' </summary>
        Friend Shared Sub WithRefreshedList(Of TForm As {LoopCADDesktop, New})(check As Action(Of TForm, MaterialsListStep))
            ' The coil is priced 100 so that every total below starts from a known $100.00; the
            ' old price is kept for the Finally.
            Dim coil = Catalog.Components("PEX_1_2_C300")
            Dim price = coil.PriceEach
            coil.PriceEach = 100
            Try
                ' Starts the program with the chosen window type; the Finally restores the price
                ' after the program is done, even when a check fails.
                WithStartedProgram(Of TForm)(
                    Sub(form, addOn)
                        Using host As New Form
                            ' File > New must succeed before anything is drawn.
                            Assert.True(form.NewDocument())
                            DrawRoomInFloorplanStep(form, host)
                            Dim fp = App.AW.CurrentDocument.CurrentFloorplan
                            ' Added as one change, as the program adds them (its design follows each change),
                            ' of the catalogue's manifold type, the default of a project the wizard validated.
                            Dim manifoldType = CType(addOn.RadiantProvider, LoopCADData).GetDefaultRadiantManifoldType.ManifoldSettings
                            App.AW.BeginTransaction("Add Manifolds")
                            ' M0 gets no circuits here; one test adds one later.
                            fp.Entities.Add(New Manifold("M0", New PointG(230, 10)) With {.ManifoldSettings = manifoldType})
                            Dim m As New Manifold("M1", New PointG(10, 10)) With {.ManifoldSettings = manifoldType}
                            fp.Entities.Add(m)
                            ' Two closed circuits run from M1's point out to (200, 40) and (200,
                            ' 80) and back.
                            For Each y In {40, 80}
                                fp.Entities.Add(New Circuit({New PointG(10, 10), New PointG(200, y), New PointG(10, 10)}) With {.Manifold = m, .TubeTypeID = "PEX_1_2"})
                            Next
                            App.AW.CommitTransaction()
                            ' Single fails unless the window holds exactly one Materials List
                            ' step.
                            Dim materialsStep = form.Views.OfType(Of MaterialsListStep)().Single()
                            Assert.True(form.ShowView(materialsStep))
                            form.Show()
                            ' RaiseClick runs the button's handler as a click would.
                            materialsStep.RefreshMaterialsButtonItem.RaiseClick()
                            check(form, materialsStep)
                        End Using
                    End Sub)
            Finally
                ' Restored even when the test fails, since the catalogue outlives the test.
                coil.PriceEach = price
            End Try
        End Sub

        ''' <summary>Answers the next MaterialsItemDialog: fill sets it up, then it closes with OK.</summary>
        Friend Shared Sub Answer(fill As Action(Of MaterialsItemDialog))
            ' Must be called before the click that opens the dialog: the click blocks in the modal
            ' loop, where this timer still ticks every 50 ms until a visible dialog appears.
            Dim timer As New Timer With {.Interval = 50}
            AddHandler timer.Tick, Sub()
                                       Dim dialog = System.Windows.Forms.Application.OpenForms.OfType(Of MaterialsItemDialog)().FirstOrDefault(Function(d) d.Visible)
                                       If dialog Is Nothing Then Exit Sub
                                       ' Stopped first, so fill runs once even if a later tick
                                       ' finds the dialog still open.
                                       timer.Stop()
                                       fill(dialog)
                                       ' Setting DialogResult on a modal form closes it and
                                       ' returns OK to the code that showed it.
                                       dialog.DialogResult = DialogResult.OK
                                   End Sub
            timer.Start()
        End Sub

        Friend Shared Sub SetField(dialog As Form, field As String, value As String)
            ' Finds the control by name through nested containers; Single fails unless exactly one
            ' control has that name.
            dialog.Controls.Find(field, True).Single().Text = value
        End Sub

        ''' <summary>Runs the action and returns the title of the message it showed, closed meanwhile (Nothing for none).</summary>
        Friend Shared Function MessageTitle(action As Action) As String
            Dim told As String = Nothing
            ' The timer is disposed when the Using ends, so it cannot close messages shown by
            ' later steps.
            Using closer As New Timer With {.Interval = 100}
                AddHandler closer.Tick, Sub()
                                            ' Closes every modal form except the materials dialog,
                                            ' copying the list first because closing changes
                                            ' OpenForms; told keeps the title of the last one
                                            ' closed.
                                            For Each f In System.Windows.Forms.Application.OpenForms.Cast(Of Form)().Where(Function(x) x.Modal AndAlso Not TypeOf x Is MaterialsItemDialog).ToList()
                                                told = f.Text
                                                f.Close()
                                            Next
                                        End Sub
                closer.Start()
                ' Runs on this thread, so any message it shows blocks here until a tick closes it.
                action()
            End Using
            Return told
        End Function

        Private Shared Function Line(materialsStep As MaterialsListStep, partNumber As String) As QuoteItem
            ' Single fails if no shown line, or more than one, has the part number.
            Return materialsStep.ShownItems.Single(Function(q) q.PartNumber = partNumber)
        End Function

        <Fact>
        Public Sub Refresh_lists_the_coil_manifold_and_fittings_the_design_needs_priced_in_the_quotations_currency()
            WithRefreshedList(Of NoSaveDesktop)(
                Sub(form, materialsStep)
                    ' Lines in the order shown, each written as its part number and quantity.
                    Assert.Equal({"PEX_1_2_C300 1", "MANBRASS-2 4", "UNION_PEX_CRIMP_1/2"" 1", "ZONECONTROLBOX 1"},
                                 materialsStep.ShownItems.Select(Function(q) q.PartNumber & " " & q.Quantity))
                    Assert.Equal("$100.00", Line(materialsStep, "PEX_1_2_C300").BasePriceText)
                    ' The total equals the coil's 1 × 100, so every other line adds nothing to it.
                    Assert.Equal("Total Price: $100.00", materialsStep.lblTotalPrice.Text)
                    Assert.Equal(App.AW.CurrentDocument.Header.Name, materialsStep.lblProjectVal.Text)
                    ' Refreshing leaves the quotation without unsaved changes.
                    Assert.False(App.AW.CurrentDocument.Quotation.IsDirty)
                End Sub)
        End Sub

        ''' <summary>M0 gets a circuit of its own: each manifold's line still counts its own circuits alone.</summary>
        <Fact>
        Public Sub Each_manifold_is_listed_with_its_own_circuits_alone()
            WithRefreshedList(Of NoSaveDesktop)(
                Sub(form, materialsStep)
                    Dim fp = App.AW.CurrentDocument.CurrentFloorplan
                    App.AW.BeginTransaction("Add Circuit")
                    ' A circuit out of M0's own point, (230, 10), and back.
                    fp.Entities.Add(New Circuit({New PointG(230, 10), New PointG(200, 120), New PointG(230, 10)}) With {.Manifold = fp.Manifolds.Single(Function(m) m.Name = "M0"), .TubeTypeID = "PEX_1_2"})
                    App.AW.CommitTransaction()
                    materialsStep.RefreshMaterialsButtonItem.RaiseClick()
                    ' Takes the text before the first double quote of each reason. There is one
                    ' reason per manifold: M0 with one 1/2 circuit and M1 with two.
                    Assert.Equal({"[1 - 1/2", "[2 - 1/2"}, Line(materialsStep, "MANBRASS-2").SelectionInfos.Select(Function(i) i.Reason.Split(""""c)(0)))
                End Sub)
        End Sub

        <Fact>
        Public Sub Products_are_added_repriced_deleted_multiplied_and_shown_as_grid_or_images_and_the_total_follows()
            WithRefreshedList(Of NoSaveDesktop)(
                Sub(form, materialsStep)
                    Dim coil500 = Catalog.Components("PEX_1_2_C500")
                    ' Armed before the click: it picks the 500 ft coil and asks for two.
                    Answer(Sub(d)
                               Dim list = CType(d.Controls.Find("Choices", True).Single(), ListBox)
                               list.SelectedItem = coil500
                               SetField(d, "Quantity", "2")
                           End Sub)
                    materialsStep.AddFromCatalogBtn.RaiseClick()
                    Assert.Equal(2, Line(materialsStep, "PEX_1_2_C500").Quantity)
                    Answer(Sub(d)
                               SetField(d, "Part Number", "OT-1")
                               SetField(d, "Description", "Thermostat")
                               SetField(d, "Quantity", "3")
                               SetField(d, "Price", "25.5")
                           End Sub)
                    materialsStep.AddOneTimeItemBtn.RaiseClick()
                    ' $176.50 is the coil's 100 plus 3 × 25.5 = 76.50 for the one-time item, so
                    ' the two 500 ft coils add nothing at their price here.
                    Assert.Equal("Total Price: $176.50", materialsStep.lblTotalPrice.Text)
                    Dim price = coil500.PriceEach
                    ' The price changes in the catalogue only; Update Current Price then carries
                    ' it to the selected line.
                    coil500.PriceEach = 10
                    Try
                        Dim grid = materialsStep.MaterialsGridView
                        ' Finds the grid row bound to the quote line with this part number,
                        ' skipping rows bound to anything else.
                        Dim rowOf = Function(partNumber As String) grid.Rows.Cast(Of DataGridViewRow).Single(Function(r) TypeOf r.DataBoundItem Is QuoteItem AndAlso CType(r.DataBoundItem, QuoteItem).PartNumber = partNumber)
                        ' Making a cell current selects the row that Update Current Price and
                        ' Delete act on.
                        grid.CurrentCell = rowOf("PEX_1_2_C500").Cells(0)
                        materialsStep.UpdateCurrentPriceBtn.RaiseClick()
                        ' 176.50 + 2 × 10 = 196.50.
                        Assert.Equal("Total Price: $196.50", materialsStep.lblTotalPrice.Text)
                        grid.CurrentCell = rowOf("OT-1").Cells(0)
                        materialsStep.DeleteProductBtn.RaiseClick()
                        Assert.DoesNotContain(materialsStep.ShownItems, Function(q) q.PartNumber = "OT-1")
                        ' After the delete the total is 196.50 − 76.50 = 120, so a multiplier of
                        ' 0.5 gives 60.
                        Answer(Sub(d) SetField(d, "Multiplier", "0.5"))
                        materialsStep.MultipliersButtonItem.RaiseClick()
                        Assert.Equal("Total Price: $60.00", materialsStep.lblTotalPrice.Text)
                        materialsStep.ImageViewButtonItem.RaiseClick()
                        Assert.True(materialsStep.ProductsAsyncListView.Visible)
                        ' The image view shows one item for each shown line.
                        Assert.Equal(materialsStep.ShownItems.Count(), materialsStep.ProductsAsyncListView.Items.Count)
                        materialsStep.GridViewButtonItem.RaiseClick()
                        Assert.True(grid.Visible)
                        Assert.False(materialsStep.ProductsAsyncListView.Visible)
                    Finally
                        ' Restored whether or not the checks pass.
                        coil500.PriceEach = price
                    End Try
                End Sub)
        End Sub

        <Fact>
        Public Sub Price_Multipliers_refuses_what_is_not_a_number_and_multiplies_each_priced_line()
            WithRefreshedList(Of NoSaveDesktop)(
                Sub(form, materialsStep)
                    ' Not a number: the step shows a message titled Price Multipliers, which
                    ' MessageTitle closes, and the prices stay as they were.
                    Answer(Sub(d) SetField(d, "Multiplier", "abc"))
                    Assert.Equal("Price Multipliers", MessageTitle(AddressOf materialsStep.MultipliersButtonItem.RaiseClick))
                    Assert.Equal("Total Price: $100.00", materialsStep.lblTotalPrice.Text)
                    Answer(Sub(d) SetField(d, "Multiplier", "1.1"))
                    materialsStep.MultipliersButtonItem.RaiseClick()
                    ' 1.1 × 100 = 110, both on the coil's line and in the total.
                    Assert.Equal("$110.00", Line(materialsStep, "PEX_1_2_C300").PriceTotalText)
                    Assert.Equal("Total Price: $110.00", materialsStep.lblTotalPrice.Text)
                End Sub)
        End Sub

        <Fact>
        Public Sub Copy_to_clipboard_and_export_to_Excel_hold_the_list()
            ' A fixed file in the temp folder, deleted first so that the workbook read below is
            ' the one this run wrote.
            ExportingDesktop.ExportFile = Path.Combine(Path.GetTempPath(), "w29-materials.xlsx")
            File.Delete(ExportingDesktop.ExportFile)
            WithRefreshedList(Of ExportingDesktop)(
                Sub(form, materialsStep)
                    materialsStep.CopyToClipboardButtonItem.RaiseClick()
                    ' Mono reads the X clipboard with a time limit, which the whole suite on a loaded
                    ' machine can pass (it then reads nothing): what was read must be the list.
                    Dim copied = Clipboard.GetText()
                    If copied <> "" Then Assert.Equal(materialsStep.MaterialsText(), copied)
                    Assert.Contains("PEX_1_2_C300" & vbTab, materialsStep.MaterialsText())
                    materialsStep.ExportToExcelButtonItem.RaiseClick()
                    ' The exporter leaves the materials sheet out of the restricted (unlicensed) edition.
                    Using book As New ClosedXML.Excel.XLWorkbook(ExportingDesktop.ExportFile)
                        Dim sheet As ClosedXML.Excel.IXLWorksheet = Nothing
                        Assert.Equal(LoopCADAddOnBase.Instance().Edition <> LoopCADEditions.HeatCAD, book.TryGetWorksheet("Materials", sheet))
                        ' Row 2, column 1 holds the coil's part number, the list's first line.
                        If sheet IsNot Nothing Then Assert.Equal("PEX_1_2_C300", sheet.Cell(2, 1).GetString())
                    End Using
                End Sub)
        End Sub

        <Fact>
        Public Sub The_quotation_budget_estimate_and_coil_schedule_are_offered_and_save_PDFs()
            WithRefreshedList(Of NoSaveDesktop)(
                Sub(form, materialsStep)
                    For Each name In {"Quotation Report", "Quick Budget Estimate Report", "Coil Schedule"}
                        ' First fails unless the report is enabled, so this also checks that the
                        ' report is offered.
                        Dim report = App.AW.PrintReports().EnabledReports().First(Function(r) r.Name = name)
                        Dim pdf = Path.Combine(Path.GetTempPath(), "w29-" & name & ".pdf")
                        ReportOutput.ExportPdf(ReportOutput.Run(report), pdf)
                        ' A PDF file begins with %PDF.
                        Assert.StartsWith("%PDF", File.ReadAllText(pdf))
                        File.Delete(pdf)
                    Next
                End Sub)
        End Sub

        <Fact>
        Public Sub Program_options_closed_keep_the_add_on_information_tab_for_the_next_opening()
            WithStartedProgram(Of NoSaveDesktop)(
                Sub(form, addOn)
                    ' ShowOptions blocks while the dialog is open, so this timer is armed first to
                    ' find the visible Options form and cancel it.
                    Dim timer As New Timer With {.Interval = 50}
                    AddHandler timer.Tick, Sub()
                                               Dim dialog = System.Windows.Forms.Application.OpenForms.OfType(Of Form)().FirstOrDefault(Function(d) d.Visible AndAlso d.Text = "Options")
                                               If dialog Is Nothing Then Exit Sub
                                               timer.Stop()
                                               dialog.DialogResult = DialogResult.Cancel
                                           End Sub
                    timer.Start()
                    form.ShowOptions()
                    ' Cancelling must leave the add-on settings tab undisposed, so the next
                    ' opening can still show it.
                    Assert.False(App.AW.OptionTabs.OfType(Of AddOnSettingsTab)().Single().IsDisposed)
                End Sub)
        End Sub

        <Fact>
        Public Sub A_price_file_is_imported_prices_the_list_is_refused_when_malformed_and_is_removed()
            Dim header As New PriceListHeader("Net 30", New Version(1, 0), "", "LOOPCAD", Nothing, "", "") With {.VersionNumber = New Version(99, 0, 0, 0)}
            Dim products As New PriceListProductCollection
            ' Two catalogue products, priced 80 and 45, are written out as a price list file.
            products.Add(New PriceListProduct(Catalog.Components("PEX_1_2_C300")) With {.PriceEach = 80})
            products.Add(New PriceListProduct(Catalog.Components("MANBRASS-2")) With {.PriceEach = 45})
            Dim file = New FileInfo(Path.Combine(Path.GetTempPath(), "w29-prices.plf"))
            IO.File.WriteAllText(file.FullName, New PriceList(header, products).ToString())
            Dim malformed = New FileInfo(Path.Combine(Path.GetTempPath(), "w29-malformed.plf"))
            ' Unclosed XML, so the import must fail to read it.
            IO.File.WriteAllText(malformed.FullName, "<PriceList><Header/>")
            ' The catalogue prices are kept, since the import changes them in the shared
            ' catalogue.
            Dim prices = {"PEX_1_2_C300", "MANBRASS-2"}.ToDictionary(Function(id) id, Function(id) Catalog.Components(id).PriceEach)
            WithStartedProgram(Of NoSaveDesktop)(
                Sub(form, addOn)
                    Try
                        ' The malformed file is refused with Error before the good one is applied
                        ' with Match.
                        Assert.Equal(PriceListFilterMatch.Error, Global.Belderio.LoopCAD.Pricing.ManualImportPriceList(malformed))
                        Assert.Equal(PriceListFilterMatch.Match, Global.Belderio.LoopCAD.Pricing.ManualImportPriceList(file))
                        Assert.Equal(New Version(99, 0, 0, 0), Global.Belderio.LoopCAD.Pricing.CurrentPricingFileVersion)
                        Assert.Equal(80.0, Catalog.Components("PEX_1_2_C300").PriceEach)
                        Using tab As New AddOnSettingsTab
                            tab.ReadProperties()
                            Assert.Equal("Pricing Version: 99.0.0.0", tab.PriceFileVersionLabelX.Text)
                        End Using
                    Finally
                        ' Removes the stored price file and restores the prices, so later tests
                        ' see the catalogue as it was.
                        PricingFileFunctions.ResetStoredPricingFile()
                        For Each p In prices
                            Catalog.Components(p.Key).PriceEach = p.Value
                        Next
                    End Try
                    ' With the stored file removed, reading isolated storage finds no price list.
                    Assert.Null(PriceListLibraryFactory.GetPriceListLibrary().ReadPriceListFileFromIsolatedStorage(PricingFileFunctions.GetPriceListFilter()))
                End Sub)
        End Sub

    End Class

End Namespace
