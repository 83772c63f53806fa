Namespace Belderio.CAD.Application

    Partial Public Class DrawingForm

        Private m_BackgroundDWG As BackgroundDWGLayer

        ''' <summary>The background drawing (DWG) of the floorplan shown.</summary>
        Public ReadOnly Property BackgroundDWG As BackgroundDWGLayer
            Get
                If m_BackgroundDWG Is Nothing Then m_BackgroundDWG = New BackgroundDWGLayer(Me.CADTool)
                Return m_BackgroundDWG
            End Get
        End Property

    End Class

End Namespace
