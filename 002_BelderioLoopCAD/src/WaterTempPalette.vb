' The palette shows each water temperature supply of the current document's radiant heating system
' as an explorer-bar group. Each group's title gives the supply's temperatures, and its body hosts
' a WaterTempNodeControl. UpdateTree rebuilds every group from scratch and records each group with
' its control in m_WaterTemps. DoUpdate runs on the UI thread after undo, redo or a ProjectUpdated
' event, and either rebuilds or refreshes the groups in place. While the design is invalid, one
' "Update Required" group with a button that runs a full design update replaces the supply groups.
' A temperature edit in a node control recalculates the project, and the result returns through
' ProjectUpdated to DoUpdate.
Imports Belderio.CAD
Imports Belderio.CAD.Application
Imports DevComponents.DotNetBar
Imports Belderio.CAD.Document.DrawingEntities

Partial Public Class WaterTempPalette
    Implements Belderio.CAD.Application.IToolPalette


    ''' <summary>
    ''' Pairs each shown group with its node control. UpdateTree disposes and clears these before
    ''' rebuilding, and DoUpdate drops entries whose supply has left the document.
    ''' </summary>
    Private m_WaterTemps As New List(Of WaterTempGroup)

    ''' <summary>
    ''' Drawing-only documents and supplies without manifolds get the name plus " ?". With heating
    ''' on and cooling off both in the design defaults and for the supply, only the heating value
    ''' follows the name, unlabelled. Otherwise labelled parts are joined, e.g. "S1 Heating: a /
    ''' Cooling: b". A supply with neither enabled gets the name and a trailing space.
    ''' </summary>
    Private Function GetTempMessage(ByVal WT As Document.WaterTemperatureSupply) As String

        If WT.Document.DesignSettings.DrawingOnly Then Return WT.Name & " ?"

        Dim err As String = String.Empty
        If WT.Manifolds.Count > 0 Then
            Dim msg As String
            If WT.Document.RadiantDesignDefaults.IsHeatingEnabled And Not WT.Document.RadiantDesignDefaults.IsCoolingEnabled And Not WT.IsCoolingEnabled Then
                msg = LoopCADAddOnBase.UnitTemplates.TemperatureTemplate.ValueText(WT.Heating_Temperature)
            Else

                If WT.IsHeatingEnabled Then msg = "Heating: " & LoopCADAddOnBase.UnitTemplates.TemperatureTemplate.ValueText(WT.Heating_Temperature) Else msg = String.Empty
                If WT.IsCoolingEnabled Then
                    If Not String.IsNullOrEmpty(msg) Then msg &= " / "
                    msg &= "Cooling: " & LoopCADAddOnBase.UnitTemplates.TemperatureTemplate.ValueUnitsText(WT.Cooling_Temperature)
                End If
            End If
            Return WT.Name & " " & msg & err
        Else
            Return WT.Name & " ?"
        End If
    End Function

    ''' <summary>
    ''' Disposal errors are ignored so that one failing control does not stop the rebuild. Layout
    ''' stays suspended while groups are added, then is resumed, recalculated and repainted.
    ''' </summary>
    Public Sub UpdateTree()
        For Each grp In m_WaterTemps
            Try
                grp.NodeControl.Dispose()
            Catch

            End Try
        Next
        m_WaterTemps.Clear()

        Me.ExplorerBar1.SuspendLayout()

        Me.ExplorerBar1.Groups.Clear()


        ' These assignments rewire the WithEvents handlers to the current document and
        ' calculations. Until UpdateTree first runs, no undo, drawing-change or ProjectUpdated
        ' event reaches this palette.
        m_Doc = App.AW.CurrentDocument
        m_RadCalcs = LoopCADAddOnBase.RadiantCalculations

        If App.AW.CurrentDocument.RadiantHeatingSystem.IsRadiantDesignValid Then
            For Each Temp In App.AW.CurrentDocument.RadiantHeatingSystem.WaterTempSupplies

                ' Tag holds the supply itself and Name its ID. The matching node control is stored
                ' alongside in m_WaterTemps, so later updates can find both.
                Dim bg As New DevComponents.DotNetBar.ExplorerBarGroupItem(Temp.Name, GetTempMessage(Temp))
                bg.TitleHotStyle.TextColor = Color.Blue
                bg.TitleHotStyle.BackColor = Color.SkyBlue

                bg.TitleStyle.BackColor = Color.AliceBlue
                bg.TitleStyle.TextColor = Color.Black


                bg.Text = GetTempMessage(Temp)
                bg.ThemeAware = False
                bg.Tag = Temp
                bg.Name = Temp.ID.ToString
                bg.StockStyle = eExplorerBarStockStyle.Custom
                bg.AutoExpand = True
                Dim txt As New ControlContainerItem
                txt.AutoExpand = True
                Dim tmp As New WaterTempNodeControl(Temp)
                txt.Control = tmp
                tmp.Anchor = AnchorStyles.Top Or AnchorStyles.Bottom Or AnchorStyles.Left Or AnchorStyles.Right
                m_WaterTemps.Add(New WaterTempGroup(bg, tmp))
                ' Both temperature events only recalculate the project. The palette itself is
                ' redrawn when that calculation raises ProjectUpdated and DoUpdate runs.
                AddHandler tmp.TemperatureUpdated, AddressOf UpdateUI
                AddHandler tmp.CoolingTemperatureUpdated, AddressOf UpdateUI
                AddHandler tmp.ItemSelected, AddressOf HandleItemSelected
                bg.SubItems.Add(txt)

                bg.Expanded = True

                Me.ExplorerBar1.Groups.Add(bg)

                bg.AutoExpand = True
                bg.BackStyle.BackColor = Color.White
                bg.BackStyle.Border = eStyleBorderType.Solid
                bg.BackStyle.BorderWidth = 1
                bg.BackStyle.BorderColor = Color.LightGray
                bg.StockStyle = eExplorerBarStockStyle.Custom
                bg.Text = GetTempMessage(Temp)

            Next

        Else
            'add a update button
            Dim bg As New DevComponents.DotNetBar.ExplorerBarGroupItem("refresh", "")
            bg.TitleHotStyle.TextColor = Color.Blue
            bg.TitleHotStyle.BackColor = Color.SkyBlue

            bg.TitleStyle.BackColor = Color.AliceBlue
            bg.TitleStyle.TextColor = Color.Black


            bg.Text = "Update Required"
            bg.ThemeAware = False

            bg.Name = "refresh"
            bg.StockStyle = eExplorerBarStockStyle.Custom
            bg.AutoExpand = True
            Dim txt As New DevComponents.DotNetBar.ButtonItem("refresh", "Click To Update Calculations")
            ' The button runs linkButton_Click, which performs a full design update and rebuilds,
            ' so supply groups replace this one once the design is valid.
            AddHandler txt.Click, AddressOf linkButton_Click
            bg.SubItems.Add(txt)

            bg.Expanded = True

            Me.ExplorerBar1.Groups.Add(bg)

            bg.AutoExpand = True
            bg.BackStyle.BackColor = Color.White
            bg.BackStyle.Border = eStyleBorderType.Solid
            bg.BackStyle.BorderWidth = 1
            bg.BackStyle.BorderColor = Color.LightGray
            bg.StockStyle = eExplorerBarStockStyle.Custom

        End If

        Me.ExplorerBar1.ResumeLayout()

        Me.ExplorerBar1.RecalcLayout()
        Me.ExplorerBar1.Refresh()

    End Sub

    ''' <summary>
    ''' Only recalculates. The visible refresh comes indirectly through m_RadCalcs_ProjectUpdated.
    ''' </summary>
    Private Sub UpdateUI()
        LoopCADAddOnBase.RadiantCalculations.CalculateProject()

    End Sub
    ''' <summary>
    ''' Groups whose supply is gone leave the bar inside the loop but leave m_WaterTemps only
    ''' afterwards via delList, because removing from a list during its For Each throws. The bar and
    ''' any current view are always redrawn at the end.
    ''' </summary>
    Private Sub DoUpdate()

        Dim delList As New List(Of WaterTempGroup)
        ' In the invalid state the bar holds only the "refresh" group, so a count mismatch or an
        ' invalid design forces a full rebuild, as does a group built for a supply with no circuits
        ' (its node control holds no supply) once that supply feeds circuits again, and a group
        ' whose list no longer holds its supply's manifolds and circuits: a list rebuilt in place
        ' resizes its panel while shown, and Mono leaves that panel drawn over its header. Otherwise
        ' each existing group is refreshed in place.
        If App.AW.CurrentDocument.RadiantHeatingSystem.WaterTempSupplies.Count <> Me.ExplorerBar1.Groups.Count Or Not App.AW.CurrentDocument.RadiantHeatingSystem.IsRadiantDesignValid OrElse m_WaterTemps.Any(Function(g) If(g.NodeControl.WaterTemp Is Nothing, CType(g.GroupItem.Tag, Document.WaterTemperatureSupply).Circuits.Count > 0, g.NodeControl.TreeView1.GetNodeCount(True) <> g.NodeControl.WaterTemp.Manifolds.Count + g.NodeControl.WaterTemp.Circuits.Count)) Then
            UpdateTree()
        Else
            ' Example: a supply with 2 manifolds and 5 circuits needs 7 nodes, counted
            ' recursively, so a tree showing 6 would already have forced a rebuild above. Reaching
            ' here means every group matches and only text and tree contents need refreshing.
            For Each Temp In m_WaterTemps
                ' Groups whose control holds no supply are left alone here. The rebuild test
                ' covers them once their supply gains circuits.
                If Temp.NodeControl.WaterTemp Is Nothing Then Continue For
                If App.AW.CurrentDocument.RadiantHeatingSystem.WaterTempSupplies.Contains(Temp.NodeControl.WaterTemp) Then
                    Temp.NodeControl.RefreshTree()
                    Temp.GroupItem.Text = GetTempMessage(Temp.NodeControl.WaterTemp)
                Else
                    Me.ExplorerBar1.Groups.Remove(Temp.GroupItem)
                    delList.Add(Temp)
                End If

            Next
        End If

        For Each p In delList
            m_WaterTemps.Remove(p)
        Next
        Me.ExplorerBar1.RecalcLayout()
        Me.ExplorerBar1.Refresh()
        If App.AW.CurrentView IsNot Nothing Then App.AW.CurrentView.RefreshView()
    End Sub

    ''' <summary>
    ''' Only a selection that is a CAD entity is acted on. The document selection is replaced by
    ''' that single entity and the main view is redrawn so it shows highlighted.
    ''' </summary>
    Private Sub HandleItemSelected(ByVal sender As Object, ByVal e As EventArgs)
        If TypeOf (sender) Is WaterTempNodeControl Then
            Dim nodeControl = CType(sender, WaterTempNodeControl)
            If TypeOf (nodeControl.SelectedItem) Is CADEntity Then
                Dim ent As CADEntity = nodeControl.SelectedItem

                If TypeOf (ent) Is Document.DrawingEntities.CADEntity Then
                    App.AW.CurrentDocument.SelectedObjects.Clear()
                    App.AW.CurrentDocument.SelectedObjects.Add(ent)
                    App.AW.MainForm.CurrentView.RefreshView()
                End If


            End If

        End If

    End Sub

