Namespace Belderio.CAD.Application

    Partial Public Class Desktop

        ''' <summary>The drawing viewport of the current view, or Nothing when it shows no drawing.</summary>
        Public ReadOnly Property CurrentDrawingViewport As DrawingForm
            Get
                If m_CurrentView Is Nothing Then Return Nothing
                Return TryCast(m_CurrentView.Control, DrawingForm)
            End Get
        End Property

    End Class

    Partial Public Class ApplicationWorkspaceClass

        #Region "Drawing"
        ''' <summary>The drawing viewport of the main window's current view, or Nothing.</summary>
        Public ReadOnly Property CurrentDrawingViewport As DrawingForm
            Get
                If m_MainForm Is Nothing Then Return Nothing
                Return m_MainForm.CurrentDrawingViewport
            End Get
        End Property
#End Region

    End Class

End Namespace
