Namespace Belderio.CAD.Document

    ''' <summary>How a project is drawn: room fills, filleted circuits, leaders, and the colours new circuits get.</summary>
    <Serializable()>
    Public Class RenderingSettings
        Inherits CADObjectBase

        ''' <summary>How many circuit colours there are before they repeat.</summary>
        Public Const CircuitColorCount As Integer = 12

        Private m_FillRooms As Boolean = True
        Private m_FilletCircuits As Boolean = True
        Private m_DrawVirtualCircuitLeaders As Boolean = True
        Private m_DefaultRoomFillColor As Color = Color.FromArgb(255, 255, 240)
        Private m_NextCircuitColorIndex As Integer

        ''' <summary>Rendering settings belong to a document but are not recorded for undo on their own.</summary>
        Public Overrides ReadOnly Property Document As CADDocument
            Get
                Return Nothing
            End Get
        End Property

        ''' <summary>Whether rooms are drawn filled.</summary>
        Public Property FillRooms As Boolean
            Get
                Return m_FillRooms
            End Get
            Set(value As Boolean)
                m_FillRooms = value
            End Set
        End Property

        ''' <summary>Whether circuits are drawn with rounded corners.</summary>
        Public Property FilletCircuits As Boolean
            Get
                Return m_FilletCircuits
            End Get
            Set(value As Boolean)
                m_FilletCircuits = value
            End Set
        End Property

        ''' <summary>Whether the undrawn runs from circuits to their manifolds are drawn as leaders.</summary>
        Public Property DrawVirtualCircuitLeaders As Boolean
            Get
                Return m_DrawVirtualCircuitLeaders
            End Get
            Set(value As Boolean)
                m_DrawVirtualCircuitLeaders = value
            End Set
        End Property

        ''' <summary>The colour rooms are filled with.</summary>
        Public Property DefaultRoomFillColor As Color
            Get
                Return m_DefaultRoomFillColor
            End Get
            Set(value As Color)
                m_DefaultRoomFillColor = value
            End Set
        End Property

        ''' <summary>The colour index for the next new circuit group: 0, 1, ... up to CircuitColorCount - 1, then round again.</summary>
        Public Function GetNextCircuitColorIndex() As Integer
            Dim result = m_NextCircuitColorIndex
            m_NextCircuitColorIndex = (m_NextCircuitColorIndex + 1) Mod CircuitColorCount
            Return result
        End Function

    End Class

    ''' <summary>How pipe networks are drawn.</summary>
    <Serializable()>
    Public Class PlumbingRenderingSettings
        ''' <summary>Whether tees are labelled.</summary>
        Public Property ShowTeeLabels As Boolean = True
        ''' <summary>Whether pipes are labelled with their size.</summary>
        Public Property ShowPipeSizeLabels As Boolean = True
        ''' <summary>Whether arrows show the direction of flow.</summary>
        Public Property ShowFlowDirection As Boolean = True
    End Class

    ''' <summary>The defaults of a project's pipe networks: how they are drawn and from which size elbows are listed.</summary>
    <Serializable()>
    Public Class PlumbingDefaults
        Inherits CADObjectBase

        Private m_RenderingSettings As New PlumbingRenderingSettings
        Private m_ElbowSelectionThreshold As Radiant.NominalPipeSize

        ''' <summary>Plumbing defaults belong to a document but are not recorded for undo on their own.</summary>
        Public Overrides ReadOnly Property Document As CADDocument
            Get
                Return Nothing
            End Get
        End Property

        ''' <summary>How pipe networks are drawn.</summary>
        Public ReadOnly Property RenderingSettings As PlumbingRenderingSettings
            Get
                Return m_RenderingSettings
            End Get
        End Property

        ''' <summary>The pipe size from which bends get an elbow fitting (Nothing: every size).</summary>
        Public Property ElbowSelectionThreshold As Radiant.NominalPipeSize
            Get
                Return m_ElbowSelectionThreshold
            End Get
            Set(value As Radiant.NominalPipeSize)
                m_ElbowSelectionThreshold = value
            End Set
        End Property

    End Class

End Namespace
