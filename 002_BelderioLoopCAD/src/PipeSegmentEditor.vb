Imports System.ComponentModel
Imports Belderio.CAD.Document
Imports Belderio.CAD.Geometry
Imports Belderio.CAD.Application
Imports Belderio.Units
Imports System.Windows.Forms
''' <summary>
''' Entity editor object to manage resizing a pipe entity and moving a pipe entity.
''' </summary>
Public Class PipeSegmentEditor
    Inherits EntityEditor
    '
    Dim _pipeSegment As PipeLineSegmentSubEntity
    '
    ''' <summary>
    ''' Standard constructor
    ''' </summary>
    ''' <param name="pipeSegment">The pipe to be edited.</param>
    Sub New(pipeSegment As PipeLineSegmentSubEntity)
        ' Grip points and the highlight are read from this segment's vector on each access rather
        ' than stored in the editor.
        _pipeSegment = pipeSegment
    End Sub
    '
    ''' <summary>
    ''' Gets the grip points.
    ''' </summary>
    ''' <value></value>
    Public Overrides ReadOnly Property GripPoints As EditorThingCollection
        Get
            ' A new collection is built on every read, with one grip at each end of the segment
            ' tagged "P1" and "P2". Callers get a different instance each time.
            Dim z As New EditorThingCollection
            '
            z.Add(New GripPoint(_pipeSegment.Vector.Point1, "P1"))
            z.Add(New GripPoint(_pipeSegment.Vector.Point2, "P2"))
            '
            Return z
        End Get
    End Property
    ''' <summary>
    ''' 2D rendes the editable thing.
    ''' </summary>
    ''' <param name="renderer">The view renderer.</param>
    Public Overrides Sub Render(renderer As CAD.ViewRenderer)
        ' Base rendering runs first, so the yellow segment, drawn with pen width 5, is painted
        ' over whatever the base draws.
        MyBase.Render(renderer)
        renderer.SetPen(System.Drawing.Color.Yellow, 5)
        renderer.DrawVector(_pipeSegment.Vector)
        '
    End Sub
    '
    '
    ''' <summary>
    ''' 3D rendes the editable thing.
    ''' </summary>
    Public Overrides Sub Render3D()
        '
    End Sub
    '
    ''' <summary>
    '''  Delete the pipe entity
    ''' </summary>
    Public Overrides Sub Delete()
        Throw New NotImplementedException
    End Sub
    '
    ''' <summary>
    ''' Move the grip point of the pipe segment.
    ''' </summary>
    ''' <param name="gripPoint">The edfitor grip point being moved.</param>
    ''' <param name="startPoint">The point from which the grip was started.</param>
    ''' <param name="newPoint">The new point location as dragged by the user.</param>
    ''' <param name="SnapResult">The result from snapping to another object if any.</param>
    Public Overrides Sub MoveGripPoint(gripPoint As GripPoint, startPoint As PointG, newPoint As PointG, SnapResult As Snap.SnapResult)
        Throw New NotImplementedException
    End Sub
    '
    ''' <summary>
    '''  Moves the editor object.
    ''' </summary>
    ''' <param name="deltaX"></param>
    ''' <param name="deltaY"></param>
    ''' <param name="deltaZ"></param>
    ''' <param name="SnapResult"></param>
    Public Overrides Sub Translate(deltaX As Double, deltaY As Double, deltaZ As Double, SnapResult As Snap.SnapResult)
        Throw New NotImplementedException
    End Sub
    '
    ''' <summary>
    ''' Rotate not applicable for a pipe segment
    ''' </summary>
    ''' <param name="basePoint"></param>
    ''' <param name="angleDegrees"></param>
    Public Overrides Sub Rotate(basePoint As PointG, angleDegrees As Double)
        Throw New NotImplementedException
    End Sub
    '
    ''' <summary>
    ''' Updates the pipe entity and re-enables updating.
    ''' </summary>
    Public Overrides Sub Apply()
        Throw New NotImplementedException
    End Sub
    '
    ''' <summary>
    ''' Get drag entities
    ''' </summary>
    ''' <returns></returns>
    Public Overrides Function GetDragEntities() As DragObjectsCollection
        Throw New NotImplementedException
    End Function
    '
    ''' <summary>
    ''' Not used unless doing a temp build
    ''' </summary>
    ''' <param name="deltaX"></param>
    ''' <param name="deltaY"></param>
    ''' <param name="deltaZ"></param>
    ''' <returns></returns>
    Public Overrides Function GetTranslateSnap(deltaX As Double, deltaY As Double, deltaZ As Double, dragPoint As PointG) As Snap.SnapResult
        Throw New NotImplementedException
    End Function
    '
    ''' <summary>
    ''' Gets the snap result for a dragged grip point
    ''' </summary>
    ''' <param name="gripPoint"></param>
    ''' <param name="startPoint"></param>
    ''' <param name="newPoint"></param>
    ''' <returns></returns>
    Public Overrides Function GetGripPointSnap(gripPoint As GripPoint, startPoint As PointG, newPoint As PointG) As Snap.SnapResult
        Throw New NotImplementedException
    End Function
End Class
