' Estimates two things for radiant-heating circuits in a CAD floorplan: where the tubing crosses
' joists, and how many bends the tubing makes. Both results can be turned into report tables.
' Joist penetrations come from intersecting the floorplan's joist vectors with the circuit vectors
' of each room whose panel runs tubing in joists, with optional merging of nearby hits. Turn
' counts come from walking each circuit polyline vector by vector: short perpendicular links count
' as 180° turns, and other corners are filleted and classified by sweep angle. Per-area results
' are merged with CircuitTurnCountData.Add and grouped by panel structure name for the
' project-wide reports.
Imports Belderio.CAD.Application
Imports Belderio.CAD.Document
Imports Belderio.CAD.Document.DrawingEntities
Imports Belderio.CAD.Geometry
Imports Belderio.Radiant

Public Class CircuitJoistPenetrationCounter
  Private Sub New()

  End Sub
  ''' <summary>
  ''' Uses the joist vectors of the room's whole floorplan, so any joist crossing this room's tubing
  ''' is found, and returns a new collection holding the room's points.
  ''' </summary>
  Public Shared Function FindJoistPenetrations(room As Room, combineTolerance As Double) As PointCollection
    Dim result As New PointCollection
    Dim vc = room.Floorplan.JoistAreas.AllJoistVectors
    result.AddPoints(FindJoistPenetrationsForRoom(room, vc, combineTolerance))
    Return result
  End Function
  ''' <summary>
  ''' Collects points room by room. Merging by combineTolerance happens only inside each room, so
  ''' two rooms can report coincident points.
  ''' </summary>
  Public Shared Function FindJoistPenetrations(floorplan As FloorplanDrawing, combineTolerance As Double) As PointCollection
    Dim result As New PointCollection
    Dim vc = floorplan.JoistAreas.AllJoistVectors

    For Each r As Room In floorplan.Rooms
      result.AddPoints(FindJoistPenetrationsForRoom(r, vc, combineTolerance))
    Next
    Return result
  End Function
  ''' <summary>
  ''' Returns an empty collection unless the room is radiant conditioned and its panel puts tubing
  ''' in joists. Every joist vector is then tested against every tubing vector.
  ''' </summary>
  Private Shared Function FindJoistPenetrationsForRoom(room As Room, vectorCollection As VectorCollection, combineTolerance As Double) As PointCollection
    Dim result As New PointCollection
    If room.IsRadiantConditioned = False Then Return result
    If room.RadiantPanel.RadiantPanel.IsTubingInJoists = False Then Return result
    Dim tubing As New VectorCollection
    For Each cs As CircuitSegment In room.RadiantPanel.CircuitSegments
      ' Segments without a room are skipped. A segment is kept only if its own room's panel also
      ' has tubing in joists, and that room can differ from the one being counted.
      If cs.Room Is Nothing = False Then
        If cs.Room.RadiantPanel.RadiantPanel.IsTubingInJoists Then tubing.Add(cs.Vectors)
      End If
    Next
    For Each jv As Vector In vectorCollection
      For Each pv As Vector In tubing
        If jv.CanVectorsIntersect(pv) Then
          Dim ip = jv.IntersectPoint(pv)
          If ip Is Nothing = False Then
            ' With a positive tolerance, a hit is dropped when the nearest point already kept is
            ' within that distance. For example, with tolerance 2 and a kept point at (10,0), a
            ' new hit at (11,0) is 1 away and is not added. Zero or a negative tolerance keeps
            ' every intersection, duplicates included.
            If combineTolerance > 0 Then
              Dim cp = result.NearestPointXY(ip)
              If cp Is Nothing = False AndAlso cp.DistancePointToPoint(ip) <= combineTolerance Then
              Else
                result.Add(ip)
              End If
            Else
              result.Add(ip)
            End If
          End If
        End If
      Next
    Next
    Return result
  End Function
  ''' <summary>
  ''' Builds one header row plus one row per floorplan, each showing the floorplan name and its
  ''' unmerged penetration count, since a tolerance of 0 is passed.
  ''' </summary>
  Public Shared Function TableReport(doc As CADDocument) As Table
    Dim result As New Table
    result.SetTableSize(doc.Floorplans.Count + 1, 2)
    result.Title = "Joist Penetration Report"
    result.Style.CellPadding = 5
    result.Cell(0, 0).Text = "Panel Type"
    result.Cell(0, 1).Text = "Count"
    Dim i As Integer = 1
    For Each fp As FloorplanDrawing In doc.Floorplans
      Dim pen As PointCollection = FindJoistPenetrations(fp, 0)
      result.Cell(i, 0).Text = fp.Name
      result.Cell(i, 1).Text = pen.Count
      i += 1
    Next

    result.FooterText = "Includes estimated penetrations for the entire project." & vbCrLf & "Only includes room with circuits in joists."
    result.SetFontSize(12)
    result.Style.FooterStyle.FontSize = 7
    result.MinWidth = 350
    Return result
  End Function

