' Defines a render view that colours circuits and rooms by zone and flags rooms with control
' issues. BeforeRenderDrawing assigns zone colours and caches the rooms found with heating issues,
' plus cooling issues when cooling is enabled, in two fields. AfterRenderEntity then reads those
' fields while drawing each entity. Circuits are drawn in their zone colour. Rooms are filled with
' their zone colour and labelled with a red warning if they appear in either cached list.
' AfterPaint overlays a legend of the current floorplan's zones, sorted by number.
Imports Belderio.CAD
Imports Belderio.CAD.Rendering
Imports Belderio.CAD.Document.DrawingEntities
Imports Belderio.CAD.Document
Imports Belderio.CAD.Document.Building
Imports Belderio.CAD.Rendering.Entities2D
Imports Belderio.CAD.Application
Imports Belderio.Library

Public Class CircuitZoneView
    Implements IRenderView

    ''' <summary>
    ''' roomList holds rooms with heating control issues, and cadCoolingList holds rooms with
    ''' cooling issues or is Nothing when cooling is off. Both are refreshed in BeforeRenderDrawing
    ''' for each drawing pass.
    ''' </summary>
    Private roomList, cadCoolingList As RoomCollection

    Public Sub BeforeRenderDrawing(drawing As CADDrawing, renderlist As EntityList2D) Implements IRenderView.BeforeRenderDrawing
        drawing.Document.Zones.SetZoneColors()
        ' roomList is read later without a null check, so this must run before AfterRenderEntity
        ' handles any room.
        roomList = LoopCADAddOnBase.RadiantCalculations.FindControlIssues()
        If drawing.Document.RadiantDesignDefaults.IsCoolingEnabled Then
            cadCoolingList = LoopCADAddOnBase.RadiantCalculations.FindControlIssues_Cooling()
        Else
            cadCoolingList = Nothing
        End If
    End Sub
    Public Sub BeforeRenderEntity(entity As CADEntity, renderlist As EntityList2D) Implements IRenderView.BeforeRenderEntity
    End Sub
    Public Function IsEntityVisible(entity As CADEntity) As Object Implements IRenderView.IsEntityVisible
        Return True
    End Function
    Private ReadOnly Property IRenderView_Name() As String Implements IRenderView.Name
        Get
            Return "Radiant Zones - Circuits"
        End Get

    End Property
    Public Sub AfterRenderDrawing(drawing As CADDrawing, renderlist As EntityList2D) Implements IRenderView.AfterRenderDrawing
    End Sub
    Public Sub AfterRenderEntity(entity As CADEntity, renderlist As EntityList2D) Implements IRenderView.AfterRenderEntity
        If TypeOf entity Is Circuit Then
            Dim currentcircuit As Circuit = CType(entity, Circuit)
            ' Circuits without a manifold get no zone colouring, and a circuit with no zone gets
            ' none either.
            If currentcircuit.Manifold Is Nothing Then Exit Sub
            Dim cz As Zone = currentcircuit.Zone


            If cz IsNot Nothing Then
                Dim Count As Integer = 0
                Dim clr As Color = cz.Color
                Dim HLS As New Library.HLSColor
                ' A transparent zone colour falls back to the circuit's own colour.
                If clr = Color.Transparent Then
                    HLS = New Library.HLSColor(currentcircuit.Color)
                Else
                    HLS = New Library.HLSColor(cz.Color)
                    ' Zone colours are made 20% more saturated, capped at 1: 0.5 becomes 0.6, and
                    ' 0.9 becomes 1.0.
                    HLS.Saturation = Math.Min(1, HLS.Saturation * 1.2)
                End If
                For Each cad_object As Object In currentcircuit.Polyline.FilletObjects

                    renderlist.Add(New CADPenStyle(HLS.Color, 5))

                    Dim returnToCaller As Boolean = True
                    If TypeOf cad_object Is Geometry.Arc Then
                        Dim arc As Geometry.Arc = CType(cad_object, Geometry.Arc)
                        renderlist.Add(New Entities2D.CADArc(arc.Center.ToPointF, arc.Radius, arc.startangle / 180D * Math.PI, arc.SweepAngleDegrees / 180D * Math.PI))
                    ElseIf returnToCaller = TypeOf cad_object Is Geometry.Vector Then
                        Dim vector As Geometry.Vector = CType(cad_object, Geometry.Vector)
                        renderlist.Add(New CADLine(vector.X1, vector.Y1, vector.X2, vector.Y2))
                    End If
                    Count += 1
                Next
            End If


        End If


#Region "Show Control Issue Areas"

        If TypeOf entity Is Room Then
            Dim cadroom As Room = CType(entity, Room)

            Dim cadZone As Zone = cadroom.Zone
            ' Rooms are drawn as filled boundary polygons with a thin black pen. The brush comes
            ' from the zone colour when a zone exists.
            renderlist.Add(New CADPenStyle(Color.Black, 1))
            If cadZone IsNot Nothing Then
                Dim clr As New HLSColor(cadZone.Color)
                clr.LightenColor(0.2)
                renderlist.Add(New CADBrushStyle(clr.Color))
            End If
            Dim fPoly As New CADFilledPolygon(cadroom.RoomBoundary.Polygon.Points.ToPointF)
            ' Rooms outside any zone are filled beige.
            If cadZone Is Nothing Then fPoly.FillColor = Color.Beige
            renderlist.Add(fPoly)

            Dim ShowErrorMessageForHeating As Boolean = False
            Dim ShowErrorMessageForCooling As Boolean = False

            ShowErrorMessageForHeating = roomList.Contains(cadroom)
            If cadCoolingList IsNot Nothing Then
                ' With cooling off, cadCoolingList is Nothing and only heating warnings can
                ' appear.
                ShowErrorMessageForCooling = cadCoolingList.Contains(cadroom)
            Else
                ShowErrorMessageForCooling = False
            End If
            Dim output As String = String.Empty
            ' The four cases pick a combined, heating-only or cooling-only message, or no message
            ' when the room is in neither list.
            If ShowErrorMessageForHeating And ShowErrorMessageForCooling Then
                output = "Heating & Cooling Control Warning"
            End If
            If ShowErrorMessageForHeating And Not ShowErrorMessageForCooling Then
                output = "Heating Control Warning"
            End If
            If Not ShowErrorMessageForHeating And ShowErrorMessageForCooling Then
                output = "Cooling Control Warning"
            End If
            If Not ShowErrorMessageForHeating And Not ShowErrorMessageForCooling Then
                output = String.Empty
            End If

            If Not String.IsNullOrEmpty(output) Then
                renderlist.Add(New CADBrushStyle(Color.Red))
                ' The warning is written in red at the room boundary's centroid, aligned
                ' bottom-centre.
                Dim txt As New CADText(cadroom.RoomBoundary.Polygon.Centroid.ToPointF, output, 4, ContentAlignment.BottomCenter, "ARIAL", FontStyle.Regular)
                renderlist.Add(txt)

            End If

        End If
#End Region


    End Sub
    Public Sub AfterPaint(renderer As ViewRenderer) Implements IRenderView.AfterPaint

        Dim HeightOfTheRectangle As Integer
        ' The legend box is 20 units tall per zone plus 15 of padding, so 3 zones give 75. Its
        ' width is 100 scaled by the screen DPI ratio.
        HeightOfTheRectangle = 20 * App.AW.CurrentDocument.CurrentFloorplan.Zones.Count + 15

        Dim dpiMultiplier As Double = UI.HighDPITools.DPIRatio(App.AW.MainForm)

        With renderer
            ' Paired with PopMatrix at the end. The legend uses fixed coordinates measured from
            ' the top-left.
            .ApplyScreenTransformMatrix_TopLeft()
            .FillRectangle(Color.White, New Rectangle(10, 10, 100 * dpiMultiplier, HeightOfTheRectangle))
            .DrawRectangle(Pens.DodgerBlue, New Rectangle(10, 10, 100 * dpiMultiplier, HeightOfTheRectangle))
            Dim SortedZones As ZoneCollection
            SortedZones = App.AW.CurrentDocument.CurrentFloorplan.Zones
            SortedZones.SortByNumber()
            ' Rows start at 15 and step by 20, which matches the 20-per-zone box height above.
            Dim TopSideOfTheBox As Integer = 15
            For Each curZone As Zone In SortedZones
                Using bsh As SolidBrush = New SolidBrush(curZone.Color)

                    ' Each row has a 10×10 colour swatch at x 13, with the zone name at x 25
                    ' raised 2 units to line up with it.
                    .FillRectangle(curZone.Color, New Rectangle(13, TopSideOfTheBox, 10, 10))
                End Using
                Using fnt As Font = New Font("ARIAL", 10)
                    .DrawString(curZone.Name, fnt, Color.Black, 25, TopSideOfTheBox - 2)
                End Using
                TopSideOfTheBox = TopSideOfTheBox + 20
            Next
            .PopMatrix()
        End With

    End Sub
    Public Sub BeforePaint(renderer As ViewRenderer) Implements IRenderView.BeforePaint
    End Sub

End Class
