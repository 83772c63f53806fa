' Part of the stand-in for the drawing engine's 3D model: a list of solids and the Wavefront
' OBJ reader that fills one.
Imports System.Collections.ObjectModel
Imports Belderio.CAD.Rendering.Entities3D

Namespace Belderio.CAD.Rendering

    ''' <summary>A list of 3D solids.</summary>
    Public Class EntityList3D
        Inherits Collection(Of Entity3D)

        ''' <summary>Follows every solid's placement with the transform.</summary>
        Public Sub ApplyTransform(ByVal matrix As MatrixTransform)
            For Each e As Entity3D In Me
                e.ApplyTransform(matrix)
            Next
        End Sub

        ''' <summary>Gives every solid the colour.</summary>
        Public Sub ApplyColor(ByVal color As Color)
            For Each e As Entity3D In Me
                e.ApplyColor(color)
            Next
        End Sub
    End Class

    ''' <summary>Reads Wavefront OBJ models.</summary>
    Public NotInheritable Class ObjImporter

        Private Sub New()
        End Sub

        ''' <summary>
        ''' Reads the OBJ text: "v x y z" lines give vertices and "f a b c ..." lines faces
        ''' (1-based indices, negative from the end, "a/t/n" forms allowed), fanned into
        ''' triangles. Each "o" or "g" line starts a new mesh.
        ''' </summary>
        Public Shared Function LoadFromStream(ByVal stream As IO.Stream) As EntityList3D
            Dim result As New EntityList3D
            Dim vertices As New List(Of Point3D)
            Dim faces As New List(Of Integer())
            Dim flush = Sub()
                            If faces.Count = 0 Then Return
                            Dim mesh As New Mesh3D(vertices.ToList)
                            mesh.Triangles.AddRange(faces)
                            result.Add(mesh)
                            faces = New List(Of Integer())
                        End Sub
            Dim inv = Globalization.CultureInfo.InvariantCulture
            Using reader As New IO.StreamReader(stream)
                Do
                    Dim line As String = reader.ReadLine
                    If line Is Nothing Then Exit Do
                    Dim parts As String() = line.Trim.Split(New Char() {" "c, ControlChars.Tab}, StringSplitOptions.RemoveEmptyEntries)
                    If parts.Length = 0 Then Continue Do
                    Select Case parts(0)
                        Case "v"
                            vertices.Add(New Point3D(Double.Parse(parts(1), inv), Double.Parse(parts(2), inv), Double.Parse(parts(3), inv)))
                        Case "f"
                            Dim idx As New List(Of Integer)
                            For i As Integer = 1 To parts.Length - 1
                                Dim n As Integer = Integer.Parse(parts(i).Split("/"c)(0), inv)
                                idx.Add(If(n < 0, vertices.Count + n, n - 1))
                            Next
                            For i As Integer = 1 To idx.Count - 2
                                faces.Add(New Integer() {idx(0), idx(i), idx(i + 1)})
                            Next
                        Case "o", "g"
                            flush()
                    End Select
                Loop
            End Using
            flush()
            Return result
        End Function
    End Class

End Namespace
