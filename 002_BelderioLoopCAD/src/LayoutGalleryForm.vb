' Runs a modal gallery that searches for circuit layout variants of one layout area and shows each
' distinct one as a clickable thumbnail. ShowDialog builds the empty thumbnail buttons, fills the
' pattern list and starts a BackgroundWorker that runs GenerateThumbnailImages off the UI thread.
' Each accepted LayoutResult is added to the shared layoutResults collection and reported through
' ReportProgress, and the UI thread then puts it on the button at the same index. Clicking a
' button, or pressing OK, fixes the result whose settings SelectedLayoutSettings returns, while
' the "Search for more" link and pattern changes restart the search from the last variant found.
Imports Belderio.CAD.Document
Imports Belderio.CAD.Document.DrawingEntities
Imports Belderio.Quotation.Extensions
Imports Belderio.CAD.Rendering.Entities2D
Imports Belderio.CAD.Geometry
Imports Belderio.CAD.Rendering
Imports Belderio.LoopCAD.LoopLayout

Public Class LayoutGalleryForm


    ''' <summary>
    ''' One candidate layout: its rendered thumbnail, the circuit polylines that were generated and
    ''' its own copy of the settings that produced them.
    ''' </summary>
    Public Class LayoutResult
        Public Picture As Image
        Public Circuits As PolylineCollection
        Public LayoutSettings As CircuitLayoutSettings
    End Class
    ''' <summary>
    ''' Holds the results of one search and owns their thumbnail images, which Dispose releases.
    ''' </summary>
    Public Class LayoutResultCollection
        Inherits ObjectModel.Collection(Of LayoutResult)
        Implements IDisposable

        Private bDisposedValue As Boolean = False        ' To detect redundant calls

        Public Sub New()
            MyBase.New()
        End Sub

        ''' <summary>
        ''' Returns True when any stored result has circuits that IsEqualTo the given result's
        ''' circuits, so two different settings that yield the same geometry count as one layout.
        ''' </summary>
        Public Function Exists(ByVal result As LayoutResult)
            For Each item As LayoutResult In Me
                If item.Circuits IsNot Nothing Then
                    If item.Circuits IsNot Nothing Then
                        If result.Circuits.IsEqualTo(item.Circuits) Then Return True
                    End If
                End If

            Next
            Return False
        End Function
        ' IDisposable
        Protected Overridable Sub Dispose(ByVal disposing As Boolean)
            ' The flag makes repeated Dispose calls free the images only once.
            If Not Me.bDisposedValue Then
                If disposing Then
                    ' free other state (managed objects).
                    For Each imageItem In Me
                        ' Errors are swallowed so that one bad picture, such as a missing one,
                        ' does not stop the rest from being freed.
                        Try
                            imageItem.Picture.Dispose()
                        Catch
                        End Try
                    Next
                End If
            End If
            Me.bDisposedValue = True
        End Sub

        ''' <summary>
        ''' Disposes the managed images and suppresses finalization, since the collection has no
        ''' finalizer work left to do.
        ''' </summary>
        Public Sub Dispose() Implements IDisposable.Dispose
            Dispose(True)
            GC.SuppressFinalize(Me)
        End Sub
    End Class


    ''' <summary>
    ''' The working settings passed to ShowDialog; the pattern combo writes its choice into them and
    ''' each new search starts from them.
    ''' </summary>
    Dim circuitLayoutSettings As CircuitLayoutSettings
    Dim circuitLayoutArea As ICircuitLayoutArea
    ''' <summary>
    ''' Set by a thumbnail click or by OK; SelectedLayoutSettings reads it.
    ''' </summary>
    Dim _SelectedResult As LayoutResult
    ''' <summary>
    ''' Written by the worker thread and read by the ProgressChanged handler on the UI thread to map
    ''' each result to a button.
    ''' </summary>
    Dim layoutResults As New LayoutResultCollection
    ''' <summary>
    ''' Number of thumbnail slots; ResizeEnd recalculates it from the panel size.
    ''' </summary>
    Dim PicCount As Integer = 8

    ''' <summary>
    ''' Stores the area and settings, then prepares the buttons and the pattern list before the
    ''' worker starts, because the worker reads circuitLayoutSettings and circuitLayoutArea.
    ''' </summary>
    Public Overloads Function ShowDialog(ByVal layoutSettings As CircuitLayoutSettings, ByVal area As CAD.Document.ICircuitLayoutArea) As System.Windows.Forms.DialogResult
        circuitLayoutArea = area
        circuitLayoutSettings = layoutSettings
        SetLayoutsLength()


        Dim patterns As LoopLayout.LoopPatternCollection
        ' The same tubing test picks the pattern collection again in
        ' GenerateLayoutThumbnailImages, so the IDs listed here match the ones looked up there.
        If area.RadiantPanelSettings.IsTubingInJoists Then
            patterns = LoopLayout.LoopPatternCollection.InJoistPatterns
        Else
            patterns = LoopLayout.LoopPatternCollection.EmbeddedPatterns
        End If

        CircuitLayoutPatternCombo.DisplayMember = "Name"
        For Each pattern In patterns
            CircuitLayoutPatternCombo.Items.Add(pattern)
            If layoutSettings.LayoutPatternID = pattern.ID Then CircuitLayoutPatternCombo.SelectedItem = pattern
        Next
        ' If the stored pattern ID is not in the list, the first pattern is selected and written
        ' back into the settings so the search uses it.
        If CircuitLayoutPatternCombo.SelectedItem Is Nothing And patterns.Count > 0 Then
            CircuitLayoutPatternCombo.SelectedItem = patterns(0)
            circuitLayoutSettings.LayoutPatternID = patterns(0).ID
        End If
        ' The combo stays disabled while the worker runs and RunWorkerCompleted enables it again,
        ' so a pattern change only happens between searches.
        CircuitLayoutPatternCombo.Enabled = False

        ' The worker starts before the form is shown; its progress events are queued until the
        ' modal message loop runs.
        BackgroundWorker.RunWorkerAsync()
        SearchingLabel.Visible = True
        ProgressBarX1.Visible = True
        ' Blocks until Cancel or OK sets DialogResult.
        Return MyBase.ShowDialog()

    End Function
    ''' <summary>
    ''' Rebuilds the panel with PicCount hidden, empty buttons; ProgressChanged later fills and
    ''' shows them in result order.
    ''' </summary>
    Private Sub SetLayoutsLength()
        CircuitLayoutsPanel.Items.Clear()
        For i = 1 To PicCount
            Dim ButtonItem1 As New DevComponents.DotNetBar.ButtonItem()

            ButtonItem1.Image = Nothing
            ButtonItem1.ImagePaddingHorizontal = 10
            ButtonItem1.ImagePaddingVertical = 10
            ButtonItem1.Visible = False
            ' All buttons share one option group, so checking one thumbnail unchecks the others.
            ButtonItem1.OptionGroup = "1"
            ButtonItem1.AutoCheckOnClick = True
            CircuitLayoutsPanel.Items.Add(ButtonItem1)
        Next

    End Sub
    ''' <summary>
    ''' Nothing until a result has been chosen, which is the case after Cancel when no thumbnail was
    ''' clicked.
    ''' </summary>
    Public ReadOnly Property SelectedLayoutSettings As CircuitLayoutSettings
        Get
            If _SelectedResult IsNot Nothing Then
                Return _SelectedResult.LayoutSettings
            Else
                Return Nothing
            End If
        End Get
    End Property
    ''' <summary>
    ''' Generates thumbnails of a radiant layout
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub GenerateThumbnailImages()
        ' A clone, so rotating and mirroring during the search never change the dialog's own
        ' settings.
        Dim circuitlayoutbaseSettings As CircuitLayoutSettings = circuitLayoutSettings.Clone
        ' The slot count is read once, so a resize during the search cannot outgrow the buttons.
        Dim PicCount As Integer = Me.PicCount
        Dim buttonRotateCW As New DevComponents.DotNetBar.ButtonItem()
        ' On a repeated search the variants continue from the last result found, with the pattern
        ' currently chosen in the combo; the first search starts from the dialog settings.
        If layoutResults.Count > 0 Then
            circuitlayoutbaseSettings = layoutResults(layoutResults.Count - 1).LayoutSettings.Clone
            circuitlayoutbaseSettings.LayoutPatternID = circuitLayoutSettings.LayoutPatternID
        End If

        ' The previous results are released and cleared here, so each search fills the slots from
        ' index zero.
        For Each oldResult As LayoutResult In layoutResults
            If oldResult.Picture IsNot Nothing Then oldResult.Picture.Dispose()
        Next
        layoutResults.Clear()

        ' Each pass tries up to four variants (rotated, equalize toggled, mirrored, fill direction
        ' turned) and stops as soon as PicCount distinct layouts exist or cancellation is
        ' requested.
        For i = 1 To PicCount
            If BackgroundWorker.CancellationPending Then Exit For
            If layoutResults.Count < PicCount Then
                If BackgroundWorker.CancellationPending Then Exit For
                ' The rotation persists, so each pass starts from the previous pass's rotated and
                ' mirrored state.
                circuitlayoutbaseSettings.RotateCW()
                Dim result = GenerateLayoutThumbnailImages(circuitlayoutbaseSettings, circuitLayoutArea, 150, 150)

                If layoutResults IsNot Nothing Then
                    ' Duplicates of an earlier layout and layouts with no circuits are dropped.
                    If layoutResults.Exists(result) = False And result.Circuits.Count > 0 Then
                        layoutResults.Add(result)
                        ' The ProgressChanged handler picks the button from the result's index in
                        ' layoutResults.
                        BackgroundWorker.ReportProgress(0, result)
                    Else
                        ' Rejected results never reach a button, so their images are freed here.
                        result.Picture.Dispose()
                    End If

                End If

            End If

            If layoutResults.Count < PicCount Then

                If circuitlayoutbaseSettings.NumCircuits > 1 Then
                    If BackgroundWorker.CancellationPending Then Exit For
                    circuitlayoutbaseSettings.EqualizeCircuits = Not circuitlayoutbaseSettings.EqualizeCircuits
                    ' EqualizeCircuits is flipped only for this one render and restored on the
                    ' next line, so later variants keep the original equalize setting.
                    Dim result = GenerateLayoutThumbnailImages(circuitlayoutbaseSettings, circuitLayoutArea, 150, 150)
                    circuitlayoutbaseSettings.EqualizeCircuits = Not circuitlayoutbaseSettings.EqualizeCircuits
                    If layoutResults IsNot Nothing Then
                        If layoutResults.Exists(result) = False And result.Circuits.Count > 0 Then
                            layoutResults.Add(result)
                            BackgroundWorker.ReportProgress(0, result)
                        Else
                            result.Picture.Dispose()
                        End If

                    End If

                End If

            End If
            If layoutResults.Count < PicCount Then
                ' Unlike the equalize toggle, the mirror is kept, so later rotations work on the
                ' mirrored layout.
                circuitlayoutbaseSettings.Mirror()
                If BackgroundWorker.CancellationPending Then Exit For
                Dim resultMirror = GenerateLayoutThumbnailImages(circuitlayoutbaseSettings, circuitLayoutArea, 150, 150)

                If resultMirror IsNot Nothing Then
                    If layoutResults.Exists(resultMirror) = False And resultMirror.Circuits.Count > 0 Then
                        layoutResults.Add(resultMirror)
                        BackgroundWorker.ReportProgress(0, resultMirror)
                    Else
                        resultMirror.Picture.Dispose()
                    End If
                End If
            End If


            ' Only this pattern uses a fill direction; it is also turned cumulatively from pass to
            ' pass.
            If circuitlayoutbaseSettings.LayoutPatternID = "Double Serpentine With Fill" Then
                If layoutResults.Count < PicCount Then
                    circuitlayoutbaseSettings.RotateFillDirection()
                    If BackgroundWorker.CancellationPending Then Exit For
                    Dim resultMirror = GenerateLayoutThumbnailImages(circuitlayoutbaseSettings, circuitLayoutArea, 150, 150)



                    If resultMirror IsNot Nothing Then
                        If layoutResults.Exists(resultMirror) = False And resultMirror.Circuits.Count > 0 Then
                            layoutResults.Add(resultMirror)
                            BackgroundWorker.ReportProgress(0, resultMirror)
                        Else
                            resultMirror.Picture.Dispose()
                        End If

                    End If
                End If


            End If

        Next


    End Sub
    ''' <summary>
    ''' Generates the thumbnail image of a radiant layout and returns it as a LayoutResult with given settings
    ''' </summary>
    ''' <param name="circuitlayoutbaseSettings">Circuit layout settings to create the thumbnail with.</param>
    ''' <param name="icircuitLayoutArea">Icircuit layout area to create the layout in.</param>
    ''' <param name="thumbnailheight">Thumbnail height</param>
    ''' <param name="thumbnailwidth">Thumbnail width</param>
    ''' <returns>LayoutResult with the circuits, a copy of the layout settings and the thumbnail image.</returns>

    Private Function GenerateLayoutThumbnailImages(ByVal circuitlayoutbaseSettings As CircuitLayoutSettings, ByVal icircuitLayoutArea As ICircuitLayoutArea, ByVal thumbnailheight As Integer, ByVal thumbnailwidth As Integer) As LayoutResult
        ' Draws the area's background, generates the circuits for the given settings and renders
        ' everything into a thumbnail. When the area or its circuit entry is Nothing, Circuits
        ' stays Nothing and the image shows only what was drawn.
        Dim circuitpolylines As CAD.Geometry.PolylineCollection = Nothing
        Dim entitylist As New Belderio.CAD.Rendering.EntityList2D
        Dim ColorFlipFlop As Color

        If icircuitLayoutArea IsNot Nothing Then
            DrawBackEnities(entitylist, icircuitLayoutArea)
            Dim poly As GeneralPolygon = CircuitLayout.GetLoopPolygon(icircuitLayoutArea, icircuitLayoutArea.CircuitEntry)

            Try 'Smooth the polygon
                poly.OuterPolygon.RemoveCollinearPoints()
                poly.OuterPolygon.RemoveDuplicatePoints()
                Dim curveFactor As Double
                Dim straightFactor As Double
                If (circuitLayoutSettings.SmoothPolygon Or circuitLayoutSettings.StraightenPolygon) Then
                    If circuitLayoutSettings.SmoothPolygon Then curveFactor = 12
                    If circuitLayoutSettings.StraightenPolygon Then straightFactor = 11.25 / 180 * Math.PI
                    poly = CircuitLayout.SmoothPolygon(poly, curveFactor, straightFactor, icircuitLayoutArea.CircuitEntry.Vector.GetMidPoint)
                End If
            Catch
                poly = CircuitLayout.GetLoopPolygon(icircuitLayoutArea, icircuitLayoutArea.CircuitEntry)
                poly.OuterPolygon.RemoveCollinearPoints()
                poly.OuterPolygon.RemoveDuplicatePoints()

            End Try

            If icircuitLayoutArea.CircuitEntry IsNot Nothing Then

                Dim x = icircuitLayoutArea.CircuitEntry
                Dim pattern As LoopLayout.CircuitLayoutBase
                ' The pattern is looked up by the ID in the given settings, not in the dialog
                ' settings, so each variant keeps its own pattern.
                If icircuitLayoutArea.RadiantPanelSettings.IsTubingInJoists Then
                    pattern = LoopLayout.LoopPatternCollection.InJoistPatterns.SafeGetItem(circuitlayoutbaseSettings.LayoutPatternID)
                Else
                    pattern = LoopLayout.LoopPatternCollection.EmbeddedPatterns.SafeGetItem(circuitlayoutbaseSettings.LayoutPatternID)
                End If
                ' The length estimate runs on the same settings object just before the polylines
                ' are generated from it.
                pattern.EstimateCircuitLength(x, circuitlayoutbaseSettings)
                circuitpolylines = pattern.GenerateCircuitPolylines(x, circuitlayoutbaseSettings)
                For Each fillPolyline In circuitpolylines
                    ' ColorFlipFlop starts as an empty Color, so the circuits alternate red, blue,
                    ' red, and so on; with three circuits the first and third are red and the
                    ' second blue.
                    If ColorFlipFlop = Color.Red Then ColorFlipFlop = Color.Blue Else ColorFlipFlop = Color.Red
                    fillPolyline.Fillet()
                    entitylist.Add(New CADPenStyle(ColorFlipFlop, 0))
                    For Each jmpvec In fillPolyline.FilletVectors
                        entitylist.Add(New CADLine(jmpvec.X1, jmpvec.Y1, jmpvec.X2, jmpvec.Y2))
                    Next
                    For Each jmparc In fillPolyline.FilletArcs
                        ' Arc angles arrive in degrees and are drawn in radians; a 90 degree sweep
                        ' becomes 90 / 180 * π ≈ 1.571.
                        entitylist.Add(New CADArc(jmparc.Center.ToPointF, jmparc.Radius, jmparc.startangle / 180 * Math.PI, jmparc.SweepAngleDegrees / 180 * Math.PI))
                    Next
                Next
            End If
        End If

        ' The entity list holds pen changes and shapes in drawing order, so each shape is drawn
        ' with the pen style added last before it.
        Dim thumbnailImage = Belderio.CAD.Rendering.Renderers.GDIPlusRenderer.GenerateThumbnail(entitylist, thumbnailheight, thumbnailwidth)
        Dim result As New LayoutResult
        result.Picture = thumbnailImage
        result.Circuits = circuitpolylines
        ' A clone is stored because the caller keeps rotating and mirroring the settings object
        ' after this returns.
        result.LayoutSettings = circuitlayoutbaseSettings.Clone
        Return result


    End Function

    ''' <summary>
    ''' Adds the context behind the new circuits, in order: area outline, other circuits, room
    ''' objects, then walls, each after its own pen style.
    ''' </summary>
    Private Sub DrawBackEnities(ByVal entityList2D As CAD.Rendering.EntityList2D, ByVal icircuitLayoutArea As ICircuitLayoutArea)
        entityList2D.Add(New CADPenStyle(Color.Black, 3))
        entityList2D.Add(New CADPolygon(icircuitLayoutArea.Polygon.Points.ToPointF))
        ' A second outline is drawn from a congruent polygon of the area outline, with the same
        ' thick black pen.
        entityList2D.Add(New CADPolygon(icircuitLayoutArea.Polygon.GenerateCongruentPolygon(4, 1, True).Points.ToPointF))
        Dim entityPolyline = New CAD.Geometry.PolylineCollection

        ' Light gray circuits are those in the radiant panel that this area's circuit entry did
        ' not generate, so only neighbouring circuits appear as background.
        entityList2D.Add(New CAD.Rendering.Entities2D.CADPenStyle(Color.LightGray, 1))
        If TypeOf (icircuitLayoutArea) Is IRadiantArea Then
            Dim icirculationradiant = DirectCast(icircuitLayoutArea, IRadiantArea)
            For Each circuitSegment In icirculationradiant.RadiantPanel.CircuitSegments
                If icircuitLayoutArea.CircuitEntry IsNot Nothing Then
                    If icircuitLayoutArea.CircuitEntry.GeneratedCircuits.Contains(circuitSegment.Circuit) = False Then entityPolyline.Add(circuitSegment.polyline)
                End If
            Next
        End If


        ' Each polyline is filleted first so its arcs and straight pieces can be drawn like the
        ' generated circuits.
        For Each poly In entityPolyline
            poly.Fillet()
            For Each jmparc In poly.FilletArcs
                entityList2D.Add(New CADArc(jmparc.Center.ToPointF, jmparc.Radius, jmparc.startangle / 180 * Math.PI, jmparc.SweepAngleDegrees / 180 * Math.PI))
            Next
            For Each jmpvec In poly.FilletVectors
                entityList2D.Add(New CADLine(jmpvec.X1, jmpvec.Y1, jmpvec.X2, jmpvec.Y2))
            Next

        Next

        entityList2D.Add(New CAD.Rendering.Entities2D.CADPenStyle(Color.Gray, 1))
        ' Only room objects inside the area polygon are drawn, each rendering itself into the
        ' list.
        Dim objectsInsidePolygon = New RoomObjectCollection(icircuitLayoutArea.ParentDrawing.Entities.EntitiesByType(GetType(RoomObject)))
        objectsInsidePolygon = objectsInsidePolygon.ObjectsInPolygon(icircuitLayoutArea.Polygon)

        For Each _roomobject In objectsInsidePolygon

            _roomobject.Render2D(entityList2D)

        Next

        entityList2D.Add(New CADPenStyle(Color.Red, 1))
        DrawWalls(entityList2D, icircuitLayoutArea)
    End Sub

    ''' <summary>
    ''' Draws, in the current red pen, each wall whose midpoint lies inside the area polygon,
    ''' skipping room dividers.
    ''' </summary>
    Private Sub DrawWalls(ByVal entitylist2D As CAD.Rendering.EntityList2D, ByVal icircuitLayoutArea As ICircuitLayoutArea)
        Dim floorplanDrawingBase As FloorplanDrawing = icircuitLayoutArea.Drawing
        Dim wallsEntities = floorplanDrawingBase.Walls
        Dim innerpolygons As New PolygonCollection
        For Each wallitemEntity As Wall In wallsEntities
            If icircuitLayoutArea.Polygon.IsPointInside(wallitemEntity.Vector.GetMidPoint) Then
                If wallitemEntity.RoomDivider = False Then wallitemEntity.DoRender2D(entitylist2D)
            End If
        Next
    End Sub

    ''' <summary>
    ''' Only buttons already filled by ProgressChanged carry a Tag, so clicks on empty slots are
    ''' ignored.
    ''' </summary>
    Private Sub CircuitLayoutsPanel_ItemClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CircuitLayoutsPanel.ItemClick
        If TypeOf (sender) Is DevComponents.DotNetBar.ButtonItem Then
            Dim buttonitem As DevComponents.DotNetBar.ButtonItem = sender
            If buttonitem.Tag IsNot Nothing Then
                _SelectedResult = buttonitem.Tag
            End If
        End If
    End Sub

    ''' <summary>
    ''' Runs on the worker thread; any exception reaches RunWorkerCompleted as e.Error.
    ''' </summary>
    Private Sub BackgroundWorker_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles BackgroundWorker.DoWork

        GenerateThumbnailImages()
    End Sub

    ''' <summary>
    ''' Runs on the UI thread for each accepted result and shows it on the button whose index equals
    ''' the result's position in layoutResults.
    ''' </summary>
    Private Sub BackgroundWorker_ProgressChanged(sender As Object, e As System.ComponentModel.ProgressChangedEventArgs) Handles BackgroundWorker.ProgressChanged
        Try
            If e.UserState IsNot Nothing Then
                If TypeOf (e.UserState) Is LayoutResult Then
                    Dim result As LayoutResult = e.UserState
                    Dim index As Integer = layoutResults.IndexOf(result)
                    ' Keeps the index below within the buttons created by
                    ' SetLayoutsLength.
                    If index >= 0 And index < CircuitLayoutsPanel.Items.Count Then

                        Dim buttonItem1 As DevComponents.DotNetBar.ButtonItem = CircuitLayoutsPanel.Items(index)
                        buttonItem1.Image = result.Picture
                        buttonItem1.ImagePaddingHorizontal = 10
                        buttonItem1.ImagePaddingVertical = 10
                        buttonItem1.Visible = True

                        buttonItem1.Tooltip = GenerateInfoText(result)
                        ' The Tag links the button back to its result for the click handler.
                        buttonItem1.Tag = result
                        buttonItem1.Refresh()
                        CircuitLayoutsPanel.Refresh()
                    End If

                    ' Pumps pending messages so the new thumbnail paints while more results are
                    ' arriving.
                    Application.DoEvents()
                End If
            End If
        Catch ex As Exception
            ' A failed thumbnail update is logged as a warning and does not stop the search; with
            ' a debugger attached it also breaks there.
            My.Application.Log.WriteException(ex, TraceEventType.Warning, "Layout Gallery Progress" & vbCrLf & ex.ToString)
            If Diagnostics.Debugger.IsAttached Then Diagnostics.Debugger.Break()
        End Try
    End Sub

    ''' <summary>
    ''' CancelAsync only sets CancellationPending, which the worker checks between renders, so a
    ''' thumbnail in progress still finishes; setting DialogResult closes the modal form.
    ''' </summary>
    Private Sub CancelDialogButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CancelDialogButton.Click
        BackgroundWorker.CancelAsync()
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub

    Private Sub OkButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OkButton.Click
        BackgroundWorker.CancelAsync()
        ' Without a click, OK takes the first layout found; with no results at all
        ' SelectedLayoutSettings stays Nothing.
        If _SelectedResult Is Nothing And layoutResults.Count > 0 Then _SelectedResult = layoutResults(0)
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    ''' <summary>
    ''' Runs on the UI thread when the search ends, whether it finished, was cancelled or failed.
    ''' </summary>
    Private Sub BackgroundWorker_RunWorkerCompleted(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles BackgroundWorker.RunWorkerCompleted
        SearchingLabel.Visible = True
        If e.Error IsNot Nothing Then
            My.Application.Log.WriteException(e.Error, TraceEventType.Warning, "Layout Gallery Search" & vbCrLf & e.Error.ToString)
            SearchingLabel.Text = "No layouts could be generated."
        Else
            ' The anchor markup makes the label text a link that raises MarkupLinkClick.
            SearchingLabel.Text = "<a>Search for more...</a>"
        End If
        ProgressBarX1.Visible = False
        CircuitLayoutPatternCombo.Enabled = True
    End Sub

    Private Sub SearchingLabel_MarkupLinkClick(ByVal sender As System.Object, ByVal e As DevComponents.DotNetBar.MarkupLinkClickEventArgs) Handles SearchingLabel.MarkupLinkClick
        UpdatedSearch()
    End Sub
    ''' <summary>
    ''' Clears and hides the current thumbnails, rebuilds the slots for the current PicCount, and
    ''' restarts the worker, which then continues from the last result.
    ''' </summary>
    Private Sub UpdatedSearch()

        For Each buttonItem As DevComponents.DotNetBar.ButtonItem In CircuitLayoutsPanel.Items
            buttonItem.Image = Nothing
            buttonItem.Visible = False
        Next
        ' Rebuilding here picks up a PicCount changed by resizing since the last search.
        SetLayoutsLength()
        SearchingLabel.Text = "Searching..."
        SearchingLabel.Visible = True
        ProgressBarX1.Visible = True
        Me.Refresh()
        CircuitLayoutPatternCombo.Enabled = False
        BackgroundWorker.RunWorkerAsync()
    End Sub


    ''' <summary>
    ''' The combo is only enabled between searches, so the chosen pattern is written into the
    ''' settings and a new search is started.
    ''' </summary>
    Private Sub CircuitLayoutPatternCombo_SelectionChangeCommitted(sender As Object, e As System.EventArgs) Handles CircuitLayoutPatternCombo.SelectionChangeCommitted
        Dim item As LoopLayout.CircuitLayoutBase = CircuitLayoutPatternCombo.SelectedItem
        If item IsNot Nothing Then circuitLayoutSettings.LayoutPatternID = item.ID
        BackgroundWorker.CancelAsync()
        UpdatedSearch()
    End Sub


    ''' <summary>
    ''' Builds the button tooltip from the circuit count and the range of filleted lengths; any
    ''' failure yields an empty tooltip.
    ''' </summary>
    Private Function GenerateInfoText(ByVal layoutResult As LayoutResult) As String
        Dim infostring As String
        Try
            If layoutResult.Circuits.Count > 0 Then
                ' Lengths are converted from world units with the drawing's converter and then
                ' formatted with units; two or more circuits show "shortest - longest", a single
                ' circuit shows one length.
                Dim longest = LoopCADAddOnBase.MeasureInputTemplates.CircuitLengthTemplate.ValueUnitsText(circuitLayoutArea.ParentDrawing.ConvertFromWorld(layoutResult.Circuits.Longest.FilletedLength))
                Dim shortest = LoopCADAddOnBase.MeasureInputTemplates.CircuitLengthTemplate.ValueUnitsText(circuitLayoutArea.ParentDrawing.ConvertFromWorld(layoutResult.Circuits.Shortest.FilletedLength))
                If layoutResult.Circuits.Count > 1 Then
                    infostring = layoutResult.Circuits.Count & " Circuits" & vbCrLf
                    infostring += "Lengths: " & shortest & " - " & longest
                Else
                    infostring = layoutResult.Circuits.Count & " Circuit" & vbCrLf
                    infostring += "Length: " & shortest
                End If

            Else
                infostring = ""
            End If
        Catch
            infostring = ""
        End Try

        Return infostring
    End Function

    ''' <summary>
    ''' Fits 160-pixel cells into the panel: a 650 x 330 panel gives Int(4.06) * Int(2.06) = 4 * 2 =
    ''' 8 slots, used from the next search on.
    ''' </summary>
    Private Sub LayoutGalleryForm_ResizeEnd(sender As Object, e As System.EventArgs) Handles MyBase.ResizeEnd
        PicCount = Int(CircuitLayoutsPanel.Width / 160) * Int(CircuitLayoutsPanel.Height / 160)
    End Sub

End Class
