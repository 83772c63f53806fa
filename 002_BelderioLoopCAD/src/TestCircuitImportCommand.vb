' Imports tubing geometry from a user-chosen DWG file as circuits on the current floorplan.
' Execute asks for a file and loads it into a separate Teigha database. ReadEntities then collects
' straight vectors from the Model layout's arcs, lines and polylines on the Tubing, Custom Groove
' and Buried Tubing layers. The database is disposed before any circuit is created, so only the
' collected vectors outlive it. Each vector then becomes a two-point circuit, and all of them are
' added inside one Import Circuits transaction.
Imports Belderio.CAD.Document.DrawingEntities
Imports System.IO
Imports System.Net
Imports Belderio.CAD.Application
Imports Belderio.CAD.Geometry


Public Class TestCircuitImportCommand
    Inherits CommandBase

#Region " Command Override "
    Public Overrides Sub Execute()

        Dim db As Teigha.DatabaseServices.Database

        ' This database is disposed on every path below, whether the user cancels, reading fails
        ' or the entities are collected.
        db = New Teigha.DatabaseServices.Database(False, False)

        Dim filepath As String

        Using dlg As New OpenFileDialog
            dlg.ShowDialog()
            filepath = dlg.FileName
        End Using

        ' A cancelled dialog leaves FileName empty, so the command ends here without starting a
        ' transaction.
        If String.IsNullOrEmpty(filepath) Then
            db.Dispose()
            Return
        End If

        Dim polys As VectorCollection = Nothing
        Try
            ' If reading or collecting throws, Finally still disposes the database and the
            ' exception leaves Execute before any circuit is built.
            db.ReadDwgFile(filepath, FileShare.Read, True, String.Empty)
            polys = ReadEntities(db, "Model")
        Finally
            db.Dispose()
        End Try

        App.AW.BeginTransaction("Import Circuits")

        ' Each collected vector becomes its own circuit, so a polyline with several segments in
        ' the file yields several separate circuits rather than one.
        For Each p As Vector In polys
            Dim c As Circuit

            c = New Circuit
            c.Polyline = New Polyline
            c.Polyline.AddPoint(p.Point1)
            c.Polyline.AddPoint(p.Point2)

            App.AW.CurrentDocument.CurrentFloorplan.Entities.Add(c)

            c.Regen()

        Next

        App.AW.CommitTransaction()

    End Sub

    ''' <summary>
    ''' Returns an empty collection when the layout name is not in the layout dictionary; entities
    ''' of other types or on other layers are ignored.
    ''' </summary>
    Private Function ReadEntities(ByVal database As Teigha.DatabaseServices.Database, ByVal layout As String) As VectorCollection
        ReadEntities = New VectorCollection

        Dim layoutId As Teigha.DatabaseServices.ObjectId
        Dim objLayout As Teigha.DatabaseServices.ObjectId

        layoutId = database.LayoutDictionaryId

        Using dict As Teigha.DatabaseServices.DBDictionary = layoutId.GetObject(Teigha.DatabaseServices.OpenMode.ForRead)

            If dict.Contains(layout) Then
                objLayout = dict(layout)
                Using tr2 As Teigha.DatabaseServices.Layout = objLayout.GetObject(Teigha.DatabaseServices.OpenMode.ForRead)
                    ' layoutId is reused here to hold the layout's block table record id, whose
                    ' entities are then enumerated.
                    layoutId = tr2.BlockTableRecordId
                    Using tr3 As Teigha.DatabaseServices.BlockTableRecord = layoutId.GetObject(Teigha.DatabaseServices.OpenMode.ForRead)
                        Dim objid As Teigha.DatabaseServices.ObjectId

                        For Each objid In tr3
                            Using obj As Teigha.DatabaseServices.DBObject = objid.GetObject(Teigha.DatabaseServices.OpenMode.ForRead)
                                Dim entity As Teigha.DatabaseServices.Entity = obj
                                If entity.Layer = "Tubing" Or entity.Layer = "Custom Groove" Or entity.Layer = "Buried Tubing" Then
                                    ' An arc keeps only its start and end points, so it becomes
                                    ' its chord: a semicircle from (0,0) to (10,0) turns into the
                                    ' straight vector (0,0)-(10,0). Z values are dropped.
                                    If TypeOf entity Is Teigha.DatabaseServices.Arc Then
                                        Dim arcEntity As Teigha.DatabaseServices.Arc
                                        arcEntity = entity

                                        Dim v As Vector
                                        v = New Vector(arcEntity.StartPoint.X, arcEntity.StartPoint.Y, arcEntity.EndPoint.X, arcEntity.EndPoint.Y)
                                        ReadEntities.Add(v)

                                        If entity.Layer = "Buried Tubing" Then
                                            ' For arcs and lines, only the first point is marked
                                            ' with D = -1; polylines below mark every vertex.
                                            v.Point1.D = -1
                                        End If


                                    End If

                                    If TypeOf entity Is Teigha.DatabaseServices.Line Then

                                        Dim lineEntity As Teigha.DatabaseServices.Line
                                        lineEntity = entity

                                        Dim v As Vector
                                        v = New Vector(lineEntity.StartPoint.X, lineEntity.StartPoint.Y, lineEntity.EndPoint.X, lineEntity.EndPoint.Y)
                                        ReadEntities.Add(v)

                                        If entity.Layer = "Buried Tubing" Then
                                            v.Point1.D = -1
                                        End If


                                    End If

                                    ' Vertices are copied in order as 2D points; any bulge between
                                    ' two vertices is not read, so curved segments also become
                                    ' straight ones.
                                    If TypeOf entity Is Teigha.DatabaseServices.Polyline Then
                                        Dim pl As Teigha.DatabaseServices.Polyline
                                        pl = entity

                                        Dim count As Integer
                                        count = pl.NumberOfVertices

                                        Dim poly As Polyline
                                        poly = New Polyline

                                        For i As Integer = 0 To count - 1
                                            Dim pt As Teigha.Geometry.Point2d
                                            pt = pl.GetPoint2dAt(i)

                                            Dim p As New PointG(pt.X, pt.Y)
                                            poly.AddPoint(p)
                                        Next

                                        If entity.Layer = "Buried Tubing" Then
                                            For Each p As PointG In poly.Points
                                                p.D = -1
                                            Next
                                        End If


                                        ' All vectors of the rebuilt polyline are added at once;
                                        ' Execute later turns each into a separate circuit.
                                        ReadEntities.Add(poly.Vectors)

                                    End If
                                End If
                            End Using
                        Next

                    End Using
                End Using
            End If
        End Using

    End Function


    ''' <summary>Command Name</summary>
    Public Overrides ReadOnly Property Text() As String
        Get
            Return "Test Import circuits"
        End Get
    End Property
#End Region
End Class
