' Merges two selected pipe segments that share a node into the first pipe, then deletes the
' second. CanExecute allows this only when exactly two pipes of the same tube type are selected
' and they meet at a node of Degree 2. Execute repeats the type check, splices the second pipe's
' control points onto the first according to which ends meet, and moves inline fittings across.
' For non-flex pipe it then merges collinear points, and it carries over the additional length.
' All edits run inside one transaction, which is committed and the view refreshed even when an
' error is reported.
Imports Belderio.CAD.Application
Imports Belderio.CAD.Document
Imports Belderio.CAD.Document.DrawingEntities
Imports Belderio.CAD.Geometry

Public Class JoinTwoPipeSegments
    Inherits CAD.Application.CommandBase

    ''' <summary>
    ''' Selection given to the constructor; both Execute and CanExecute read it.
    ''' </summary>
    Private _selectedEntities As EntityCollection

    Public Overrides ReadOnly Property Text As String
        Get
            Return "Join Pipe Segments"
        End Get
    End Property


    Public Sub New(selections As EntityCollection)
        _selectedEntities = selections
    End Sub

    Public Overrides Sub Execute()
        Dim firstPipe As Pipe
        Dim secondPipe As Pipe

        ' Execute keeps its own guard, so a call made without CanExecute ends quietly on a null
        ' selection or on one whose size is not two.
        If _selectedEntities Is Nothing Then Return
        If _selectedEntities.Count <> 2 Then Return

        Try
            ' If the filtered list holds fewer than two pipes, the index throws and the Catch
            ' below leaves without changes.
            firstPipe = _selectedEntities.FilterByType(GetType(Pipe))(0)
            secondPipe = _selectedEntities.FilterByType(GetType(Pipe))(1)

            If firstPipe.TubeTypeID <> secondPipe.TubeTypeID Then Exit Sub

        Catch ex As Exception
            'If this doesn't work we can't do anything
            Exit Sub
        End Try

        App.AW.BeginTransaction("Join Pipe Segments")

        Try

            ' Only the first pipe is opened for write, because it receives the merged path while
            ' the second is deleted at the end.
            firstPipe.OpenForWrite()

            '1) First Pipe End Point == Second Pipe Start Point
            If firstPipe.EndNode Is secondPipe.StartNode Then
                ' The first pipe's end meets the second pipe's start, so the second pipe's points
                ' continue the path in their own order.
                firstPipe.Path.ControlPoints.SafeAddPoints(secondPipe.Path.ControlPoints)

                '2) First Pipe Start Point == Second Pipe End Point
            ElseIf firstPipe.StartNode Is secondPipe.EndNode Then

                ' Walking backwards while prepending keeps the second pipe's order ahead of the
                ' first, e.g. first [C,D], second [A,B,C]: C is skipped, B gives [B,C,D], A gives
                ' [A,B,C,D].
                For n As Integer = secondPipe.Path.ControlPoints.Count - 1 To 0 Step -1
                    Dim pt As PointG = secondPipe.Path.ControlPoints(n)

                    If Not firstPipe.Path.ControlPoints.Contains(pt) Then
                        firstPipe.Path.ControlPoints.AddFirst(pt)
                    End If
                Next

                '3) First Pipe Start Point == Second Point Start Point
            ElseIf firstPipe.StartNode Is secondPipe.StartNode Then

                ' Walking forwards while prepending reverses the second pipe, e.g. first [A,B],
                ' second [A,X,Y]: A is skipped, X gives [X,A,B], Y gives [Y,X,A,B].
                For Each pt As PointG In secondPipe.Path.ControlPoints
                    If Not firstPipe.Path.ControlPoints.Contains(pt) Then
                        firstPipe.Path.ControlPoints.AddFirst(pt)
                    End If
                Next

                '4) First Pipe End Point == Second Pipe End Point
            ElseIf firstPipe.EndNode Is secondPipe.EndNode Then
                ' Shared end points: the second pipe's points are appended last-to-first through
                ' SafeAdd, e.g. second [X,B] is offered as B then X.
                For n As Integer = secondPipe.Path.ControlPoints.Count - 1 To 0 Step -1
                    Dim pt As PointG = secondPipe.Path.ControlPoints(n)
                    firstPipe.Path.ControlPoints.SafeAdd(pt)
                Next

            End If

            For Each fitting As InlineFitting In secondPipe.InlineFittings

                Dim location As PointG = fitting.LastLocation

                If location IsNot Nothing Then
                    ' The test uses the second pipe's own path, which this command never modifies.
                    If secondPipe.Path.Tesselate.IsPointOnPolyline3D(location) Then
                        ' The new position is that point's distance along the first pipe's merged
                        ' path, converted out of world units by the first pipe's drawing.
                        fitting.Position = firstPipe.ParentDrawing.ConvertFromWorld(firstPipe.Path.Tesselate.DistanceAlongLineToPoint(location))
                        firstPipe.InlineFittings.Add(fitting)

                    End If
                End If
            Next

            If Not firstPipe.IsFlexPipe Then
                ' The points are cloned into the polyline because the original list is cleared
                ' before the merged result is copied back.
                Dim poly As New Polyline(firstPipe.Path.ControlPoints.Clone)
                firstPipe.Path.ControlPoints.Clear()
                poly.MergeCollinearPoints3D.Points.CopyPointsTo(firstPipe.Path.ControlPoints)
            End If

            firstPipe.AdditionalLength += secondPipe.AdditionalLength
            secondPipe.Delete()

        Catch ex As Exception
            ' Errors are shown to the user, and the Finally block still commits and refreshes.
            MsgBox("The following error occurred and the join could not be completed:" & vbCrLf & vbCrLf & ex.Message, vbExclamation + vbOKOnly, "Error!")

        Finally
            App.AW.CommitTransaction()
            App.AW.CurrentView.RefreshView()
        End Try

    End Sub


    ''' <summary>
    ''' Counts only Pipe entities in the selection; any exception during the checks yields False.
    ''' </summary>
    Public Overrides Function CanExecute() As Boolean
        Dim firstPipe As Pipe
        Dim secondPipe As Pipe

        Try
            If _selectedEntities Is Nothing Then
                Return False
            ElseIf _selectedEntities.FilterByType(GetType(Pipe)).Count <> 2 Then
                Return False
            Else
                firstPipe = _selectedEntities.FilterByType(GetType(Pipe))(0)
                secondPipe = _selectedEntities.FilterByType(GetType(Pipe))(1)

                If firstPipe.TubeTypeID <> secondPipe.TubeTypeID Then Return False

                '1) First Pipe End Point == Second Pipe Start Point
                If firstPipe.EndNode Is secondPipe.StartNode Then
                    ' Each case allows the join only when the shared node has Degree 2; otherwise
                    ' control reaches the final Return False.
                    If firstPipe.EndNode.Degree = 2 Then Return True

                    '2) First Pipe Start Point == Second Pipe End Point
                ElseIf firstPipe.StartNode Is secondPipe.EndNode Then
                    If firstPipe.StartNode.Degree = 2 Then Return True

                    '4) First Pipe End Point == Second Pipe End Point
                ElseIf firstPipe.EndNode Is secondPipe.EndNode Then
                    If firstPipe.EndNode.Degree = 2 Then Return True

                    '3) First Pipe Start Point == Second Point Start Point
                ElseIf firstPipe.StartNode Is secondPipe.StartNode Then
                    If firstPipe.StartNode.Degree = 2 Then Return True

                End If
            End If

        Catch
            Return False
        End Try
        Return False
    End Function


End Class