#Region "Tool Palette"
    Private ReadOnly Property Control As Control Implements IToolPalette.Control
        Get
            Return Me
        End Get
    End Property

    ''' <summary>
    ''' The default width reported to the host is simply the palette's current width.
    ''' </summary>
    Private ReadOnly Property DefaultWidth As Integer Implements IToolPalette.DefaultWidth
        Get
            Return Width
        End Get
    End Property

    Public Sub Disable() Implements IToolPalette.Disable
        Enabled = False
    End Sub

    ''' <summary>
    ''' Enabling also rebuilds, which is where m_Doc and m_RadCalcs are pointed at the current
    ''' document again.
    ''' </summary>
    Public Sub Enable() Implements IToolPalette.Enable
        Enabled = True
        UpdateTree()
    End Sub

    Private ReadOnly Property ID As String Implements IToolPalette.ID
        Get
            Return "WATERTEMPS"
        End Get
    End Property

    Private ReadOnly Property Image As System.Drawing.Image Implements IToolPalette.Image
        Get
            Return Nothing
        End Get
    End Property

    ''' <summary>
    ''' Auto-property that only stores what the host assigns; nothing in this class reads it.
    ''' </summary>
    Private Property LayoutData As String Implements IToolPalette.LayoutData
    Private ReadOnly Property Title As String Implements IToolPalette.Title
        Get
            Return "Water Temperatures"
        End Get
    End Property

