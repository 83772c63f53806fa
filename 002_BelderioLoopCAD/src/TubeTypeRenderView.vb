' Colours the tubing of each connected circuit by its tube type and paints an on-screen legend
' that matches colours to tube type names. BeforeRenderDrawing loads the drawing's unique tube
' type IDs into StringCollection before each render. AfterRenderEntity and AfterPaint both pick a
' colour by an ID's position in that collection, so a tube type gets the same colour in the
' drawing and in the legend. The constructor keeps fourteen fixed colours and fills the rest of a
' 255-entry table with random ones.
Imports Belderio.CAD
Imports Belderio.CAD.Application
Imports Belderio.CAD.Document
Imports Belderio.CAD.Document.DrawingEntities
Imports Belderio.CAD.Geometry
Imports Belderio.CAD.Rendering
Imports Belderio.CAD.Rendering.Entities2D
Imports Belderio.Radiant


Public Class TubeTypeRenderView
    Implements IRenderView


#Region " after paint"

    Public Sub AfterPaint(ByVal renderer As ViewRenderer) Implements IRenderView.AfterPaint


        ' Legend box height is 20 pixels per tube type plus 30 of padding; for example, three tube
        ' types give 3*20+15+15 = 90.
        Dim totalHeight As Integer = (StringCollection.Count * 20 + 15) + 15

        Using RenderScreen As ViewRenderer = renderer.GetScreenRenderer
            Using font As New Font("ARIAL", 10)

                ' Legend width starts at 100 pixels and grows to the widest measured display name,
                ' so long names fit inside the box.
                Dim graphicWidth As Integer = 100
                For Each tubeTypeID As String In StringCollection
                    Dim TubeTypeDisplayName As String = LoopCADAddOnBase.RadiantProvider.SafeGetTubeType(tubeTypeID).Text
                    Dim dim1 As SizeF = RenderScreen.MeasureString(TubeTypeDisplayName, font)
                    Dim w As Integer = CInt(dim1.Width)
                    If w > graphicWidth Then graphicWidth = w
                Next
                ' The box is 30 pixels wider than the text to leave room for the 10-pixel swatch
                ' at x=13, with the text starting at x=25.
                RenderScreen.FillRectangle(Color.White, New Rectangle(10, 10, 30 + graphicWidth, totalHeight))
                RenderScreen.DrawRectangle(Pens.DodgerBlue, New Rectangle(10, 10, 30 + graphicWidth, totalHeight))

                ' Rows start 15 pixels down and step by 20; each name is drawn 2 pixels above its
                ' swatch so the two line up.
                Dim cnt As Integer = 15
                For Each tubeTypeID As String In StringCollection

                    Dim TubeTypeDisplayName As String = LoopCADAddOnBase.RadiantProvider.SafeGetTubeType(tubeTypeID).Text

                    ' The swatch colour is chosen by the ID's index in StringCollection, the same
                    ' lookup AfterRenderEntity uses for the tubing.
                    RenderScreen.FillRectangle(colors(StringCollection.IndexOf(tubeTypeID)), New Rectangle(13, cnt, 10, 10))
                    RenderScreen.DrawString(TubeTypeDisplayName, font, Color.Black, 25, cnt - 2)

                    cnt += 20

                Next

            End Using
        End Using


    End Sub

#End Region


