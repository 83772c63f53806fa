' Lets the user pick a side of an existing circuit and adds a new circuit offset from it by the
' default drawing spacing. While the cursor moves, GetDragObjects previews the offset polyline
' built by CreateOffsetPolyline. On a left-button pick, Finish builds the same polyline, adds it
' as a new circuit and starts a fresh offset operation on that circuit, so repeated picks chain
' offsets one after another. Right clicks open a popup instead.
Imports System.Windows.Forms

Imports Belderio.CAD.Application
Imports Belderio.CAD.Geometry
Imports Belderio.CAD.Document
Imports Belderio.CAD.Document.DrawingEntities
Imports Belderio.UI

Public Class OffsetCircuitOperation
    Inherits PickSinglePointOperation

    Private mCircuit As Circuit
    Private SameLevel As Boolean = False
    Private Distance As Integer = 1

    Public Sub New(ByVal circuit As Circuit)
        MyBase.New()
        mCircuit = circuit
    End Sub

    Public Overrides ReadOnly Property OperationText As String
        Get
            Return "Offset Circuit"
        End Get
    End Property

    Public Overrides Sub Start()
        MyBase.Start()
        MyBase.RaiseEventInstruction("Press 'Esc' or 'Enter' when done.")
    End Sub

    Public Overrides Sub Paint(Render As CAD.ViewRenderer)
    End Sub

    Public Overrides Sub Paint3D()
    End Sub

    Public Overrides Sub KeyDown(KeyCode As System.Windows.Forms.Keys, Shift As Integer)
        ' M flips SameLevel and Return cancels the operation; base KeyDown still runs for every
        ' key.
        If KeyCode = Keys.M Then SameLevel = Not SameLevel

        If KeyCode = Keys.Return Then Cancel()

        MyBase.KeyDown(KeyCode, Shift)
    End Sub

    ''' <summary>
    ''' Preview is the base drag objects plus the offset polyline's vectors. When the offset cannot
    ''' be built, nothing is added.
    ''' </summary>
    Protected Overrides Function GetDragObjects(ByVal point As PointG, ByVal SnapResults As Snap.SnapResult) As DragObjectsCollection
        Dim Drags As DragObjectsCollection = MyBase.GetDragObjects(point, SnapResults)

        Dim polylineDistance As CAD.Geometry.Polyline = Me.CreateOffsetPolyline(point)
        If polylineDistance IsNot Nothing Then
            Drags.AddVectors(polylineDistance.SequentialVectorization)
        End If

        Return Drags

    End Function

    ''' <summary>
    ''' Converts the document's default circuit draw spacing into world units for the current
    ''' floorplan. It is overridable so subclasses can use another distance.
    ''' </summary>
    Protected Overridable ReadOnly Property SpacingWorld As Double
        Get
            Return App.AW.CurrentDocument.CurrentFloorplan.ConvertToWorld(App.AW.CurrentDocument.RadiantDesignDefaults.DrawCircuitSpacing)

        End Get
    End Property

    Private Function CreateOffsetPolyline(ByVal pointG As PointG) As CAD.Geometry.Polyline


        Try
            ' Side comes from the circuit segment nearest the cursor: a cursor on its left gives
            ' -SpacingWorld, otherwise +SpacingWorld. With a spacing of 12 world units, a cursor
            ' left of that segment gives a miter offset of -12.
            Dim nearestVector As Vector = mCircuit.Polyline.SequentialVectorization.NearestVEctor(pointG)
            Dim Side As Double
            If nearestVector.IsLeftTurn(pointG) Then
                Side = -SpacingWorld
            Else
                Side = SpacingWorld
            End If

            Dim newpolyline As CAD.Geometry.Polyline = mCircuit.Polyline.MiterPolyline(Side)

            Return newpolyline
        Catch
            Return Nothing
        End Try
    End Function

    Protected Overrides Sub Finish()
        Dim PolylineOld As CAD.Geometry.Polyline = mCircuit.Polyline.Clone()

        Dim newpolyline As CAD.Geometry.Polyline = CreateOffsetPolyline(Me.SelectedPoint)
        If newpolyline IsNot Nothing Then
            App.AW.BeginTransaction("Offset Polyline")

            ' Only the polyline is set on the new circuit.
            Dim newCircuit As New Circuit()
            newCircuit.Polyline = newpolyline

            App.AW.CurrentDocument.CurrentFloorplan.Entities.Add(newCircuit)
            App.AW.CommitTransaction()

            ' The next operation starts from the new circuit, so the following offset is measured
            ' from it rather than from the original.
            App.AW.MainForm.StartDrawingOperation(New OffsetCircuitOperation(newCircuit))
        End If
    End Sub

    Public Overrides Sub MouseDown(Button As System.Windows.Forms.MouseButtons, xScreen As Long, yScreen As Long, xWorld As Double, yWorld As Double)
        ' Only the left button reaches the base point pick.
        If Button = MouseButtons.Left Then MyBase.MouseDown(Button, xScreen, yScreen, xWorld, yWorld)
    End Sub


    Public Overrides Sub MouseUp(ByVal Button As System.Windows.Forms.MouseButtons, ByVal xScreen As Long, ByVal yScreen As Long, ByVal xWorld As Double, ByVal yWorld As Double)
        ' Left releases complete the pick, while right releases only open the popup.
        If Button = MouseButtons.Left Then MyBase.MouseUp(Button, xScreen, yScreen, xWorld, yWorld)

        If Button = MouseButtons.Right Then

            ShowPopup()

        End If

    End Sub

    Protected Overridable Sub ShowPopup()
        App.AW.ShowPopup(GetPopupItems, System.Windows.Forms.Cursor.Position)
    End Sub

    ''' <summary>
    ''' Left empty, so this operation sets up no snapping of its own.
    ''' </summary>
    Protected Overrides Sub SetupSnap()

    End Sub

    ''' <summary>
    ''' Every point is accepted.
    ''' </summary>
    Protected Overrides Function ValidatePoint(point As PointG) As Boolean
        Return True
    End Function

End Class
