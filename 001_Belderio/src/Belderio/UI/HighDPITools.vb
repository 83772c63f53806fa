Namespace Belderio.UI

    ''' <summary>
    ''' Helpers for screens set to more than 96 dots per inch.
    ''' </summary>
    Public Class HighDPITools

        ''' <summary>
        ''' The control's horizontal DPI divided by 96: 1.0 at normal size, 1.5 at 144 DPI.
        ''' Without a control the screen's DPI is used.
        ''' </summary>
        Public Shared Function DPIRatio(control As Control) As Double
            Try
                If control IsNot Nothing AndAlso Not control.IsDisposed Then
                    Using g = control.CreateGraphics
                        Return g.DpiX / 96.0
                    End Using
                End If
                Using g = Graphics.FromHwnd(IntPtr.Zero)
                    Return g.DpiX / 96.0
                End Using
            Catch ex As Exception
                Return 1.0
            End Try
        End Function

    End Class

End Namespace
