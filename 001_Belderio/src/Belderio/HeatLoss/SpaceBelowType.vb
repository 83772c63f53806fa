Namespace Belderio.HeatLoss
    ''' <summary>
    ''' What lies below an exposed floor. The shared instances are the only values; callers compare
    ''' them by <see cref="ID"/>.
    ''' </summary>
    Public Class SpaceBelowType

#Region "Fields"
        Private m_ID As String
        Private m_Name As String
        Private m_IsHeated As Boolean
        Private Shared s_List As List(Of SpaceBelowType)
#End Region

#Region "Shared values"
        ''' <summary>Open (vented) crawl space: at outdoor temperature.</summary>
        Public Shared ReadOnly OpenCrawlSpace As New SpaceBelowType("OPEN_CRAWL", "Open Crawl Space", False)
        ''' <summary>Sealed crawl space: unconditioned.</summary>
        Public Shared ReadOnly SealedCrawlSpace As New SpaceBelowType("SEALED_CRAWL", "Sealed Crawl Space", False)
        ''' <summary>Basement that is not conditioned.</summary>
        Public Shared ReadOnly UnConditionedBasement As New SpaceBelowType("UNCOND_BASEMENT", "Unconditioned Basement", False)
        ''' <summary>Basement that is conditioned: no loss through the floor.</summary>
        Public Shared ReadOnly ConditionedBasement As New SpaceBelowType("COND_BASEMENT", "Conditioned Basement", True)
        ''' <summary>Heated space below: no loss through the floor.</summary>
        Public Shared ReadOnly HeatedSpace As New SpaceBelowType("HEATED_SPACE", "Heated Space", True)
#End Region

        Private Sub New(id As String, name As String, isHeated As Boolean)
            m_ID = id
            m_Name = name
            m_IsHeated = isHeated
        End Sub

        ''' <summary>Key that identifies the type.</summary>
        Public ReadOnly Property ID As String
            Get
                Return m_ID
            End Get
        End Property

        ''' <summary>Display name.</summary>
        Public ReadOnly Property Name As String
            Get
                Return m_Name
            End Get
        End Property

        ''' <summary>True where the space below is kept at room temperature.</summary>
        Public ReadOnly Property IsHeated As Boolean
            Get
                Return m_IsHeated
            End Get
        End Property

        ''' <summary>All the types, in display order.</summary>
        Public Shared ReadOnly Property SpaceBelowList As List(Of SpaceBelowType)
            Get
                If s_List Is Nothing Then
                    s_List = New List(Of SpaceBelowType) From {OpenCrawlSpace, SealedCrawlSpace, UnConditionedBasement, ConditionedBasement, HeatedSpace}
                End If
                Return New List(Of SpaceBelowType)(s_List)
            End Get
        End Property

        ''' <summary>The type with this ID, or Nothing.</summary>
        Public Shared Function FromID(id As String) As SpaceBelowType
            Return SpaceBelowList.Find(Function(t) String.Equals(t.ID, id, StringComparison.OrdinalIgnoreCase))
        End Function

        Public Overrides Function ToString() As String
            Return m_Name
        End Function
    End Class
End Namespace