#Region " visibility"

    ''' <summary>
    ''' No entity is hidden in this view.
    ''' </summary>
    Public Function IsEntityVisible(ByVal entity As Document.DrawingEntities.CADEntity) As Object Implements IRenderView.IsEntityVisible
        Return True
    End Function


#End Region


#Region " after render"


    Public Sub AfterRenderDrawing(ByVal drawing As CADDrawing, ByVal renderlist As EntityList2D) Implements IRenderView.AfterRenderDrawing
    End Sub

    Public Sub AfterRenderEntity(ByVal entity As CADEntity, ByVal renderlist As EntityList2D) Implements IRenderView.AfterRenderEntity

        ' Only circuits that have a manifold are drawn over; other entities get nothing extra from
        ' this view.
        If TypeOf entity Is Circuit Then

            Dim r As Circuit = CType(entity, Circuit)
            If Not r.Manifold Is Nothing Then

                Dim i As Integer = 0
                'render each fillet object in the tube type colour, then a thin outline over it
                For Each po As Object In r.Polyline.FilletObjects

                    ' Pen width 5 makes the coloured run wide enough to stay visible under the
                    ' 1-width grey pass added below for the same fillet object.
                    Dim RunColour As Color = colors(StringCollection.IndexOf(r.TubeTypeID))
                    renderlist.Add(New CADPenStyle(RunColour, 5.0))

                    ' to render each fillet with a pipe run
                    Select Case True
                        ' Arc angles are held in degrees while CADArc takes radians, so start and
                        ' sweep are divided by 180 and multiplied by pi; for example, a 90 degree
                        ' sweep becomes about 1.571.
                        Case TypeOf po Is Geometry.Arc
                            Dim a As Geometry.Arc = CType(po, Geometry.Arc)
                            renderlist.Add(New CADArc(a.Center.ToPointF, a.Radius, a.startangle / 180 * Math.PI, a.SweepAngleDegrees / 180 * Math.PI))
                        ' Straight segments become plain lines; fillet objects of any other type
                        ' add no geometry in either pass.
                        Case TypeOf po Is Geometry.Vector
                            Dim a As Geometry.Vector = CType(po, Geometry.Vector)
                            renderlist.Add(New CADLine(a.X1, a.Y1, a.X2, a.Y2))
                    End Select

                    RunColour = colors(StringCollection.IndexOf(r.TubeTypeID))
                    renderlist.Add(New CADPenStyle(Drawing.Color.DarkGray, 1.0))

                    ' to render each fillet with a pipe run
                    Select Case True
                        Case TypeOf po Is Geometry.Arc
                            Dim a As Geometry.Arc = CType(po, Geometry.Arc)
                            renderlist.Add(New CADArc(a.Center.ToPointF, a.Radius, a.startangle / 180 * Math.PI, a.SweepAngleDegrees / 180 * Math.PI))
                        Case TypeOf po Is Geometry.Vector
                            Dim a As Geometry.Vector = CType(po, Geometry.Vector)
                            renderlist.Add(New CADLine(a.X1, a.Y1, a.X2, a.Y2))
                    End Select


                    i += 1
                Next


            End If
        End If

    End Sub

#End Region

#Region " before render"

    Private ReadOnly Property Name As String Implements IRenderView.Name
        Get
            Return "Circuit Tube Types"
        End Get
    End Property

    ''' <summary>
    ''' The first tube types found get these fourteen fixed colours; the constructor extends the
    ''' array for any further ones.
    ''' </summary>
    Private colors() As Color = New Color() {Color.Red, Color.Blue, Color.Green, Color.Yellow, Color.Beige, Color.Coral, Color.Brown, Color.Magenta, Color.GreenYellow, Color.SlateBlue, Color.Tomato, Color.Orange, Color.Orchid, Color.Thistle}
    Friend Sub New()
        MyBase.New()

        ' This is index 13, the last fixed colour, so the random fill starts at index 14.
        Dim lastfixedindex As Integer = colors.Length - 1

        ' do more colors
        Array.Resize(colors, 255)
        For c As Integer = lastfixedindex + 1 To 254
            ' Each channel is Rnd() scaled into the 0 to 255 range, so the colours beyond the
            ' fixed ones differ from one instance to the next.
            colors(c) = Color.FromArgb(Rnd() * 255, Rnd() * 255, Rnd() * 255)
        Next
    End Sub

    Public Sub BeforeRenderDrawing(ByVal drawing As CADDrawing, ByVal renderlist As EntityList2D) Implements IRenderView.BeforeRenderDrawing
        ' The list is refreshed before each drawing render, so colour indices and legend rows
        ' follow the current document's connected circuits.
        StringCollection = App.AW.CurrentDocument.RadiantHeatingSystem.CircuitsConnected.UniqueTubeTypes

    End Sub
    ''' <summary>
    ''' Holds the unique tube type IDs of connected circuits; both the tubing colour and the legend
    ''' row are found by an ID's position here.
    ''' </summary>
    Private StringCollection As System.Collections.Specialized.StringCollection

    Public Sub BeforeRenderEntity(ByVal entity As CADEntity, ByVal renderlist As EntityList2D) Implements IRenderView.BeforeRenderEntity
    End Sub

#End Region

#Region " before paint"

    Public Sub BeforePaint(ByVal renderer As ViewRenderer) Implements IRenderView.BeforePaint
    End Sub

#End Region


End Class
