' Circuit pull tool that previews, at the cursor, a box one circuit spacing long, aligned with the
' circuit run under the cursor. Snap vectors come from every circuit's polyline. They are rebuilt
' whenever the document's circuit draw spacing changes, so the preview size follows the setting.
Imports Belderio.CAD.Geometry
Imports Belderio.CAD.Document
Imports Belderio.CAD.Application
Imports System.ComponentModel
Imports Belderio.CAD

Public Class CircuitQuickPulloutOperation
    Inherits PickTwoPointOperation

#Region "Declarations"
    Private WithEvents m_RadiantSettings As RadiantDesignDefaults

#End Region

    Sub New()
        m_RadiantSettings = App.AW.CurrentDocument.RadiantDesignDefaults
    End Sub

    Private Sub m_RadiantSettings_CircuitDrawSpacingChanged(sender As Object, e As EventArgs) Handles m_RadiantSettings.CircuitDrawSpacingChanged
        ResetSnap()
    End Sub

    ''' <summary>
    ''' Clearing first stops SetupSnap from adding each circuit's vectors a second time.
    ''' </summary>
    Public Sub ResetSnap()
        m_SnapData.SnapVectors.Clear()
        SetupSnap()
    End Sub

    Public Overrides ReadOnly Property OperationText() As String
        Get
            Return "Circuit Pull"
        End Get
    End Property

    Public Overrides Sub Paint3D()

    End Sub


    ''' <summary>
    ''' Converts the document's draw spacing from drawing units to world units through the current
    ''' floorplan.
    ''' </summary>
    Protected Overridable ReadOnly Property SpacingWorld() As Double
        Get
            Dim DR As CADDrawing = App.AW.CurrentDocument.CurrentFloorplan
            Return DR.ConvertToWorld(App.AW.CurrentDocument.RadiantDesignDefaults.DrawCircuitSpacing)
        End Get
    End Property

    Private ReadOnly Property GapSize() As Double
        Get
            Return SpacingWorld
        End Get
    End Property


    Protected Overrides Function GetDragObjects(point As PointG, SnapResults As CAD.Application.Snap.SnapResult) As DragObjectsCollection
        Dim DOC As New DragObjectsCollection
        ' Builds a vector that starts and ends at the cursor, stretches it to the gap size and
        ' turns it to the angle of the circuit vector under the cursor. When no vector is found
        ' there, the preview is empty.
        Dim SV As Vector = m_SnapData.SnapVectors.VectorAtXY(point.X, point.Y, -1)
        If SV IsNot Nothing Then
            Dim V As New Vector(point.Clone, point.Clone)
            V.SetLength(GapSize)
            V.Rotate(point, SV.AngleRadians)
            DOC.AddVectors(V.BoundingPolygon(2).EdgeVectors)
        End If
        Return DOC
    End Function


    Protected Overrides Sub SetupSnap()
        For Each c As DrawingEntities.Circuit In App.AW.CurrentDocument.CurrentFloorplan.Circuits
            m_SnapData.SnapVectors.Add(c.Polyline.SequentialVectorization)
        Next
        ' Nearest snapping is forced, so the cursor is pulled onto the closest circuit vector.
        m_SnapData.ForceSnapToNearest = True
    End Sub

    Protected Overrides Function ValidatePoint(point As PointG) As Boolean
        Return True
    End Function


End Class
