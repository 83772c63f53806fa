' Shows the current document's radiant zones as a grid tree, with one top-level node per zone and
' one child row per room, comparing each room's required unit load with its panel output for
' heating and, when any water supply has cooling enabled, for cooling. ShowStep calls
' SetupZonePanel, which rebuilds columns and nodes, tags each zone node with its Zone and each
' room node with its Room, and ends by calling RefreshView to fill in the numbers. RefreshView
' reads values back from those tags and, if a room has moved to another zone, rebuilds the tree
' first. Row cells are addressed by index, so SetupZonePanel's cell order and RefreshView's
' indexes must stay in step.
Imports DevComponents.AdvTree
Imports Belderio.CAD.Application
Imports Belderio.CAD.Document
Imports Belderio.CAD.Document.DrawingEntities
Imports Belderio.Units

Public Class ZoneGridView
    Implements IViewInterface

    Private entityPropertyControl As IEntityPropertyControl

    Public Sub HideStep() Implements IViewInterface.HideStep
        Visible = False
    End Sub

    ''' <summary>
    ''' No icon is supplied for this view.
    ''' </summary>
    Private ReadOnly Property Image As Image Implements IViewInterface.Image
        Get
            Return Nothing
        End Get
    End Property

    ''' <summary>
    ''' The tree is rebuilt on every show, so zones, rooms and the cooling columns reflect the
    ''' document as it is at that moment.
    ''' </summary>
    Public Sub ShowStep() Implements IViewInterface.ShowStep
        SetupZonePanel()
        Visible = True
    End Sub

    Private ReadOnly Property Title As String Implements IViewInterface.Title
        Get
            Return "Radiant Zones"
        End Get
    End Property

    ''' <summary>
    ''' The view has nothing to check before leaving, so the step always validates.
    ''' </summary>
    Public Function ValidateStep() As Boolean Implements IViewInterface.ValidateStep
        Return True
    End Function
    Private ReadOnly Property Control As Control Implements IViewInterface.Control
        Get
            Return Me
        End Get
    End Property

    Public Sub LeaveStep() Implements IViewInterface.LeaveStep

    End Sub

    ''' <summary>
    ''' A new empty collection is returned on each read, so the view contributes no tool palettes.
    ''' </summary>
    Private ReadOnly Property ToolPalettes As ToolPaletteCollection Implements IViewInterface.ToolPalettes
        Get
            Return New ToolPaletteCollection()
        End Get
    End Property

    ''' <summary>
    ''' Removes the direct children of a node whose Tag is Nothing. The children are first copied
    ''' into a separate collection so that the removals happen outside the loop over node.Nodes,
    ''' which they change.
    ''' </summary>
    Private Sub CleanupTree(node As Node)
        Dim ncol As New NodeCollection

        For Each n As Node In node.Nodes
            ncol.Add(n)
        Next

        For Each n As Node In ncol
            If n.Tag Is Nothing Then
                node.Nodes.Remove(n)
            End If
        Next
    End Sub
    ''' <summary>
    ''' Returns False as soon as a room row sits under a zone node whose zone name differs from the
    ''' room's ZoneName, meaning a room has changed zone since the tree was built. It also resets
    ''' each zone node's text to the bare zone name; RefreshView rewrites that text afterwards.
    ''' </summary>
    Private Function checkTree() As Boolean
        For Each node As Node In ZoneTree.Nodes
            Dim zone As Zone = node.Tag
            node.Text = zone.Name
            For Each n As Node In node.Nodes
                Dim room As Room = n.Tag
                If room IsNot Nothing Then
                    If room.ZoneName <> zone.Name Then
                        Return False
                    End If
                End If
            Next
        Next
        Return True
    End Function
    ''' <summary>
    ''' Updates text and progress bars in the existing rows without recreating nodes, unless
    ''' checkTree finds a room under the wrong zone, in which case the whole panel is rebuilt and
    ''' this pass stops. When the radiant design is not valid, room rows show "?" and cleared bars
    ''' instead of numbers.
    ''' </summary>
    Public Sub RefreshView() Implements IViewInterface.RefreshView

        If ZoneTree.Nodes IsNot Nothing Then
            If Not checkTree() Then
                SetupZonePanel()
                Exit Sub
            End If
            ' Read once and reused for every zone and room in this pass.
            Dim rdv = App.AW.CurrentDocument.RadiantHeatingSystem.IsRadiantDesignValid
            For Each node As Node In ZoneTree.Nodes
                Dim zone As Zone = node.Tag
                If rdv Then
                    ' A valid design adds the zone's total heat load to its label, for example
                    ' "Zone 1 (12,000 Btu/h)" in the display template's format.
                    node.Text = $"{zone.Name} ({App.AW.MeasureDisplayTemplates.HeatlossTemplate.ValueUnitsText(zone.Rooms.GetHeatlossSummary.TotalLoad)})"
                Else
                    node.Text = zone.Name
                End If
                For Each n As Node In node.Nodes
                    ' Zone nodes are tagged with a Zone and room rows with a Room, so this cast
                    ' gives Nothing for any row that is not a room, and such rows are skipped.
                    Dim room As Room = n.Tag
                    If room IsNot Nothing Then
                        ' Cells(0) is the node's own first cell; cells 1 to 3 are the load, output
                        ' and differential cells that SetupZonePanel added after it.
                        n.Cells(0).Text = room.Name
                        If rdv Then
                            n.Cells(1).Text = App.AW.MeasureDisplayTemplates.UnitHeatLossTemplate.ValueText(room.FloorRadiantPanel.Heating_RequiredUnitPanelOutput)
                            n.Cells(2).Text = App.AW.MeasureDisplayTemplates.UnitHeatLossTemplate.ValueText(room.FloorRadiantPanel.Heating_ActualUnitOutputHeatedArea)

                            ' The differential cell hosts the progress bar created in
                            ' SetupZonePanel.
                            Dim cell3 As DevComponents.DotNetBar.Controls.ProgressBarX = n.Cells(3).HostedControl
                            Dim roomdifferential As Measure(Of UnitPowerFlux) = Nothing

                            cell3.TextVisible = True
                            cell3.ForeColor = Color.Aqua
                            Dim roomtotalload As Measure(Of UnitPowerFlux) = room.HeatingUnitLoad
                            Dim cell6 As DevComponents.DotNetBar.Controls.ProgressBarX = Nothing
                            Dim roomdifferential_cooling As Measure(Of UnitPowerFlux) = Nothing
                            Dim roomunitmanualcoolingloss As Measure(Of UnitPowerFlux) = Nothing
                            ' The cooling bar lives in cell 6, which SetupZonePanel adds only when
                            ' cooling was enabled at build time.
                            If App.AW.CurrentDocument.RadiantHeatingSystem.WaterTempSupplies.HasAnyCoolingEnabled Then
                                cell6 = n.Cells(6).HostedControl
                                cell6.TextVisible = True
                                cell6.ForeColor = Color.Aqua
                                roomunitmanualcoolingloss = room.ManualUnitCoolingLoss
                            End If

                            ' Without tubing areas the room has no circuits, so no differential is
                            ' computed and the bars show "No Circuits".
                            If room.FloorRadiantPanel.RadiantTubingAreas.Count > 0 Then

                                roomdifferential = OverHeatedRoomsView.GetRoomDifferential(room)
                                'being heated
                                If roomtotalload > UnitPowerFlux.Zero Then
                                    ' The bar shows the differential as a percentage of the room's
                                    ' heating unit load, capped at 100. For a load of 20 and a
                                    ' differential of +5, a is 0.25 and the bar is 25% and red;
                                    ' for -5 it shows 25% in light blue, because the else branch
                                    ' below replaces the negative percentage with its absolute
                                    ' value.
                                    Dim a = (roomdifferential / roomtotalload).DimensionlessValue
                                    cell3.Value = Math.Min(100, a * 100)
                                    ' Differentials within 0.1 Btu/h/ft² of zero count as a match
                                    ' and show "OK" instead of a signed value.
                                    If roomdifferential.Abs > 0.1 * UnitPowerFlux.Btu_per_Hour_per_ft2 Then
                                        If roomdifferential.RawValue > 0 Then
                                            cell3.Text = "+" & App.AW.MeasureDisplayTemplates.UnitHeatLossTemplate.ValueUnitsText(roomdifferential)
                                            cell3.ChunkColor = Color.Red
                                            cell3.ChunkColor2 = Color.Red
                                        Else
                                            cell3.Text = App.AW.MeasureDisplayTemplates.UnitHeatLossTemplate.ValueUnitsText(roomdifferential)
                                            cell3.ChunkColor = Color.LightBlue
                                            cell3.ChunkColor2 = Color.LightBlue
                                            cell3.Value = Math.Max(0, -(a * 100))
                                        End If
                                        cell3.TextVisible = True
                                    Else
                                        cell3.Text = "OK"
                                    End If
                                Else
                                    ' A room with zero or negative heating load has nothing to
                                    ' compare against, which also avoids dividing by zero.
                                    cell3.Text = ""
                                    cell3.Value = 0
                                End If
                                If App.AW.CurrentDocument.RadiantHeatingSystem.WaterTempSupplies.HasAnyCoolingEnabled Then
                                    roomdifferential_cooling = OverHeatedRoomsView.GetRoomDifferential_Cooling(room)
                                    If roomunitmanualcoolingloss > UnitPowerFlux.Zero Then
                                        ' Follows the heating calculation, using the manual
                                        ' cooling loss as the base and the cooling differential as
                                        ' the numerator.
                                        Dim a = (roomdifferential_cooling / roomunitmanualcoolingloss).DimensionlessValue
                                        cell6.Value = Math.Min(100, a * 100)
                                        If roomdifferential_cooling.Abs > 0.1 * UnitPowerFlux.Btu_per_Hour_per_ft2 Then
                                            If roomdifferential_cooling.RawValue > 0 Then
                                                cell6.Text = "+" & App.AW.MeasureDisplayTemplates.UnitHeatLossTemplate.ValueUnitsText(roomdifferential_cooling)
                                                ' For cooling, a positive differential uses the
                                                ' bluish colour that the heating bar uses for a
                                                ' shortfall.
                                                cell6.ChunkColor = Color.FromArgb(255, 120, 120, 255)
                                                cell6.ChunkColor2 = Color.FromArgb(255, 120, 120, 255)
                                            Else
                                                cell6.Text = App.AW.MeasureDisplayTemplates.UnitHeatLossTemplate.ValueUnitsText(roomdifferential_cooling)
                                                ' A negative cooling differential uses a pinkish
                                                ' colour, and the bar shows the absolute percentage,
                                                ' as for heating.
                                                cell6.ChunkColor = Color.FromArgb(255, 255, 154, 154)
                                                cell6.ChunkColor2 = Color.FromArgb(255, 255, 154, 154)

                                                cell6.Value = Math.Max(0, -(a * 100))
                                            End If
                                            cell6.TextVisible = True
                                        Else
                                            cell6.Text = "OK"
                                        End If
                                    Else
                                        cell6.Text = ""
                                        cell6.Value = 0
                                    End If
                                End If
                            Else
                                cell3.Value = 0
                                cell3.TextVisible = True
                                cell3.Text = "No Circuits"
                                If App.AW.CurrentDocument.RadiantHeatingSystem.WaterTempSupplies.HasAnyCoolingEnabled Then
                                    cell6.Value = 0
                                    cell6.TextVisible = True
                                    cell6.Text = "No Circuits"

                                End If
                            End If
                            If App.AW.CurrentDocument.RadiantHeatingSystem.WaterTempSupplies.HasAnyCoolingEnabled Then
                                n.Cells(4).Text = App.AW.MeasureDisplayTemplates.UnitHeatLossTemplate.ValueText(room.FloorRadiantPanel.Cooling_RequiredUnitOutput)
                                n.Cells(5).Text = App.AW.MeasureDisplayTemplates.UnitHeatLossTemplate.ValueText(room.FloorRadiantPanel.Cooling_ActualUnitOutput)
                            End If

                    Else
                        ' Used when the radiant design is invalid: numeric cells show "?" and bars
                        ' are emptied.
                        n.Cells(1).Text = "?"
                        n.Cells(2).Text = "?"

                        Dim cell3 As DevComponents.DotNetBar.Controls.ProgressBarX = n.Cells(3).HostedControl
                        cell3.Value = 0
                        cell3.Text = ""

                        If App.AW.CurrentDocument.RadiantHeatingSystem.WaterTempSupplies.HasAnyCoolingEnabled Then
                            n.Cells(4).Text = "?"
                            n.Cells(5).Text = "?"

                            Dim cell6 As DevComponents.DotNetBar.Controls.ProgressBarX = n.Cells(6).HostedControl
                            cell6.Value = 0
                            cell6.Text = ""
                        End If
                    End If
                    End If
                Next
            Next

        End If
    End Sub
    ''' <summary>
    ''' Builds the grid from scratch: it clears nodes and columns, adds the three heating columns
    ''' and, if cooling is enabled, three cooling columns, then adds a node for each zone with a row
    ''' for each room. Each room row gets its cells and two progress bars, and RefreshView fills in
    ''' the values at the end.
    ''' </summary>
    Private Sub SetupZonePanel()


        ZoneTree.Nodes.Clear()
        ZoneTree.Columns.Clear()

        Dim columnheader = New ColumnHeader("Room")
        ' Widths are relative, so the room column takes 16 parts and each value column 10.
        columnheader.Width.Relative = 16
        columnheader.Width.Absolute = 0

        ' Header units come from the input template's unit-load unit symbol.
        Dim columnheader2 = New ColumnHeader("Req'd Load (" & LoopCADAddOnBase.MeasureInputTemplates.UnitLoadTemplate.Unit.UnitSymbol & ")")
        columnheader2.Width.Relative = 10
        columnheader2.Width.Absolute = 0

        Dim columnheader3 = New ColumnHeader("Peak Output (" & LoopCADAddOnBase.MeasureInputTemplates.UnitLoadTemplate.Unit.UnitSymbol & ")")
        columnheader3.Width.Relative = 10
        columnheader3.Width.Absolute = 0

        Dim columnheader4 = New ColumnHeader("Over Heating (" & LoopCADAddOnBase.MeasureInputTemplates.UnitLoadTemplate.Unit.UnitSymbol & ")")
        columnheader4.Width.Relative = 10
        columnheader4.Width.Absolute = 0

        Dim columnheader5 = New ColumnHeader("Cooling Req'd Load (" & LoopCADAddOnBase.MeasureInputTemplates.UnitLoadTemplate.Unit.UnitSymbol & ")")
        columnheader5.Width.Relative = 10
        columnheader5.Width.Absolute = 0


        Dim columnheader6 = New ColumnHeader("Cooling Peak Output (" & LoopCADAddOnBase.MeasureInputTemplates.UnitLoadTemplate.Unit.UnitSymbol & ")")
        columnheader6.Width.Relative = 10
        columnheader6.Width.Absolute = 0

        Dim columnheader7 = New ColumnHeader("Over Cooling (" & LoopCADAddOnBase.MeasureInputTemplates.UnitLoadTemplate.Unit.UnitSymbol & ")")
        columnheader7.Width.Relative = 10
        columnheader7.Width.Absolute = 0

        ' Column positions must match the cell indexes RefreshView writes to: 0 room, 1 to 3
        ' heating, 4 to 6 cooling.
        ZoneTree.Columns.Insert(0, columnheader)
        ZoneTree.Columns.Insert(1, columnheader2)
        ZoneTree.Columns.Insert(2, columnheader3)
        ZoneTree.Columns.Insert(3, columnheader4)

        If App.AW.CurrentDocument.RadiantHeatingSystem.WaterTempSupplies.HasAnyCoolingEnabled Then
            ZoneTree.Columns.Insert(4, columnheader5)
            ZoneTree.Columns.Insert(5, columnheader6)
            ZoneTree.Columns.Insert(6, columnheader7)
        End If
        ZoneTree.GridColumnLines = True
        ' Zones are validated before they are listed, so the tree is built from the validated zone
        ' set.
        App.AW.CurrentDocument.Zones.ValidateZones()
        For Each zone As Zone In App.AW.CurrentDocument.Zones
            Dim zoneentry As New Node
            zoneentry.Text = zone.Name
            zoneentry.Tag = zone
            zoneentry.Image = My.Resources.thermostat
            ZoneTree.Nodes.Add(zoneentry)
            ' Zone nodes cannot be dragged; room rows are marked draggable below.
            zoneentry.DragDropEnabled = False
            Dim rooms As Building.RoomCollection = zone.Rooms
            ' Sorting before the loop makes room rows appear in name order within each zone.
            rooms.SortByName()
            For Each room As Room In rooms

                Dim n As New Node
                n.DragDropEnabled = True
                zoneentry.Nodes.Add(n)

                n.Tag = room
                n.Image = My.Resources.room

                Dim roomcell As New Cell("")
                roomcell.Name = "RoomCell"
                Dim loadcell As New Cell("")
                loadcell.Name = "LoadCell"
                Dim actualcell As New Cell("")
                actualcell.Name = "ActualCell"
                Dim differentialcell As New Cell("")
                differentialcell.Name = "DiffCell"

                Dim coolingloadcell As New Cell("")
                coolingloadcell.Name = "CoolingLoadCell"
                Dim coolingactualcell As New Cell("")
                coolingactualcell.Name = "CoolingActualCell"
                Dim coolingdifferentialcell As New Cell("")
                coolingdifferentialcell.Name = "CoolingDiffCell"

                ' The order of these Add calls fixes the indexes RefreshView uses; the room name
                ' goes into the node's own first cell, not into a separate cell.
                n.Cells.Add(loadcell)
                n.Cells.Add(actualcell)
                n.Cells.Add(differentialcell)

                ' Cooling cells are added only when cooling is enabled, so rows have indexes 4 to
                ' 6 only in that case.
                If App.AW.CurrentDocument.RadiantHeatingSystem.WaterTempSupplies.HasAnyCoolingEnabled Then
                    n.Cells.Add(coolingloadcell)
                    n.Cells.Add(coolingactualcell)
                    n.Cells.Add(coolingdifferentialcell)
                End If
                Dim heatedpbar As New DevComponents.DotNetBar.Controls.ProgressBarX()
                ' The starting value of 50 and the red colour are placeholders until RefreshView
                ' sets the real percentage and colour.
                heatedpbar.Value = 50
                heatedpbar.Height = 16
                heatedpbar.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2000
                heatedpbar.ChunkColor = Color.Red
                heatedpbar.ChunkColor2 = Color.Red


                heatedpbar.Dock = DockStyle.Fill
                differentialcell.HostedControl = heatedpbar

                ' The cooling bar is created for every room but shown only through cell 6, which
                ' exists only when cooling is enabled.
                Dim coolingpbar As New DevComponents.DotNetBar.Controls.ProgressBarX()
                coolingpbar.Value = 50
                coolingpbar.Height = 16
                coolingpbar.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2000
                coolingpbar.ChunkColor = Color.FromArgb(255, 120, 120, 255)
                coolingpbar.ChunkColor2 = Color.FromArgb(255, 120, 120, 255)
                coolingpbar.Dock = DockStyle.Fill

                coolingdifferentialcell.HostedControl = coolingpbar
            Next
            zoneentry.Expanded = True
        Next

        ' Fills in the values for the rows that were just created.
        RefreshView()
    End Sub

    Private ReadOnly Property ID As String Implements IViewInterface.ID
        Get
            Return "ZONES"
        End Get
    End Property

    ''' <summary>
    ''' The view is offered only for an open document that is not a bitmap template, has at least
    ''' one zone, and is not in radiant quick-design mode.
    ''' </summary>
    Private ReadOnly Property IsVisible As Boolean Implements IViewInterface.IsVisible
        Get
            If App.AW.CurrentDocument IsNot Nothing Then
                If App.AW.CurrentDocument.DocumentType <> DocumentType.BitmapTemplate And App.AW.CurrentDocument.Zones.Count > 0 And Not App.AW.CurrentDocument.RadiantQuickDesign Then
                    Return True
                Else
                    Return False
                End If
            Else
                Return False
            End If
        End Get
    End Property


    ''' <summary>
    ''' A right-click on a room row opens a popup at the cursor with the room's zone menu and a
    ''' properties command; clicks on zone nodes or with other buttons do nothing.
    ''' </summary>
    Private Sub ZoneTree_NodeClick(sender As Object, e As TreeNodeMouseEventArgs) Handles ZoneTree.NodeClick

        If e.Button = MouseButtons.Right AndAlso e.Node IsNot Nothing AndAlso e.Node.Tag IsNot Nothing AndAlso TypeOf e.Node.Tag Is Room Then

            Dim room As Room = e.Node.Tag


            Dim menus As New MenuItemCollection

            menus.Add(New RoomZoneMenuItem(room))
            menus.AddSeparator()
            menus.Add(New ShowEntityPropertiesCommand(room))

            App.AW.ShowPopup(menus, Cursor.Position)
        End If
    End Sub

    ''' <summary>
    ''' Allows a drop only when the selected node carries a Manifold and the target parent carries a
    ''' WaterTemperatureSupply other than the manifold's current one; every other case refuses the
    ''' drop.
    ''' </summary>
    Private Sub ZoneTree_NodeDragFeedback(sender As Object, e As TreeDragFeedbackEventArgs) Handles ZoneTree.NodeDragFeedback
        Dim node = ZoneTree.SelectedNode


        If TypeOf node.Tag Is Manifold Then

            Dim manifold As Manifold = node.Tag

            If e.ParentNode?.Tag IsNot Nothing AndAlso TypeOf e.ParentNode.Tag Is WaterTemperatureSupply Then
                If e.ParentNode.Tag IsNot manifold.WaterTemperatureSupply Then
                    e.AllowDrop = True
                Else
                    e.AllowDrop = False
                End If
            Else
                e.AllowDrop = False
            End If
        Else
            e.AllowDrop = False
        End If
    End Sub

    Private ReadOnly Property HelpTopicID As String Implements IViewInterface.HelpTopicID
        Get
            ' The help path is built on the application's root help topic.
            Return $"{App.AW.RootHelpTopic}/CAD_and_Data_Views.htm"
        End Get
    End Property

    Private ReadOnly Property IsEnabled As Boolean Implements IViewInterface.IsEnabled
        Get
            Return True
        End Get
    End Property

End Class
