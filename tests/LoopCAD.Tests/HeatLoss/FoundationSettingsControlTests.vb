' Checks that both foundation settings controls hand back copies of the settings they were
' initialized with, of the same kind and with the same values. The CSA 2012 control is given a
' slab and must also raise its reset-link event during Initialize. The legacy control takes a slab
' and a basement together and keeps each one's table name in its copy.
Imports Belderio.Units
Imports Belderio.HeatLoss.CSA2012.Basements

Namespace HeatLoss

    ''' <summary>The foundation settings controls edit copies of the kind they are given.</summary>
    Public Class FoundationSettingsControlTests

        <Fact>
        Public Sub ControlsEditCopiesOfTheirKind()
            Dim slab As New CSASlabSettings With {.Description = "Edge R-10", .EdgeInsulation = 1.76 * UnitRValue.RSI}
            Using c As New Belderio.Heatloss.UI.CSA2012.CSA2012FoundationSettingsControl
                Dim asked As Boolean
                ' The flag records that Initialize raised IsResetLinkVisible at least once.
                AddHandler c.IsResetLinkVisible, Sub(e) asked = True
                c.Initialize(slab, New MeasureInputTemplate(Of UnitRValue)(UnitRValue.RSI, "0.00"), New MeasureInputTemplate(Of UnitLength)(UnitLength.Meters, "0.00"))
                ' The host casts the result back to the slab kind; it must not share the original.
                Assert.IsType(Of CSASlabSettings)(c.FoundationSettings)
                ' NotSame together with AreSettingsEqual means a separate object holding equal
                ' values.
                Assert.NotSame(slab, c.FoundationSettings)
                Assert.True(CSAFoundationSettings.AreSettingsEqual(slab, c.FoundationSettings))
                Assert.True(asked)
            End Using

            Dim basement As New Belderio.HeatLoss.CSA.CSABasement With {.BasementTable = Belderio.HeatLoss.CSA.CSABasementTable.FromName("8D")}
            Using c As New Belderio.Heatloss.UI.CSALegacyFoundationSettingsControl
                ' The default CSASlab comes in with table 9A and the basement with 8D, and both
                ' copies keep them.
                c.Initialize(New Belderio.HeatLoss.CSA.CSASlab, basement, New MeasureInputTemplate(Of UnitRValue)(UnitRValue.R, "0.0"), True, True)
                Assert.NotSame(basement, c.CSABasementSettings)
                Assert.Equal("8D", c.CSABasementSettings.BasementTable.TableName)
                Assert.Equal("9A", c.CSASlabSettings.SlabTable.TableName)
            End Using
        End Sub
    End Class
End Namespace
