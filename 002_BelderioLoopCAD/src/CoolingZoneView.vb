' Colours each room by its cooling zone and shows a legend of the zones. BeforeRenderDrawing
' gathers the distinct CoolingZone values from all rooms on all floorplans, sorts them, maps each
' to a colour and then replaces _dictionary; BeforeRenderEntity fills each room with its zone's
' colour and rewrites its label, and AfterPaint lists every mapped zone with its swatch. The map
' has to be rebuilt by BeforeRenderDrawing before rooms are rendered, because the other two only
' read it.
Imports System.Runtime.CompilerServices
Imports Belderio.CAD.Application
Imports Belderio.CAD.Document
Imports Belderio.CAD.Document.DrawingEntities
Imports Belderio.CAD.Geometry
Imports Belderio.CAD.Geometry.Extensions
Imports Belderio.CAD.Rendering
Imports Belderio.CAD.Rendering.Entities2D
Imports Belderio.CAD.ViewRenderer
Imports Belderio.LoopCAD.LoopLayout
Imports Belderio.MeasureBase
Imports Belderio.Quotation

Imports Belderio.Units
Imports Belderio.Library
Imports Belderio.UI

Public Class CoolingZoneView
    Implements CAD.Application.IRenderView

    ''' <summary>
    ''' Field initializers run before this body, so _customcolor already holds the 14 presets; the
    ''' array grows to 255 entries and indices 13 to 254 are filled with random RGB colours from
    ''' Rnd.
    ''' </summary>
    Public Sub New()
        Dim n As Integer
        Dim initial As Integer = _customcolor.Length - 1
        Array.Resize(_customcolor, 255)
        For n = initial To 254
            _customcolor(n) = Color.FromArgb(Rnd() * 255, Rnd() * 255, Rnd() * 255)
        Next
    End Sub


    Private _customcolor() As Color = {Color.LightBlue, Color.LightGreen, Color.Yellow, Color.Aqua, Color.Beige,
                             Color.Coral, Color.Brown, Color.Chocolate, Color.GreenYellow, Color.SlateBlue,
                             Color.Tomato, Color.Orange, Color.Orchid, Color.Thistle}

    ''' <summary>
    ''' Maps zone name to fill colour; read by BeforeRenderEntity and AfterPaint.
    ''' </summary>
    Private _dictionary As New Dictionary(Of String, Color)

    Public Sub BeforeRenderDrawing(drawing As CADDrawing, renderlist As EntityList2D) Implements IRenderView.BeforeRenderDrawing
        Dim _lstZone As New List(Of String)
        For Each floorplan In drawing.Document.Floorplans
            For Each room As Room In floorplan.Rooms

                If Not _lstZone.Contains(room.CoolingZone) Then _lstZone.Add(room.CoolingZone)


            Next

        Next

        SortAlphaNum.SortByAlphaNum(_lstZone)

        ' The map is built separately and swapped in at the end, so readers see either the old map
        ' or the complete new one.
        Dim tempdictionary As New Dictionary(Of String, Color)
        Dim _itemNumber As Integer = 0

        For Each zone As String In _lstZone
            ' "not cooled" in any letter case maps to Transparent and uses no colour index, so
            ' with zones A, not cooled, B in that order A gets LightBlue and B gets LightGreen.
            If zone.ToLower = "not cooled" Then
                tempdictionary.Add(zone, Color.Transparent)
            Else
                ' Indices 0 to 253 take _customcolor entries; the 255th and any later coloured
                ' zones all share Black.
                If _itemNumber < 254 Then
                    tempdictionary.Add(zone, _customcolor(_itemNumber))
                Else
                    tempdictionary.Add(zone, Color.Black)
                End If
                _itemNumber += 1
            End If

        Next

        _dictionary = tempdictionary

    End Sub

    Public Function IsEntityVisible(entity As CADEntity) As Object Implements IRenderView.IsEntityVisible
        Return True
    End Function

    Public Sub BeforeRenderEntity(entity As CADEntity, renderlist As EntityList2D) Implements IRenderView.BeforeRenderEntity
        If TypeOf entity Is Room Then
            Try
                Dim room = CType(entity, Room)
                Dim zone As String = room.CoolingZone

                renderlist.Add(New CADPenStyle(Color.Black, 1.0))

                ' Item throws for a zone missing from the map, such as that of a room added since
                ' the last BeforeRenderDrawing; the empty Catch swallows it, so only the pen style
                ' is added and the label stays unchanged.
                Dim col As Color = _dictionary.Item(zone)
                renderlist.Add(New CADBrushStyle(col))
                Dim filledpolygon As New CADFilledPolygon(room.RoomBoundary.Polygon.Points.ToPointF)
                filledpolygon.FillColor = col
                renderlist.Add(filledpolygon)

                room.Label.Text = room.Name & vbCrLf & "Zone:" & zone

            Catch
            End Try
        End If
    End Sub

    Private ReadOnly Property Name As String Implements IRenderView.Name
        Get
            ' Both branches return the same text, so every edition shows the same view name.
            If LoopCADAddOnBase.Instance().Edition = LoopCADEditions.HeatCAD Then
                Return "Cooling Zones"
            Else
                Return "Cooling Zones"
            End If

        End Get
    End Property

    Public Sub AfterRenderDrawing(drawing As CADDrawing, renderlist As EntityList2D) Implements IRenderView.AfterRenderDrawing

    End Sub

    Public Sub AfterRenderEntity(entity As CADEntity, renderlist As EntityList2D) Implements IRenderView.AfterRenderEntity

    End Sub

    Public Sub AfterPaint(renderer As CAD.ViewRenderer) Implements IRenderView.AfterPaint
        ' One 20-pixel row per zone plus 30 for padding: 4 zones give 110, with the last swatch at
        ' y 75 and the box ending at y 120.
        Dim height As Integer = _dictionary.Count * 20 + 15 + 15
        Dim f = HighDPITools.DPIRatio(App.AW.MainForm)
        Using rr = renderer.GetScreenRenderer()

            rr.FillRectangle(Color.White, New Rectangle(10, 10, 100 * f, height))
            rr.DrawRectangle(Pens.DodgerBlue, New Rectangle(10, 10, 100 * f, height))

            Dim _ypos As Integer = 15


            For Each zone As String In _dictionary.Keys
                Dim col As Color = _dictionary(zone)
                ' A Transparent swatch for a not cooled zone leaves the white background showing.
                rr.FillRectangle(col, New Rectangle(13, _ypos, 10, 10))
                Using fnt As New Font("ARIAL", 10)
                    rr.DrawString(zone, fnt, Color.Black, 25, _ypos - 2)
                End Using

                _ypos += 20
            Next


        End Using

    End Sub

    Public Sub BeforePaint(renderer As CAD.ViewRenderer) Implements IRenderView.BeforePaint

    End Sub
End Class
