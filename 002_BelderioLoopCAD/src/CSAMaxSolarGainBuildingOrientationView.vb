' Draws a table over the view after each paint that compares the building's total heat gain across
' eight front-door orientations, but only when the document uses the CSA 2012 heat-loss method.
' AfterPaint converts the current document into a CSABuilding and passes it to getTable. For each
' row, getTable calculates the building, records its front-door exposure and total heat gain, then
' turns every wall, window and sloped skylight exposure one step with RotateBuildingCCW. Because
' the building is changed in place, row order matters: row 1 is the building as drawn. The row
' with the largest gain is bolded.
Imports Belderio.CAD.Rendering
Imports Belderio.CAD.Rendering.Entities2D
Imports Belderio.CAD.Document.DrawingEntities
Imports Belderio.CAD.Document
Imports Belderio.CAD.Application
Imports Belderio.CAD.Geometry2
Imports Belderio.HeatLoss.CSA2012
Imports Belderio.CAD.Geometry
Imports Belderio.Units

Public Class CSAMaxSolarGainBuildingOrientationView
    Implements Belderio.CAD.Application.IRenderView

    Public ReadOnly Property Name As String Implements Belderio.CAD.Application.IRenderView.Name
        Get
            Return "Building Orientation Analysis"
        End Get
    End Property

    Public Sub BeforeRenderEntity(entity As CADEntity, renderlist As EntityList2D) Implements Belderio.CAD.Application.IRenderView.BeforeRenderEntity

    End Sub

    Public Sub AfterRenderEntity(entity As CADEntity, renderlist As EntityList2D) Implements Belderio.CAD.Application.IRenderView.AfterRenderEntity

    End Sub

    Public Sub BeforeRenderDrawing(drawing As CADDrawing, renderlist As EntityList2D) Implements Belderio.CAD.Application.IRenderView.BeforeRenderDrawing

    End Sub

    Public Sub AfterRenderDrawing(drawing As CADDrawing, renderlist As EntityList2D) Implements Belderio.CAD.Application.IRenderView.AfterRenderDrawing

    End Sub

    Public Sub BeforePaint(renderer As CAD.ViewRenderer) Implements Belderio.CAD.Application.IRenderView.BeforePaint

    End Sub

    ''' <summary>
    ''' Runs only for CSA 2012 documents; if the conversion yields Nothing, nothing is drawn.
    ''' </summary>
    Public Sub AfterPaint(renderer As CAD.ViewRenderer) Implements Belderio.CAD.Application.IRenderView.AfterPaint
        If App.AW.CurrentDocument.DesignSettings.HeatlossMethodID = CSA2012Heatloss.MethodID Then
            Dim building As CSABuilding = CSAConverter.ConvertToCSA(App.AW.CurrentDocument)
            If building IsNot Nothing Then
                Dim t As Table = getTable(building)
                ' The screen transform pushed here is undone by PopMatrix below, so the table is
                ' laid out in screen coordinates. Its anchor sits 10 units from the left and 10
                ' below the viewport height.
                renderer.ApplyScreenTransformMatrix_BottomLeft()
                t.Point = New PointG(10, renderer.GetScreenViewport().Height - 10)
                Dim list As New EntityList2D
                ' The pen style goes in first so the table entities that follow draw with a black
                ' pen of width 1.
                list.Add(New CADPenStyle(Color.Black, 1))
                Dim r As New EntityRenderer(renderer)
                t.Render2D(list, EntityRenderingContext.Drawing)
                list.Render2D(r, 0, 0, 1, 1, 0)
                renderer.PopMatrix()
            End If

        End If
    End Sub

    Private Function getTable(csabuilding As CSABuilding) As Table
        Dim t As New Table
        ' Nine rows by three columns: a header row plus one row for each 45° orientation step.
        t.SetTableSize(9, 3)
        t.Title = "Building Orientation Analysis"
        t.Style.CellPadding = 5
        t.Cell(0, 0).Text = "Front Door Faces"
        t.Cell(0, 2).Text = "Total Load"
        t.Cell(0, 1).Text = "North Direction"
        Dim maxload As Measure(Of UnitPower) = UnitPower.Zero
        Dim maxRow As Integer
        Dim homeIcon As EntityList2D = Shapes2D.RoundedSquare.Transform(3, 0, New PointF)
        For r As Integer = 1 To 8
            ' With NorthAngleDegrees 0, row 1 points at 90°, row 2 at 45°, row 3 at 0° and row 8
            ' at −225°. Each row subtracts another 45°, so the arrow turns with the building while
            ' the house icon stays fixed.
            Dim arrowAngle As Angle = (App.AW.CurrentDocument.DesignSettings.NorthAngleDegrees + 90 - (r - 1) * 45) * Angle.OneDegree
            Dim symbol As EntityList2D = New EntityList2D
            Dim arrow As EntityList2D = Shapes2D.FilledArrow.Transform(1, 0)
            arrow = arrow.Transform(1, arrowAngle.AsRadians, New PointF)
            symbol.AddRange(homeIcon)
            symbol.AddRange(arrow)
            t.Cell(r, 1).Entities = symbol
            t.Cell(r, 1).MinHeight = 45
            ' Recalculated on every pass because the previous pass rotated the exposures;
            ' FrontDoorWall and LoadResult below are read from this new result.
            Calculations.Calculate(csabuilding)
            If csabuilding.FrontDoorWall Is Nothing Then
                t.Cell(r, 0).Text = "Not Specified"
            Else
                ' The orientation whose front-door exposure matches the document's cached building
                ' is marked "(Current)".
                If App.AW.CurrentDocument.Cached_CSABuilding.FrontDoorWall.Exposure = csabuilding.FrontDoorWall.Exposure Then
                    t.Cell(r, 0).Text = csabuilding.FrontDoorWall.Exposure.ToString + " (Current)"
                Else
                    t.Cell(r, 0).Text = csabuilding.FrontDoorWall.Exposure.ToString
                End If
            End If
            t.Cell(r, 2).Text = csabuilding.LoadResult.HeatGain.TotalLoad.toStringWithUnits(MeasureInputTemplates.HeatLossTemplate)
            ' Strict greater-than keeps the first row that reaches the maximum as maxRow.
            If csabuilding.LoadResult.HeatGain.TotalLoad > maxload Then
                maxload = csabuilding.LoadResult.HeatGain.TotalLoad
                maxRow = r
            End If
            ' Rotation happens after the row is recorded, so the next row sees the next
            ' orientation.
            RotateBuildingCCW(csabuilding)

        Next

        For r As Integer = 1 To 8
            ' Matching on formatted text also bolds any other row whose load shows the same
            ' maximum at the displayed precision.
            If t.Cell(r, 2).Text = maxload.toStringWithUnits(MeasureInputTemplates.HeatLossTemplate) Then
                t.Cell(r, 0).TableCellStyle.FontStyle = FontStyle.Bold
                t.Cell(r, 2).TableCellStyle.FontStyle = FontStyle.Bold
            End If
        Next
        t.Cell(maxRow, 0).TableCellStyle.FontStyle = FontStyle.Bold
        t.Cell(maxRow, 2).TableCellStyle.FontStyle = FontStyle.Bold
        t.SetFontSize(12)
        t.Style.FooterStyle.FontSize = 7
        Return t

    End Function

    ''' <summary>
    ''' Turns the building one exposure step by passing −1 to RotateExposure for each wall. Each
    ''' window is given its wall's new exposure so the two stay consistent. Horizontal skylights
    ''' keep their exposure, and sloped skylights are stepped the same way as walls.
    ''' </summary>
    Public Shared Sub RotateBuildingCCW(building As CSABuilding)

        For Each wall As AboveGradeWall In building.Rooms.Walls
            wall.Exposure = Calculations.RotateExposure(wall.Exposure, -1)
            For Each win As Belderio.HeatLoss.CSA2012.Window In wall.Windows
                win.Exposure = wall.Exposure
            Next
        Next

        For Each sk As Belderio.HeatLoss.CSA2012.Skylight In building.Rooms.Ceilings.Skylights
            If Not sk.IsHorizontal Then
                sk.Exposure = Calculations.RotateExposure(sk.Exposure, -1)

            End If
        Next

    End Sub

    ''' <summary>
    ''' Gives every window in all rooms the same interior shading value.
    ''' </summary>
    Private Shared Sub setAllWindows(csabuilding As CSABuilding, glazingInteriorShading As GlazingInteriorShading)
        For Each w In csabuilding.Rooms.Windows
            w.InternalShading = glazingInteriorShading
        Next
    End Sub

    ''' <summary>
    ''' Every entity stays visible; this view only adds the overlay table.
    ''' </summary>
    Public Function IsEntityVisible(entity As CADEntity) As Object Implements Belderio.CAD.Application.IRenderView.IsEntityVisible
        Return True
    End Function
End Class
