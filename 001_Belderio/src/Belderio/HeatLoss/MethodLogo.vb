Namespace Belderio.HeatLoss
    ''' <summary>
    ''' Blank placeholder logos for the heat loss methods (the original artwork is not part of the code).
    ''' </summary>
    Friend NotInheritable Class MethodLogo
        Private Sub New()
        End Sub

        ''' <summary>A new blank logo of the given size.</summary>
        Public Shared Function Blank(width As Integer, height As Integer) As Image
            Dim bmp As New Bitmap(width, height)
            Using g = Graphics.FromImage(bmp)
                g.Clear(Color.White)
            End Using
            Return bmp
        End Function
    End Class
End Namespace
