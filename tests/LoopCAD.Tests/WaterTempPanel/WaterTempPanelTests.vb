Imports System.Reflection
Imports Belderio.CAD.Document
Imports Belderio.LoopCAD
Imports Belderio.Units
Imports LoopCAD.Tests.RadiantRun

Namespace WaterTempPanel

    ''' <summary>System Design's Water Temperature panel follows its slider and its box.</summary>
    <Collection("Workspace")>
    Public Class WaterTempPanelTests

        ''' <summary>
        ''' Runs check on the supply's node control and its panel's header, in System Design shown
        ''' after Update on the two-room design.
        ''' </summary>
        Private Shared Sub WithWaterTempPanel(check As Action(Of WaterTempNodeControl, DevComponents.DotNetBar.ExplorerBarGroupItem))
            RadiantRunTests.WithTwoRoomDesign(
                Sub(form, doc)
                    form.Size = New Size(1600, 1000)
                    form.Show()
                    Assert.True(form.ShowView(form.Views.OfType(Of RadiantDesignStep)().First(Function(v) v.GetType() Is GetType(RadiantDesignStep))))
                    Call New UpdateRadiantCalculationsCommand().Execute()
                    Dim palette = Controls(form).OfType(Of WaterTempPalette)().Single()
                    Dim node = Controls(palette).OfType(Of WaterTempNodeControl)().Single(Function(n) n.WaterTemp IsNot Nothing)
                    check(node, palette.ExplorerBar1.Groups.Cast(Of DevComponents.DotNetBar.ExplorerBarGroupItem)().Single(Function(g) g.Tag Is node.WaterTemp))
                End Sub)
        End Sub

        Private Shared Function Controls(c As Control) As IEnumerable(Of Control)
            Return c.Controls.Cast(Of Control)().SelectMany(Function(x) {x}.Concat(Controls(x)))
        End Function

        ''' <summary>The slider moved to 119 °F: the supply's header says so at once.</summary>
        <Fact>
        Public Sub The_supply_header_follows_the_slider()
            WithWaterTempPanel(
                Sub(node, header)
                    Assert.NotEqual(119, node.WaterTempSlider.Value)
                    node.WaterTempSlider.Value = 119
                    Assert.Equal(node.WaterTemp.Name & " 119", header.Text)
                End Sub)
        End Sub

        ''' <summary>
        ''' "abc" typed in the box and Enter: refused, the temperature kept; 100 and Enter: the
        ''' supply, the slider and the header go to 100 °F, as a slider move takes them; then 112
        ''' and Tab in the same box: 112 °F.
        ''' </summary>
        <Fact>
        Public Sub A_temperature_typed_in_the_box_and_entered_applies()
            WithWaterTempPanel(
                Sub(node, header)
                    Dim before = node.WaterTemp.Heating_Temperature
                    Dim box = node.WaterTempInputBox.Controls.OfType(Of TextBox)().Single()
                    box.Focus()
                    For Each typed In {"abc", "100"}
                        box.Text = typed
                        GetType(Control).GetMethod("WndProc", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(box, {Message.Create(box.Handle, &H100, New IntPtr(Keys.Enter), IntPtr.Zero)})
                        If typed = "abc" Then Assert.Equal(before, node.WaterTemp.Heating_Temperature)
                    Next
                    Assert.Equal(100.0, node.WaterTemp.Heating_Temperature.ConvertTo(UnitTemperature.Fahernheit), 6)
                    Assert.Equal(100, node.WaterTempSlider.Value)
                    Assert.Equal(node.WaterTemp.Name & " 100", header.Text)
                    ' 112 and Tab in the box that kept the focus: applies as well.
                    box.Text = "112"
                    box.PreProcessMessage(Message.Create(box.Handle, &H100, New IntPtr(Keys.Tab), IntPtr.Zero))
                    Assert.Equal(node.WaterTemp.Name & " 112", header.Text)
                End Sub)
        End Sub

    End Class

End Namespace