End Class
Public Class CircuitTurnCounter
  ''' <summary>
  ''' Fillets with a sweep of this many degrees or less are not counted as turns.
  ''' </summary>
  Const circuitTurnLimit As Integer = 30
  'Define tolerance for angle
  Const angleTol As Double = 10
  ''' <summary>
  ''' Default upper length for the short link vector in the 180° test, used by the single-argument
  ''' CountTurns.
  ''' </summary>
  Private Const maxEndLengthtTol As Double = 14
  Private Sub New()

  End Sub
  ''' <summary>
  ''' Returns one entry per panel structure name, in the order GetPanelStructures finds them,
  ''' summing the turns of every radiant area whose panel uses that name. Names with no counted
  ''' turns are left out.
  ''' </summary>
  Public Shared Function ProjectCount(doc As CADDocument) As List(Of (panel As String, data As CircuitTurnCountData))
    Dim result As New List(Of (panel As String, data As CircuitTurnCountData))
    Dim ps As IList(Of RadiantPanelStructure) = GetPanelStructures(doc)

    For Each p As RadiantPanelStructure In ps
      Dim pCount As New CircuitTurnCountData
      For Each fp As FloorplanDrawing In doc.Floorplans
        For Each z As IRadiantArea In fp.RadiantAreas()
          If z.RadiantPanel.RadiantPanel.PanelStructure Is Nothing Then Continue For
          Dim st As String = z.RadiantPanel.RadiantPanel.PanelStructure.Name
          If st = p.Name Then
            pCount = pCount.Add(CountTurns(z))
          End If

        Next
      Next

      If pCount.HasData Then
        Dim rv As New ValueTuple(Of String, CircuitTurnCountData)(p.Name, pCount)
        result.Add(rv)
      End If
    Next

    Return result
  End Function
  ''' <summary>
  ''' Uses the same grouping as ProjectCount but writes text: a heading per structure, then
  ''' CircuitTurnCountData.ToString. Structures without turns are skipped.
  ''' </summary>
  Public Shared Function ProjectReport(doc As CADDocument) As String
    Dim sb As New Text.StringBuilder
    sb.AppendLine("Circuit Turns")

    Dim ps As IList(Of RadiantPanelStructure) = GetPanelStructures(doc)

    For Each p As RadiantPanelStructure In ps
      Dim pCount As New CircuitTurnCountData
      For Each fp As FloorplanDrawing In doc.Floorplans
        For Each z As IRadiantArea In fp.RadiantAreas()
          If z.RadiantPanel.RadiantPanel.PanelStructure Is Nothing Then Continue For
          Dim st As String = z.RadiantPanel.RadiantPanel.PanelStructure.Name
          If st = p.Name Then
            pCount = pCount.Add(CountTurns(z))
          End If

        Next
      Next

      If pCount.HasData Then
        sb.AppendLine("-- " & p.Name & " --")
        sb.AppendLine(pCount.ToString())
        sb.AppendLine()

      End If
    Next

    Return sb.ToString()
  End Function
  ''' <summary>
  ''' Sizes the table from ProjectCount, with one header row plus one row per panel structure, and
  ''' columns for the 180°, 90°, under-90° and over-90° counts.
  ''' </summary>
  Public Shared Function TableReport(doc As CADDocument) As Table
    Dim report As List(Of (panel As String, data As CircuitTurnCountData)) = CircuitTurnCounter.ProjectCount(doc)
    Dim result As New Table
    result.SetTableSize(report.Count + 1, 5)
    result.Title = "Circuit Bend Report"
    result.Style.CellPadding = 5
    result.Cell(0, 0).Text = "Panel Type \ Turn Angle"
    result.Cell(0, 1).Text = "180°"
    result.Cell(0, 2).Text = "90°"
    result.Cell(0, 3).Text = "< 90°"
    result.Cell(0, 4).Text = "> 90°"
    Dim i As Integer = 1
    For Each t As (panel As String, data As CircuitTurnCountData) In report
      result.Cell(i, 0).Text = t.panel
      result.Cell(i, 1).Text = t.data.Turns180.Count.ToString
      result.Cell(i, 2).Text = t.data.Turns90.Count.ToString
      result.Cell(i, 3).Text = t.data.PartialTurnsUnder90.Count.ToString
      result.Cell(i, 4).Text = t.data.PartialturnsOver90.Count.ToString
      i += 1
    Next

    result.FooterText = "Includes estimated turns for the entire project." & vbCrLf & "Does not include any turns < 30° or circuits outside room areas."
    result.SetFontSize(12)
    result.Style.FooterStyle.FontSize = 7
    Return result
  End Function
  ''' <summary>
  ''' Collects distinct panel structures across all floorplans by comparing names. The first
  ''' structure seen for a name is kept, and areas with no structure are ignored.
  ''' </summary>
  Private Shared Function GetPanelStructures(doc As CADDocument) As IList(Of RadiantPanelStructure)
    Dim result As New List(Of RadiantPanelStructure)
    For Each fp As FloorplanDrawing In doc.Floorplans
      For Each ra As IRadiantArea In fp.RadiantAreas
        If ra.RadiantPanel.RadiantPanel.PanelStructure Is Nothing Then Continue For
        Dim ps = ra.RadiantPanel.RadiantPanel.PanelStructure
        Dim f As Boolean = False
        For Each p In result
          If p.Name = ps.Name Then f = True
        Next
        If f = False Then result.Add(ps)
      Next
    Next

    Return result
  End Function
  ''' <summary>
  ''' Holds the midpoint of each counted turn, grouped by kind, so each count is the size of its
  ''' collection.
  ''' </summary>
  Public Class CircuitTurnCountData
    Public Property Turns180 As New PointCollection 'Circuit turns 180° and left in place
    Public Property Turns90 As New PointCollection 'Circuit turns 90° and left in place
    Public Property PartialTurnsUnder90 As New PointCollection 'Circuit turns less than 90° and left in place. May over estimate.
    Public Property PartialturnsOver90 As New PointCollection 'Circuit turns greater than 90° and left in place. May under estimate.
    ''' <summary>
    ''' Builds a new instance holding the points of both operands and leaves both unchanged, which
    ''' is why callers reassign the result.
    ''' </summary>
    Public Function Add(data As CircuitTurnCountData) As CircuitTurnCountData
      Dim result As New CircuitTurnCountData
      result.Turns180.AddPoints(Me.Turns180)
      result.Turns180.AddPoints(data.Turns180)
      result.Turns90.AddPoints(Me.Turns90)
      result.Turns90.AddPoints(data.Turns90)
      result.PartialTurnsUnder90.AddPoints(Me.PartialTurnsUnder90)
      result.PartialTurnsUnder90.AddPoints(data.PartialTurnsUnder90)
      result.PartialturnsOver90.AddPoints(Me.PartialturnsOver90)
      result.PartialturnsOver90.AddPoints(data.PartialturnsOver90)
      Return result
    End Function
    Friend Function HasData() As Boolean
      Return Turns180.Count > 0 Or Turns90.Count > 0 Or PartialTurnsUnder90.Count > 0 Or PartialturnsOver90.Count > 0
    End Function
    ''' <summary>
    ''' The 180° and 90° lines are always written, even at zero, while the partial-turn lines appear
    ''' only when they have points.
    ''' </summary>
    Public Overrides Function ToString() As String
      Dim result As String = String.Empty
      result &= "180° - " & Me.Turns180.Count & vbCrLf
      result &= "90° - " & Me.Turns90.Count & vbCrLf
      If Me.PartialTurnsUnder90.Count > 0 Then
        result &= "< 90° - " & Me.PartialTurnsUnder90.Count & vbCrLf
      End If
      If Me.PartialturnsOver90.Count > 0 Then
        result &= "> 90° - " & Me.PartialturnsOver90.Count & vbCrLf
      End If


      Return result
    End Function

  End Class
  ''' <summary>
  ''' Sums CountTurns over every radiant area of the floorplan.
  ''' </summary>
  Public Shared Function CountTurns(fp As FloorplanDrawing) As CircuitTurnCountData
    Dim result As New CircuitTurnCountData

    For Each z In fp.RadiantAreas
      result = result.Add(CountTurns(z))
    Next

    Return result
  End Function

  Public Shared Function CountTurns(rm As IRadiantArea) As CircuitTurnCountData
    Return CountTurns(rm, maxEndLengthtTol)
  End Function

  ''' <summary>
  ''' For each circuit segment not marked IsBelow, the polyline is split into consecutive vectors
  ''' and zero-length ones are removed. Each vector is then checked first as a possible 180° link
  ''' and otherwise as a corner with the vector before it.
  ''' </summary>
  Public Shared Function CountTurns(rm As IRadiantArea, maxEndLength As Double) As CircuitTurnCountData
    Dim polygon As Polygon = Nothing

    Dim result As New CircuitTurnCountData
    If rm.RadiantPanel.CircuitSegments Is Nothing = False Then
      For Each cs As CircuitSegment In rm.RadiantPanel.CircuitSegments.Clone
        If cs.IsBelow Then Continue For
        'Update segments to remove tiny vectors.
        Dim v As VectorCollection = cs.Polyline.SequentialVectorization.DeepClone
        v.RemoveZeroLengthVectors()
        ' Both neighbours of a 180° link must be longer than this. A corner vector longer than
        ' four times it (24) passes the inside test below.
        Dim minimumFilletLength As Double = 6
        Dim lastFillet As Boolean = False
        For Each vector In v
          Dim pv As Vector = v.PreviousVector(vector)
          Dim nv As Vector = v.NextVector(vector)
          Dim filletDone As Boolean = False

          'Incase someone draws a free circuit and bends it 180 degrees
          'Look for short vectors that are perpendicular to the incoming and next vector.
          'assume a 180 turn if found.
          If vector.Length <= maxEndLength Then
            ' A 180° turn is counted when a vector no longer than maxEndLength sits between two
            ' neighbours that are each perpendicular to it within angleTol, both longer than
            ' minimumFilletLength, and not pointing the same way.
            If pv Is Nothing = False And nv Is Nothing = False Then
              If pv.Length > 0 And nv.Length > 0 Then
                If pv.IsPerpendicularTo(vector, angleTol) And nv.IsPerpendicularTo(vector, angleTol) Then
                  ' The angle difference is wrapped into the range -π to π. Neighbours at 0 and π
                  ' give magnitude π and count as a U turn, while neighbours both at 0 form a
                  ' step, give 0, and count nothing.
                  If Math.Abs(Math.IEEERemainder(pv.AngleRadians - nv.AngleRadians, 2 * Math.PI)) > 0.1 Then
                    If pv.Length > minimumFilletLength And nv.Length > minimumFilletLength Then
                      filletDone = True
                      result.Turns180.Add(vector.GetMidPoint)
                    End If 'segments long enough
                  End If 'vectors not parallel to each other (c shapes)
                End If 'Perpenicular to adjacent vectors
              End If 'Non-zero length
            End If 'Not nothing 
          End If 'End transition vector length test



          'In event of a 180' trnsition caused by short vectors, do'nt attempt to fillet this vector.
          If pv Is Nothing = False And filletDone = False And lastFillet = False Then
            ' Reached only when there is a previous vector and neither this vector nor the
            ' previous one was a 180° link, so the link's corners are not counted again as bends.
            ' Direction changes below this small angle are ignored.
            If Math.Abs(pv.AngleBetween(vector)) > 0.04908738521234052 Then 'Ignore angles < 3"


              Dim inside As Boolean = PolygonInside(polygon, vector.Points)
              Dim insidep As Boolean = PolygonInside(polygon, pv.Points)
              ' Each of the two vectors must either have no point inside the polygon or be longer
              ' than 24 before a fillet is tried.
              If (inside = False Or vector.Length > minimumFilletLength * 4) And (insidep = False Or pv.Length > minimumFilletLength * 4) Then
                Dim mm As Double = pv.Point2.Tag
                If mm = 0 Then mm = 6
                pv.Point2.Tag = 3
                mm = 3
                ' Fillets the corner with radius 3 and uses the arc's midpoint as the turn
                ' location. If no arc is returned, nothing is counted.
                Dim f As Arc = pv.Fillet(vector, mm)
                If f Is Nothing = False Then
                  Dim u As PointG = f.MidPoint
                  If Math.Abs(f.SweepAngleDegrees) > circuitTurnLimit Then
                    ' The absolute sweep must be above 30. Within 10 of 90 (between 80 and 100,
                    ' exclusive) counts as a 90° turn, below 80 as under 90, and the rest as over
                    ' 90. For example, 45 goes under, 95 is a 90° turn, and both exactly 80 and
                    ' 135 go over.
                    If Math.Abs(Math.Abs(f.SweepAngleDegrees) - 90) < angleTol Then
                      result.Turns90.Add(u)
                    ElseIf Math.Abs(f.SweepAngleDegrees) < 80 Then 'Less than 80 degree turn 
                      result.PartialTurnsUnder90.Add(u)
                    Else
                      result.PartialturnsOver90.Add(u)
                    End If
                  End If

                End If
              End If
            End If


          End If

          ' Carries the 180° flag to the next vector, so that vector's corner with the link is
          ' skipped.
          lastFillet = filletDone
        Next
      Next
    End If

    Return result
  End Function
  ''' <summary>
  ''' Returns False when there is no polygon, otherwise whether any of the points lie inside it.
  ''' </summary>
  Private Shared Function PolygonInside(polygon As Polygon, points As PointCollection) As Boolean
    If polygon Is Nothing Then Return False
    Return polygon.AnyPointsInside(points)
  End Function
End Class
