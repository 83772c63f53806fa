Imports System.IO
Imports Belderio.CAD.Application
Imports Belderio.CAD.Document
Imports Belderio.LoopCAD
Imports Belderio.Units
Imports LoopCAD.Tests.RadiantRun

Namespace DesignLoadsAndFlows

    ''' <summary>A worked-out radiant design saved, opened again and updated, as the program runs it.</summary>
    <Collection("Workspace")>
    Public Class SavedDesignTests

        ' Each circuit's flow, supply temperature and temperature drop, and the manifold's load.
        Private Shared Function Results(doc As CADDocument) As String
            Dim fp = doc.Floorplans.First()
            Dim manifold = fp.Manifolds.Single()
            Return String.Join("; ", fp.Circuits.Select(Function(c) c.Name & " " & c.FlowRate.ConvertTo(UnitVolumetricFlowRate.USGPM).ToString("0.000") &
                " gpm, supply " & c.Heating_SupplyTemperature.ConvertTo(UnitTemperature.Fahernheit).ToString("0.0") &
                ", dT " & c.Heating_ActualDeltaT.ConvertTo(UnitTemperatureDiff.Fahernheit).ToString("0.0"))) &
                " | load " & manifold.Heating_TotalLoad.ConvertTo(UnitPower.Btu_per_Hour).ToString("0")
        End Function

        ''' <summary>
        ''' Update, File > Save, Close Project, File > Open and Update again give the circuits the
        ''' same flows and the manifold the same load and water temperature.
        ''' </summary>
        <Fact>
        Public Sub A_saved_design_opened_and_updated_keeps_its_flows_loads_and_temperatures()
            Dim file = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString("N") & ".htg")
            Try
                RadiantRunTests.WithTwoRoomDesign(
                    Sub(form, doc)
                        Call New UpdateRadiantCalculationsCommand().Execute()
                        Dim before = Results(doc)
                        Assert.True(doc.Floorplans.First().Manifolds.Single().Heating_TotalLoad.RawValue > 0, before)
                        doc.Save(file)
                        Assert.True(form.CloseDocument())
                        Assert.True(form.OpenDocument(file))
                        Call New UpdateRadiantCalculationsCommand().Execute()
                        Assert.Equal(before, Results(App.AW.CurrentDocument))
                    End Sub)
            Finally
                IO.File.Delete(file)
            End Try
        End Sub

    End Class

End Namespace
