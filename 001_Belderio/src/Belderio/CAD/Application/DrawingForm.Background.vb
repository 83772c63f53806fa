Namespace Belderio.CAD.Application

    Partial Public Class DrawingForm

        Private m_BackgroundDWG As BackgroundDWGLayer
        Private m_BackgroundRefused As Boolean

        ''' <summary>
        ''' The background drawing (DWG) of the floorplan shown; Nothing where the licence refuses
        ''' background drawings: the user is told once and the drawing goes on without one.
        ''' </summary>
        Public ReadOnly Property BackgroundDWG As BackgroundDWGLayer
            Get
                If m_BackgroundDWG Is Nothing AndAlso Not m_BackgroundRefused Then
                    Try
                        m_BackgroundDWG = New BackgroundDWGLayer(Me.CADTool)
                    Catch ex As TypeInitializationException When TypeOf ex.InnerException Is System.ComponentModel.LicenseException
                        m_BackgroundRefused = True
                        If App.AW.MainForm IsNot Nothing Then App.AW.MainForm.ShowMessage("Background drawings are not available with this licence." & vbCrLf & vbCrLf & ex.InnerException.Message, MessageBoxIcon.Information)
                    End Try
                End If
                Return m_BackgroundDWG
            End Get
        End Property

    End Class

End Namespace
