Namespace Belderio.CAD.Application

    ''' <summary>
    ''' The application's one workspace, reached from anywhere as App.AW.
    ''' </summary>
    Public Module App

        Private m_ApplicationWorkspace As ApplicationWorkspaceClass

        ''' <summary>The workspace the program runs in; set once at start-up.</summary>
        Public Property ApplicationWorkspace As ApplicationWorkspaceClass
            Get
                Return m_ApplicationWorkspace
            End Get
            Set(ByVal value As ApplicationWorkspaceClass)
                m_ApplicationWorkspace = value
            End Set
        End Property

        ''' <summary>Short for ApplicationWorkspace; the workspace Instance when none was set.</summary>
        Public ReadOnly Property AW As ApplicationWorkspaceClass
            Get
                If m_ApplicationWorkspace Is Nothing Then m_ApplicationWorkspace = ApplicationWorkspaceClass.Instance()
                Return m_ApplicationWorkspace
            End Get
        End Property

    End Module

End Namespace
