' Two developer test commands that build a loop-layout branch tree and show the generated circuit.
' Both implement ICommand with no images, no shortcut, an empty tooltip and CanExecute always
' True. TestBranchesCommand builds a fixed comb of polylines, turns the circuit from
' GenerateCircuit2 into a Circuit entity on the current floorplan and regenerates it.
' TestJoistSRCommand starts from the first selected circuit entry and derives a shrunken loop
' polygon and the joist cavity vectors. It then draws those vectors and the generated circuit as
' test vectors and refreshes the view.
Imports Belderio.CAD.Document.DrawingEntities
Imports Belderio.CAD.Geometry
Imports Belderio.CAD.Application
Imports Belderio.LoopCAD.LoopLayout
Public Class TestBranchesCommand
    Implements ICommand
    Private ReadOnly Property Image As Image Implements ICommand.LargeImage
        Get
            Return Nothing
        End Get
    End Property

    Public Function CanExecute() As Boolean Implements ICommand.CanExecute
        Return True
    End Function

    Private ReadOnly Property Shortcut() As DevComponents.DotNetBar.eShortcut Implements ICommand.Shortcut
        Get
            Return DevComponents.DotNetBar.eShortcut.None
        End Get
    End Property

    Private ReadOnly Property SmallImage() As Image Implements ICommand.SmallImage
        Get
            Return Nothing
        End Get
    End Property

    Private ReadOnly Property ICommand_Text() As String Implements ICommand.Text
        Get
            Return "Test Branches"
        End Get
    End Property

    Private ReadOnly Property ICommand_ToolTipText() As String Implements ICommand.ToolTipText
        Get
            Return ""
        End Get
    End Property

    Public Sub Execute() Implements ICommand.Execute
        ' The root branch is a horizontal segment 72 units long along the x-axis, starting at the
        ' origin.
        Dim polyline As New Polyline()
        App.AW.TestVectors.Clear()
        polyline.Points.AddNew(0, 0)
        polyline.Points.AddNew(72, 0)
        Dim rootBranch As New LoopLayout.Branch(polyline)
        ' Child branches stand at x = i*12, so i = 1..5 gives x = 12, 24, 36, 48 and 60, all
        ' strictly inside the root's 0..72 span, each rising 110 units.
        For i As Integer = 1 To 5
            Dim polyline1 As New Polyline()
            polyline1.Points.AddNew(i * 12, 0)
            polyline1.Points.AddNew(i * 12, 110)
            rootBranch.AddBranch(polyline1)
            Dim polyline2 As New Polyline()
            polyline2.Points.AddNew(i * 12, 0)
            polyline2.Points.AddNew(i * 12, -110)
        Next
        ' An exception anywhere in this block ends the command silently, with no error shown.
        Try
            Dim circuitPolyline As Polyline = rootBranch.GenerateCircuit2
            ' The generated polyline's point list becomes the new Circuit's vertices. Regen runs
            ' only after the entity is in the floorplan's collection.
            Dim circuit As New CAD.Document.DrawingEntities.Circuit(circuitPolyline.Points)
            App.AW.CurrentDocument.CurrentFloorplan.Entities.Add(circuit)
            circuit.Regen()
        Catch ex As Exception
        End Try
    End Sub
End Class

Public Class TestJoistSRCommand
    Implements ICommand
    Private ReadOnly Property Image As Image Implements ICommand.LargeImage
        Get
            Return Nothing
        End Get
    End Property

    Public Function CanExecute() As Boolean Implements ICommand.CanExecute
        Return True
    End Function

    Private ReadOnly Property Shortcut() As DevComponents.DotNetBar.eShortcut Implements ICommand.Shortcut
        Get
            Return DevComponents.DotNetBar.eShortcut.None
        End Get
    End Property

    Private ReadOnly Property SmallImage() As Image Implements ICommand.SmallImage
        Get
            Return Nothing
        End Get
    End Property

    Private ReadOnly Property ICommand_Text() As String Implements ICommand.Text
        Get
            Return "Test Joist SR"
        End Get
    End Property

    Private ReadOnly Property ICommand_ToolTipText() As String Implements ICommand.ToolTipText
        Get
            Return ""
        End Get
    End Property

    Public Sub Execute() Implements ICommand.Execute
        Try
            ' Takes the first selected CircuitEntry. With none selected, indexing the filtered
            ' result throws and the outer Catch ends the command without any change.
            Dim se As CAD.Document.CircuitEntry = DirectCast(App.AW.CurrentDocument.SelectedObjects.FilterByType(GetType(CAD.Document.CircuitEntry))(0), CAD.Document.CircuitEntry)
            Dim room As CAD.Document.IRadiantArea = DirectCast(se.Room, CAD.Document.IRadiantArea)
            ' The joist area is the one containing the midpoint of the entry's vector.
            Dim ja As CAD.Document.DrawingEntities.JoistArea = App.AW.CurrentDocument.CurrentFloorplan.JoistAreas.FindJoistAreaAtPoint(se.Vector.GetMidPoint)
            Dim lpoly As CAD.Geometry.GeneralPolygon = LoopLayout.CircuitLayout.GetLoopPolygon(room, se)
            ' The loop boundary is inset by 6.0 drawing units before any facing lines are found.
            lpoly.OuterPolygon = lpoly.OuterPolygon.ShrinkPolygon(6.0)
            ' Adding PI/2 orients the bounding rectangle perpendicular to the joist direction.
            Dim boundingRectangle As CAD.Geometry.Polygon = lpoly.OuterPolygon.RelativeBoundingRectangle(ja.JoistSettings.DirectionVector.AngleRadians + System.Math.PI / 2.0)
            Dim lines = lpoly.OuterPolygon.PolylinesFacingBoundingVector(boundingRectangle.EdgeVectors(1))
            If lines.Count > 0 Then
                Dim sd = lines(0).SequentialVectorization
            End If

            ' Clearing first means only this run's cavity vectors and circuit appear as test
            ' vectors.
            App.AW.TestVectors.Clear()
            Dim vectors As VectorCollection = ja.JoistCavityVectors(lpoly)
            App.AW.TestVectors.Add(ja.JoistCavityVectors(lpoly))
            Dim rootBranch As New LoopLayout.Branch(lines(0))
            For Each vec As Vector In vectors
                If Not rootBranch.Polyline.IsPointOnPolyline(vec.Point1) Then
                End If
            Next
            ' The inner Try keeps the cavity vectors displayed and the view refreshed even when
            ' circuit generation fails.
            Try
                Dim circuitPolyline As Polyline = rootBranch.GenerateCircuit
                App.AW.TestVectors.Add(circuitPolyline.SequentialVectorization)
            Catch
            End Try
            App.AW.MainForm.CurrentView.RefreshView()

        Catch
        End Try
    End Sub
End Class
