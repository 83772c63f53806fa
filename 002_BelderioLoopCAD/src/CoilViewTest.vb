' Overlays the floorplan with the quotation's stock mapping: each stock item that feeds at least
' one circuit of the current floorplan gets a colour from _ColorList, a hub drawn at the centre of
' its circuits' locations with spokes to numbered markers, and a row in an on-screen legend.
' AfterRenderDrawing adds the hubs and markers to the drawing's render list, AfterRenderEntity
' fades each circuit's own graphics so the overlay stands out, and BeforeRenderEntity blanks
' labels on entities other than rooms. AfterPaint then draws the legend in screen coordinates.
' Nothing is drawn while the quotation has no stock mapping result.
Imports Belderio.CAD.Application
Imports Belderio.CAD.Document
Imports Belderio.CAD.Document.DrawingEntities
Imports Belderio.CAD.Geometry
Imports Belderio.CAD.Geometry.Extensions
Imports Belderio.CAD.Rendering
Imports Belderio.CAD.Rendering.Entities2D
Imports Belderio.CAD.ViewRenderer
Imports Belderio.Quotation

Imports Belderio.Units
Imports Belderio.UI

Public Class CoilViewTest
    Implements IRenderView

    ''' <summary>
    ''' Colours are handed out in turn to stock items; the index wraps to 0 after the fourteenth, so
    ''' the fifteenth item reuses LightBlue.
    ''' </summary>
    Private _ColorList() As Color = {Color.LightBlue, Color.LightGreen, Color.Yellow, Color.Aqua, Color.LightSalmon,
                                 Color.Coral, Color.Brown, Color.Chocolate, Color.GreenYellow, Color.SlateBlue,
                                 Color.Tomato, Color.Orange, Color.Orchid, Color.Thistle}

    ''' <summary>
    ''' Two passes over the stock items: the first counts rows so the white box can be sized before
    ''' anything is drawn on it, the second draws one row per stock item that passes
    ''' ValidatePartItems and adds its length and waste to the floorplan totals.
    ''' </summary>
    Public Sub AfterPaint(renderer As CAD.ViewRenderer) Implements IRenderView.AfterPaint
        Dim Document = App.AW.CurrentDocument
        Dim _totallength As Measure(Of UnitLength) = UnitLength.Zero
        Dim _totalwaste As Measure(Of UnitLength) = UnitLength.Zero
        Dim circuits = App.AW.CurrentDocument.CurrentFloorplan.Circuits

        ' Only the legend width is scaled by this ratio; heights and row positions stay in
        ' unscaled pixels.
        Dim _dpiratio = HighDPITools.DPIRatio(App.AW.MainForm)

        If Not Document.Quotation.StockMappingResult Is Nothing Then
            Dim _stockmapping = Document.Quotation.StockMappingResult
            Dim rowcount As Integer = 0
            For Each stock In _stockmapping.StockItems
                If ValidatePartItems(stock, circuits) Then rowcount += 1
            Next

            ' One 20-pixel row per counted item plus 45 for padding and the FP and Total lines; 3
            ' items give 105, so the box from y 10 ends at 115, just below the Total text drawn at
            ' y 93.
            Dim height As Integer = rowcount * 20 + 15 + 15 + 15


            Using rr = renderer.GetScreenRenderer


                rr.FillRectangle(Color.White, New Rectangle(10, 10, 220 * _dpiratio, height))
                rr.DrawRectangle(Pens.DodgerBlue, New Rectangle(10, 10, 220 * _dpiratio, height))


                Dim _ypos As Integer = 15
                Dim _itemnumber As Integer = 0

                For Each stock In _stockmapping.StockItems

                    If ValidatePartItems(stock, circuits) Then
                        _totallength += stock.Length
                        _totalwaste += stock.Waste
                        Dim col As Color = _ColorList(_itemnumber)
                        _itemnumber += 1
                        ' Wrapping here keeps the index inside _ColorList however many stock items
                        ' there are.
                        If _itemnumber > _ColorList.Length - 1 Then _itemnumber = 0
                        rr.FillRectangle(col, New Rectangle(13, _ypos, 10, 10))

                        Using f As New Font("ARIAL", 10)
                            Dim txt As String = stock.DisplayID & ": " & CircuitLengthTemplate.ValueUnitsText(stock.Length) & " Waste:" & CircuitLengthTemplate.ValueUnitsText(stock.Waste)
                            rr.DrawString(txt, f, Color.Black, 25, _ypos - 2)
                        End Using

                        _ypos += 20

                    End If

                Next
                ' The FP line sums only the rows listed above, while the Total line takes
                ' TotalStockLength and TotalWaste from the whole StockItems collection rather than
                ' the filtered rows.
                Using f As New Font("ARIAL", 10)
                    Dim txt As String = "FP" & ": " & CircuitLengthTemplate.ValueUnitsText(_totallength) & " Waste:" & CircuitLengthTemplate.ValueUnitsText(_totalwaste)
                    rr.DrawString(txt, f, Color.Black, 25, _ypos - 2)

                    _ypos += 20
                    txt = "Total" & ": " & CircuitLengthTemplate.ValueUnitsText(_stockmapping.StockItems.TotalStockLength) & " Waste:" & CircuitLengthTemplate.ValueUnitsText(_stockmapping.StockItems.TotalWaste)
                    rr.DrawString(txt, f, Color.Black, 25, _ypos - 2)
                End Using


            End Using
        End If

    End Sub

    ''' <summary>
    ''' Returns True as soon as one part's SourceID, read as a Guid, names a circuit in the given
    ''' collection; a stock item with no parts, or none matching, gives False. Each SourceID must be
    ''' GUID text, or the Guid constructor throws.
    ''' </summary>
    Private Function ValidatePartItems(stockItem As StockItem, circuits As CircuitsCollection)
        For Each partItem In stockItem.Parts
            Dim cid = New Guid(partItem.SourceID)
            If circuits.Contains(cid) Then
                Return True
            End If
        Next
        Return False
    End Function


    ''' <summary>
    ''' Each style entry in the render list applies to the entities added after it, so pen and brush
    ''' entries are placed right before what they colour.
    ''' </summary>
    Public Sub AfterRenderDrawing(drawing As CADDrawing, renderlist As EntityList2D) Implements IRenderView.AfterRenderDrawing
        Dim Document As CADDocument = drawing.Document
        Dim circuits = Document.CurrentFloorplan.Circuits
        If Not Document.Quotation.StockMappingResult Is Nothing Then
            Dim _selectedCircuits As New CircuitsCollection
            For Each stock In Document.Quotation.StockMappingResult.StockItems

                ' Declared without an initializer inside the loop, so VB keeps its value from the
                ' previous pass and the colour index advances once for every stock item, matched
                ' or not.
                Dim _itemnumber As Integer
                Dim col As Color = _ColorList(_itemnumber)
                _itemnumber += 1
                If _itemnumber > _ColorList.Length - 1 Then _itemnumber = 0

                renderlist.Add(New CADPenStyle(col, 5))
                renderlist.Add(New CADBrushStyle(col))

                ' The same collection is reused for every stock item, so it is emptied first.
                _selectedCircuits.Clear()
                For Each partItem In stock.Parts
                    If circuits.Contains(New Guid(partItem.SourceID)) Then
                        _selectedCircuits.Add(circuits(New Guid(partItem.SourceID)))
                    End If
                Next


                If _selectedCircuits.Count > 0 Then

                    Dim _locationPoints As New PointCollection
                    ' Each marker point carries the circuit's FullNumber in Tag, which later picks
                    ' the marker size and is drawn as the marker's text.
                    For Each circ In _selectedCircuits
                        _locationPoints.Add(circ.DefaultErrorLocation.Clone)
                        _locationPoints.LastPoint.Tag = circ.FullNumber
                    Next


                    ' The hub sits at the centre of the points' bounding rectangle, not at their
                    ' average: points (0,0), (10,0) and (2,4) give (5,2).
                    Dim centroid = _locationPoints.BoundingRectangle.Centroid



                    For Each Pt In _locationPoints
                        renderlist.Add(New CADLine(New Vector(centroid, Pt)))
                        Dim circ As CADFilledPolygon
                        ' Tags longer than three characters get the larger marker and 7-point
                        ' text, shorter ones the smaller marker and 8-point text.
                        If Pt.Tag.Length > 3 Then
                            circ = New CADFilledPolygon(New Polygon(Pt, 10, 6).Points.ToPointF)
                        Else
                            circ = New CADFilledPolygon(New Polygon(Pt, 8, 6).Points.ToPointF)
                        End If

                        ' The brush is set to the stock colour for the marker fill, then back to
                        ' black for its label text.
                        renderlist.Add(New CADBrushStyle(col))
                        renderlist.Add(circ)
                        renderlist.Add(New CADBrushStyle(Color.Black))
                        If Pt.Tag.Length > 3 Then
                            renderlist.Add(New CADText(Pt.ToPointF, Pt.Tag, 7, ContentAlignment.MiddleCenter, "ARIAL", FontStyle.Bold))
                        Else
                            renderlist.Add(New CADText(Pt.ToPointF, Pt.Tag, 8, ContentAlignment.MiddleCenter, "ARIAL", FontStyle.Bold))
                        End If

                    Next

                    ' The hub is added after all spokes so it lies on top of them: thin dark-grey
                    ' pen, fill in the stock colour, DisplayID and length on two lines, and the
                    ' outline last.
                    Dim penpolygon As New Polygon(centroid, 20, 16)
                    renderlist.Add(New CADPenStyle(Color.DarkGray, 1))
                    renderlist.Add(New CADBrushStyle(col))
                    renderlist.Add(New CADFilledPolygon(penpolygon.Points.ToPointF))
                    renderlist.Add(New CADBrushStyle(Color.Black))

                    Dim txt As String = stock.DisplayID & vbCrLf & CircuitLengthTemplate.ValueUnitsText(stock.Length)
                    renderlist.Add(New CADText(centroid.ToPointF, txt, 7.5, ContentAlignment.MiddleCenter, "ARIAL", FontStyle.Bold))
                    renderlist.Add(New CADPolygon(penpolygon.Points.ToPointF))
                End If


            Next
        End If

    End Sub

    Public Function IsEntityVisible(entity As CADEntity) As Object Implements IRenderView.IsEntityVisible
        Return True
    End Function

    ''' <summary>
    ''' A circuit's render entries are replaced by their MuteColors(0.2) output; the list is cleared
    ''' and refilled in place because the caller holds its own reference to renderlist, so assigning
    ''' a new list would not reach it.
    ''' </summary>
    Public Sub AfterRenderEntity(entity As CADEntity, renderlist As EntityList2D) Implements IRenderView.AfterRenderEntity

        If TypeOf entity Is Circuit Then
            Dim _mlist As New EntityList2D
            _mlist = renderlist.MuteColors(0.2)
            renderlist.Clear()
            renderlist.AddRange(_mlist)
        End If

    End Sub

    Public Sub BeforePaint(renderer As CAD.ViewRenderer) Implements IRenderView.BeforePaint

    End Sub

    Public Sub BeforeRenderDrawing(drawing As CADDrawing, renderlist As EntityList2D) Implements IRenderView.BeforeRenderDrawing

    End Sub

    ''' <summary>
    ''' Empties the label text on circuits and on any other non-room entity that has a label,
    ''' leaving room labels as they are; the circuit branch expects a label to exist.
    ''' </summary>
    Public Sub BeforeRenderEntity(entity As CADEntity, renderlist As EntityList2D) Implements IRenderView.BeforeRenderEntity
        Dim _noshowroom As Boolean = True
        If TypeOf entity Is Circuit Then
            entity.Label.Text = String.Empty
        ElseIf Not TypeOf entity Is Room Then
            If Not entity.Label Is Nothing Then
                entity.Label.Text = String.Empty
            End If

        End If


    End Sub

    Private ReadOnly Property Name As String Implements IRenderView.Name
        Get
            Return "Coil View"
        End Get
    End Property
End Class
