' Stand-in for the 3D picture renderer: no 3D drawing engine is part of this build, so the
' picture of a 3D model is a blank image that says so and names how many solids it holds.

Namespace Belderio.CAD

    ''' <summary>Makes pictures of 3D models.</summary>
    Public NotInheritable Class EyeshotBitmapRenderer3D

        Private Sub New()
        End Sub

        ''' <summary>
        ''' A white image of the size with a note that 3D pictures are not drawn in this build,
        ''' the title and the number of solids in the model.
        ''' </summary>
        Public Shared Function RenderToImage(ByVal entities As Rendering.EntityList3D, ByVal width As Integer, ByVal height As Integer, ByVal title As String) As Image
            Dim bmp As New Bitmap(Math.Max(1, width), Math.Max(1, height))
            Using g As Graphics = Graphics.FromImage(bmp), f As New Font("Arial", 8), sf As New StringFormat
                g.Clear(Color.White)
                g.DrawRectangle(Pens.Silver, 0, 0, bmp.Width - 1, bmp.Height - 1)
                sf.Alignment = StringAlignment.Center
                sf.LineAlignment = StringAlignment.Center
                Dim count As Integer = If(entities Is Nothing, 0, entities.Count)
                Dim text As String = If(String.IsNullOrEmpty(title), "", title & vbCrLf) & "3D view not drawn in this build" & vbCrLf & "(" & count & " solids)"
                g.DrawString(text, f, Brushes.Gray, New RectangleF(0, 0, bmp.Width, bmp.Height), sf)
            End Using
            Return bmp
        End Function
    End Class

End Namespace
