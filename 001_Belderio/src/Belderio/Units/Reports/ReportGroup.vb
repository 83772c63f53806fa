Namespace Belderio.Units

    ''' <summary>
    ''' A line of a report group: a heading, or a name with its value.
    ''' </summary>
    Public Class ReportGroupItem

#Region "Fields"
        Private ReadOnly m_Name As String
        Private ReadOnly m_Value As Object
        Private ReadOnly m_IsHeading As Boolean
#End Region

#Region "Constructors"
        ''' <summary>
        ''' A line showing name and value, or a heading when isHeading.
        ''' </summary>
        Public Sub New(ByVal name As String, ByVal value As Object, ByVal isHeading As Boolean)
            m_Name = name
            m_Value = value
            m_IsHeading = isHeading
        End Sub
#End Region

#Region "Properties"
        ''' <summary>The name, or the heading text.</summary>
        Public ReadOnly Property Name As String
            Get
                Return m_Name
            End Get
        End Property

        ''' <summary>The value: text, a number or a measure.</summary>
        Public ReadOnly Property Value As Object
            Get
                Return m_Value
            End Get
        End Property

        ''' <summary>True for a heading.</summary>
        Public ReadOnly Property IsHeading As Boolean
            Get
                Return m_IsHeading
            End Get
        End Property
#End Region

    End Class

    ''' <summary>
    ''' A titled part of a report: headings and named values, then tables, then sub groups.
    ''' </summary>
    Public Class ReportGroup

#Region "Fields"
        Private m_Title As String = String.Empty
        Private ReadOnly m_Items As New List(Of ReportGroupItem)
        Private ReadOnly m_Tables As New ReportTableCollection
        Private ReadOnly m_SubGroups As New List(Of ReportGroup)
#End Region

#Region "Properties"
        ''' <summary>The title shown above the group.</summary>
        Public Property Title As String
            Get
                Return m_Title
            End Get
            Set(ByVal value As String)
                m_Title = value
            End Set
        End Property

        ''' <summary>The headings and named values, in the order added.</summary>
        Public ReadOnly Property Items As List(Of ReportGroupItem)
            Get
                Return m_Items
            End Get
        End Property

        ''' <summary>The group's tables.</summary>
        Public ReadOnly Property Tables As ReportTableCollection
            Get
                Return m_Tables
            End Get
        End Property

        ''' <summary>Groups shown after this one's items and tables.</summary>
        Public ReadOnly Property SubGroups As List(Of ReportGroup)
            Get
                Return m_SubGroups
            End Get
        End Property
#End Region

#Region "Methods"
        ''' <summary>
        ''' Adds a heading line.
        ''' </summary>
        Public Sub AddHeading(ByVal text As String)
            m_Items.Add(New ReportGroupItem(text, Nothing, True))
        End Sub

        ''' <summary>
        ''' Adds a line showing name and value (text, a number or a measure).
        ''' </summary>
        Public Sub AddItem(ByVal name As String, ByVal value As Object)
            m_Items.Add(New ReportGroupItem(name, value, False))
        End Sub
#End Region

    End Class

    ''' <summary>
    ''' How the renderer writes values: measures in the imperial unit with the metric one in
    ''' brackets (ShowAltUnits), metric first (SwapAltUnits), and zero values left out (HideZeroValues).
    ''' </summary>
    Public Class ReportValueOptions

        ''' <summary>Leave out lines whose value is zero.</summary>
        Public Property HideZeroValues As Boolean

        ''' <summary>Write measures in the other unit system too, in brackets.</summary>
        Public Property ShowAltUnits As Boolean = True

        ''' <summary>Write measures in metric first (imperial second).</summary>
        Public Property SwapAltUnits As Boolean

        ''' <summary>These options apply to every group, whatever it was built with.</summary>
        Public Property OverrideCustomOptions As Boolean

    End Class

End Namespace
