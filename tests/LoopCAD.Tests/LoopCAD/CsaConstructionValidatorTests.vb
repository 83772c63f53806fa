' Runs the CSA converters on a project's construction defaults and on the doors of a wall.
' AshraeDoor builds a new R5 steel door with an ASHRAE source on each call, so the tests never
' share one. The first test expects the window and skylight defaults to become glazing
' constructions on every run, while the ASHRAE door default is replaced by a CSA door of the same
' R-value only once cooling is on. The second applies the same rule to each door in a wall, and a
' door already from a CSA source keeps its construction.
Imports Belderio.CAD.Document
Imports Belderio.CAD.Document.DrawingEntities
Imports Belderio.CAD.Geometry
Imports Belderio.HeatLoss
Imports Belderio.LoopCAD
Imports Belderio.Units

Namespace LoopCAD

    ''' <summary>The CSA checks turn default glazing into glazing constructions and ASHRAE doors into CSA doors when the project has cooling.</summary>
    Public Class CsaConstructionValidatorTests

        Private Shared Function AshraeDoor() As BuildingConstruction
            Return New BuildingConstruction("Steel door", 5.0 * UnitRValue.R) With {.Source = "ASHRAE 2017"}
        End Function

        <Fact>
        Public Sub Defaults_GlazingIsMadeGlazing_AndTheAshraeDoorOnlyWithCooling()
            Dim doc As New CADDocument
            doc.ConstructionDefaults.Door = AshraeDoor()
            Dim validator As ConstructionDefaultsValidatorAndConverter = New CsaConstructionDefaultsValidatorAndConverterImp

            validator.ValidateAndConvertProjectConstructionDefaults(doc)
            Assert.IsAssignableFrom(Of IGlazingConstruction)(doc.ConstructionDefaults.Window)
            ' The converted default window is expected to have R 2.0 and no cooling data.
            Assert.Equal(2.0, doc.ConstructionDefaults.Window.Rv.ConvertTo(UnitRValue.R), 6)
            Assert.False(doc.ConstructionDefaults.Window.HasCoolingData)
            Assert.IsAssignableFrom(Of IGlazingConstruction)(doc.ConstructionDefaults.Skylight)
            ' With cooling off, the door default keeps its ASHRAE source.
            Assert.Equal("ASHRAE 2017", doc.ConstructionDefaults.Door.Source)

            doc.RadiantDesignDefaults.IsCoolingEnabled = True
            validator.ValidateAndConvertProjectConstructionDefaults(doc)
            Assert.Equal(Global.Belderio.HeatLoss.CSA2012.CSA2012Data.Source, doc.ConstructionDefaults.Door.Source)
            ' The CSA replacement keeps the door's R-value of 5.0.
            Assert.Equal(5.0, doc.ConstructionDefaults.Door.Rv.ConvertTo(UnitRValue.R), 6)
        End Sub

        <Fact>
        Public Sub Doors_OnlyAshraeDoorsAreReplaced_AndOnlyWithCooling()
            Dim fp = New CADDocument().Floorplans.CreateFloorplan("Main")
            Dim wall As New Wall(New Vector(0, 0, 10, 0))
            fp.Entities.Add(wall)
            Dim ashrae = AshraeDoor()
            Dim csa As New BuildingConstruction("Wood door", 2.5 * UnitRValue.R) With {.Source = "CSA F280-12"}
            Dim first As New Door(wall, 3.0 * UnitLength.Feet, 7.0 * UnitLength.Feet) With {.Construction = ashrae}
            Dim second As New Door(wall, 3.0 * UnitLength.Feet, 7.0 * UnitLength.Feet) With {.Construction = csa}
            fp.Entities.Add(first)
            fp.Entities.Add(second)
            Dim validator As DoorValidatorAndConverter = New CsaDoorValidatorAndConverterImp

            ' The second argument plays the part of the project's cooling setting; with False the
            ' ASHRAE door is left alone.
            validator.ValidateAndConvertAllDoorsInWall(wall, False)
            Assert.Same(ashrae, first.Construction)

            validator.ValidateAndConvertAllDoorsInWall(wall, True)
            ' Conversion assigns a new construction and leaves the original object's ASHRAE source
            ' unchanged.
            Assert.NotSame(ashrae, first.Construction)
            Assert.Equal(Global.Belderio.HeatLoss.CSA2012.CSA2012Data.Source, first.Construction.Source)
            Assert.Equal(5.0, first.Construction.Rv.ConvertTo(UnitRValue.R), 6)
            Assert.Equal("ASHRAE 2017", ashrae.Source)
            ' The door that was already CSA F280-12 keeps the very same object.
            Assert.Same(csa, second.Construction)
        End Sub

    End Class

End Namespace
