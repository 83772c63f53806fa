' Builds radiant models by hand and by conversion from CAD documents, then checks heating totals,
' the spread of manifold supply temperatures and how water supplies are matched to manifolds. The
' first test wires the floorplan, room, circuit, tubing area, manifolds and supplies itself,
' setting both sides of each link. The other two go through
' RadiantModelConverter.ConvertToRadiantModel, one on a spreadsheet document and one on a new
' drawing inside a started program.
Imports Belderio.Radiant
Imports Belderio.Radiant.RadiantModel
Imports Belderio.Units

Namespace Radiant

    ''' <summary>The radiant model's heating totals and supply choices.</summary>
    Public Class RadiantModelTests

        <Fact>
        Public Sub CircuitTotalsAndWaterSupplyChoice()
            Dim sys As New RadiantModelHVACSystem
            Dim fp As RadiantFloorplan = sys.Floorplans.AddNew("Main")
            Dim room As RadiantRoom = fp.Rooms.AddNew("Kitchen", Nothing)
            room.HeatingDesignTemperature = 21 * UnitTemperature.Celcius
            Dim circuit As RadiantCircuit = fp.Circuits.Add("1-1", Nothing)
            ' The area names its room and circuit, but the circuit lists it only after the
            ' TubingAreas.Add below.
            Dim area As New RadiantTubingArea With {.Area = 10 * UnitArea.Meters2, .Room = room, .Circuit = circuit}
            area.Heating.RequiredUnitOutput = 50 * UnitPowerFlux.Watts_Per_m2
            area.Heating.ActualUnitOutput = 45 * UnitPowerFlux.Watts_Per_m2
            area.Heating.Backloss = 20 * UnitPower.Watts
            circuit.TubingAreas.Add(area)
            ' Required 500 W + 20 W back loss; given 450 W + 20 W; lowest return is the room's 21 °C.
            Assert.Equal(520.0, circuit.TubingAreas.Heating.TotalRequiredPower.ConvertTo(UnitPower.Watts), 6)
            Assert.Equal(470.0, circuit.TubingAreas.Heating.TotalActualPower.ConvertTo(UnitPower.Watts), 6)
            Assert.Equal(21.0, circuit.Heating.TemperatureOut_LowestAvailable.ConvertTo(UnitTemperature.Celcius), 6)

            Dim m1 As New RadiantManifold(Nothing, "M1")
            Dim m2 As New RadiantManifold(Nothing, "M2")
            m1.Circuits.Add(circuit)
            ' Both the list entry and the circuit's Manifold back-reference are set; the circuit's
            ' supply temperature below is read through this link.
            circuit.Manifold = m1
            ' M2's circuit is a bare placeholder, and only M2's required supply temperature is
            ' used.
            m2.Circuits.Add(New RadiantCircuit("2-1", Nothing))
            m1.Heating.SupplyTempRequired = 35 * UnitTemperature.Celcius
            m2.Heating.SupplyTempRequired = 45 * UnitTemperature.Celcius
            sys.Manifolds.Add(m1)
            sys.Manifolds.Add(m2)
            ' TemperatureRange is the spread of required supply temperatures: 45 − 35 = 10 K.
            Assert.Equal(10.0, sys.Manifolds.Heating.TemperatureRange.ConvertTo(UnitTemperatureDiff.Kelvin), 6)

            ' The coolest supply that is warm enough feeds a manifold.
            Dim low As New RadiantWaterSupply With {.Name = "Low"}
            low.Heating.IsUserTemp = True
            low.Heating.Temperature = 40 * UnitTemperature.Celcius
            Dim high As New RadiantWaterSupply With {.Name = "High"}
            high.Heating.IsUserTemp = True
            high.Heating.Temperature = 50 * UnitTemperature.Celcius
            ' High is added first, so picking Low for M1 depends on temperature, not list order.
            sys.WaterSupplyTemperatures.Add(high)
            sys.WaterSupplyTemperatures.Add(low)
            ' M1 needs 35 °C, which both supplies meet, and 40 °C is the coolest of them; M2 needs
            ' 45 °C, which only 50 °C meets.
            Assert.Same(low, sys.WaterSupplyTemperatures.Heating.FindWaterTempForManifold(m1))
            Assert.Same(high, sys.WaterSupplyTemperatures.Heating.FindWaterTempForManifold(m2))

            ' A supply not set by the user runs at the highest temperature its manifolds need.
            Dim auto As New RadiantWaterSupply
            auto.Manifolds.Add(m1)
            auto.Manifolds.Add(m2)
            ' Only M1 points back to auto, which is enough for the circuit on M1 to read the
            ' supply temperature.
            m1.WaterTemperatureSupply = auto
            ' Auto runs at the highest need of its manifolds, M2's 45 °C, not at M1's own 35 °C.
            Assert.Equal(45.0, circuit.Heating.SupplyTemperature.ConvertTo(UnitTemperature.Celcius), 6)
            circuit.Heating.TemperatureOut = 38 * UnitTemperature.Celcius
            ' DeltaT_Actual is supply minus return: 45 − 38 = 7 K.
            Assert.Equal(7.0, circuit.Heating.DeltaT_Actual.ConvertTo(UnitTemperatureDiff.Kelvin), 6)
        End Sub

        ''' <summary>
        ''' A spreadsheet project whose two floorplans each hold a radiant area on manifold 1, fed by
        ''' one water temperature: the model holds that supply once, feeding both floorplans' manifolds.
        ''' </summary>
        <Fact>
        Public Sub OneWaterTemperatureOnTwoFloorplansIsOneSupply()
            Dim doc As New Belderio.CAD.Document.CADDocument With {.DocumentType = Belderio.CAD.Document.DocumentType.Spreadsheet}
            doc.DesignSettings.DesignLocation = New Belderio.HeatLoss.DesignLocation
            ' The manifold record below links to this water temperature through its WaterTempID.
            Dim water As New Belderio.CAD.Document.QuickDesignWaterTemp(doc) With {.Temperature = 110 * UnitTemperature.Fahernheit}
            doc.QuickDesignSettings.WaterTemps.Add(water)
            doc.QuickDesignSettings.Manifolds.Add(New Belderio.CAD.Document.QuickDesignManifold(doc) With {.ManifoldID = "1", .WaterTempID = water.WaterTempID})
            Dim zone As New Belderio.CAD.Document.Zone("Zone 1")
            ' Both areas share the same zone object and differ only in floorplan.
            For Each name In {"Main", "Basement"}
                Dim area As New Belderio.CAD.Document.QuickDesignArea With {.IsHeated = True, .HeatingType = Belderio.HeatLoss.HeatingType.Radiant, .Zone = zone}
                doc.Floorplans.CreateFloorplan(name).Entities.Add(area)
                area.FloorHeatingPanel.ManifoldID = "1"
            Next
            Dim sys = Belderio.LoopCAD.RadiantModelConverter.ConvertToRadiantModel(doc, Nothing)
            ' Assert.Single fails if the converter makes one supply per floorplan instead of
            ' merging them.
            Assert.Equal(2, Assert.Single(sys.WaterSupplyTemperatures).Manifolds.Count)
        End Sub

        ''' <summary>
        ''' A quick design room joined to a manifold that no water temperature feeds yet: the model
        ''' holds the room, and leaves that manifold out with its circuits, as the materials list does.
        ''' </summary>
        <Fact>
        Public Sub AQuickDesignRoomWhoseManifoldHasNoWaterTemperatureIsConverted()
            ' WithStartedProgram runs the body inside a started program whose desktop does not
            ' save, so the application has a current document to work on.
            Global.LoopCAD.Tests.LoopCAD.WithStartedProgram(Of Global.LoopCAD.Tests.LoopCAD.NoSaveDesktop)(
                Sub(form, addOn)
                    Assert.True(form.NewDocument())
                    Dim doc = Belderio.CAD.Application.App.AW.CurrentDocument
                    doc.RadiantQuickDesign = True
                    Dim manifold As New Belderio.CAD.Document.DrawingEntities.Manifold("M1", New Belderio.CAD.Geometry.PointG(0, 0))
                    ' The room reaches M1 only through QuickDesignManifold, and no water
                    ' temperature in the document refers to M1.
                    Dim room As New Belderio.CAD.Document.DrawingEntities.Room("Kitchen", New Belderio.CAD.Geometry.RectangleG(0, 0, 120, 120).Polygon) With {
                        .HeatingType = Belderio.HeatLoss.HeatingType.Radiant, .Zone = New Belderio.CAD.Document.Zone("Zone 1"), .QuickDesignManifold = manifold}
                    doc.CurrentFloorplan.Entities.Add(manifold)
                    doc.CurrentFloorplan.Entities.Add(room)
                    ' One circuit is asked for, so there is a circuit that the converter leaves
                    ' out along with the manifold.
                    room.LayoutSettings.NumCircuits = 1
                    ' Unlike the spreadsheet test, this call passes the add-on's RadiantProvider.
                    Dim sys = Belderio.LoopCAD.RadiantModelConverter.ConvertToRadiantModel(doc, Belderio.LoopCAD.LoopCADAddOnBase.RadiantProvider)
                    Assert.Equal("Kitchen", Assert.Single(Assert.Single(sys.Floorplans).Rooms).Name)
                    Assert.Empty(sys.Manifolds)
                End Sub)
        End Sub

    End Class

End Namespace
