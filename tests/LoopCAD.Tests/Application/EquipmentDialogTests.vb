' Checks that the equipment dialog writes its grid rows back to the quotation's equipment list. An
' edited row keeps the same EquipmentSelectionData object and its data pairs, and a row whose name
' is only blanks is dropped. A new row is appended, and applying marks the quotation dirty.
Imports Belderio.CAD.Application
Imports Belderio.Quotation

Namespace Application

    <Collection("Workspace")>
    Public Class EquipmentDialogTests

        <Fact>
        Public Sub Rows_become_the_quotations_equipment_keeping_each_pieces_data()
            Dim aw = ApplicationWorkspaceClass.Instance()
            aw.LoadMainAddon(New TestAddOn)
            Dim doc = aw.NewDocument()
            Dim boiler As New EquipmentSelectionData With {.Name = "Boiler", .EquipType = "Heat source"}
            boiler.Data.Add(New EquipmentSelectionKeyValuePair("Output", "80 MBH"))
            doc.Quotation.EquipmentList.Add(boiler)
            doc.Quotation.EquipmentList.Add(New EquipmentSelectionData With {.Name = "Pump"})
            Using dialog As New EquipmentSelectionReportFieldDialog
                ' The grid's empty new row is not counted, leaving the two list entries.
                Assert.Equal(2, dialog.Grid.Rows.Cast(Of DataGridViewRow).Count(Function(r) Not r.IsNewRow))
                dialog.Grid.Rows(0).Cells(0).Value = "Main Boiler"
                dialog.Grid.Rows(1).Cells(0).Value = "  "
                dialog.Grid.Rows.Add("Tank", "Storage")
                dialog.ApplyRows()
            End Using
            Assert.Equal({"Main Boiler", "Tank"}, doc.Quotation.EquipmentList.Select(Function(p) p.Name))
            Assert.Same(boiler, doc.Quotation.EquipmentList(0))
            Assert.Equal("80 MBH", doc.Quotation.EquipmentList(0).Data(0).Value)
            Assert.True(doc.Quotation.IsDirty)
            aw.CloseDocument()
        End Sub

    End Class

End Namespace