#End Region

    ''' <summary>
    ''' Recalculates, then in a drawing view replaces the active rendering views with an
    ''' under-heated room view. An under-cooled one is added as well when cooling is enabled in the
    ''' design defaults.
    ''' </summary>
    Private Sub CalculateAndShowRoomViews()
        LoopCADAddOnBase.RadiantCalculations.CalculateProject()
        If App.AW.MainForm.IsDrawingView Then
            Dim dView = CType(App.AW.MainForm.CurrentView, DrawingViewBase)
            dView.ActiveRenderingViews.Clear()
            dView.ActiveRenderingViews.Add(New UnderHeatedRoomView())
            If App.AW.CurrentDocument.RadiantDesignDefaults.IsCoolingEnabled Then
                dView.ActiveRenderingViews.Add(New UnderCooledRoomView())

            End If

        End If
        App.AW.CurrentView.RefreshView()
    End Sub
    Private WithEvents m_Doc As Document.CADDocument
    Private WithEvents m_RadCalcs As RadiantCalculations
    ''' <summary>
    ''' BeginInvoke queues DoUpdate to run after the undo or redo event returns. Nothing happens
    ''' before the window handle exists or while the palette is hidden.
    ''' </summary>
    Private Sub UndoManager_AfterUndo(ByVal sender As Object, ByVal e As Document.UndoManager.UndoManagerEventArgs) Handles m_Doc.AfterUndo, m_Doc.AfterRedo

        Dim dr As New DoUpdateSub(AddressOf DoUpdate)

        If Me.IsHandleCreated AndAlso Visible Then BeginInvoke(dr)
    End Sub

    ''' <summary>
    ''' Expands only groups whose supply has a manifold on the newly current floorplan and collapses
    ''' the rest, including supplies with no manifolds. Groups are matched to supplies by reference
    ''' through their node controls.
    ''' </summary>
    Private Sub CurrentDrawingChanged() Handles m_Doc.CurrentDrawingChanged
        For Each temp In App.AW.CurrentDocument.RadiantHeatingSystem.WaterTempSupplies
            Dim isExpanded As Boolean = False
            For Each l In temp.Manifolds
                If l.Floorplan Is m_Doc.CurrentFloorplan Then
                    isExpanded = True
                    Exit For
                End If
            Next
            For Each grp In m_WaterTemps
                If Not grp.NodeControl.WaterTemp Is temp Then Continue For
                grp.GroupItem.Expanded = isExpanded

            Next
        Next


    End Sub

    Private Sub m_RadCalcs_ProjectUpdated(sender As Object, e As EventArgs) Handles m_RadCalcs.ProjectUpdated
        Try

            Dim dr As New DoUpdateSub(AddressOf DoUpdate)
            ' Invoke is synchronous. Any failure, including the handle being destroyed after the
            ' check, is swallowed so the calculation that raised ProjectUpdated is not
            ' interrupted.
            ' A hidden palette is skipped, as ShowStep rebuilds the tree when it shows it again.
            If Me.IsHandleCreated AndAlso Visible Then Invoke(dr)
        Catch

        End Try
    End Sub

    ''' <summary>
    ''' Serves both the designer's group item and the runtime refresh button wired in UpdateTree.
    ''' The full design update must come first so that UpdateTree sees a valid design.
    ''' </summary>
    Private Sub linkButton_Click(sender As Object, e As EventArgs) Handles ExplorerBarGroupItem1.Click
        App.AW.UpdateDesignFull()
        App.AW.MainForm.CurrentView.RefreshView()
        UpdateTree()
    End Sub

    ''' <summary>
    ''' DoUpdate reads the supply from NodeControl.WaterTemp and falls back to GroupItem.Tag when
    ''' that is Nothing.
    ''' </summary>
    Private Class WaterTempGroup
        Public GroupItem As ExplorerBarGroupItem
        Public NodeControl As WaterTempNodeControl

        Public Sub New(groupItem As ExplorerBarGroupItem, nodeControl As WaterTempNodeControl)
            Me.GroupItem = groupItem
            Me.NodeControl = nodeControl
        End Sub
    End Class

    ''' <summary>
    ''' Parameterless signature that lets DoUpdate be passed to Invoke and BeginInvoke.
    ''' </summary>
    Private Delegate Sub DoUpdateSub()

End Class
