' Stand-in for the report sections of DataDynamics ActiveReports (ReportHeader, PageHeader, GroupHeader,
' Detail, GroupFooter, PageFooter, ReportFooter): bands of controls the report engine prints in order.
Imports System.ComponentModel

Namespace DataDynamics.ActiveReports

    ''' <summary>Where a section forces a page break.</summary>
    Public Enum NewPage
        None = 0
        Before = 1
        After = 2
    End Enum

    ''' <summary>How much of a group is kept on one page.</summary>
    Public Enum GroupKeepTogether
        None = 0
        All = 1
        FirstDetail = 2
    End Enum

    ''' <summary>
    ''' A band of controls printed as one piece.
    ''' </summary>
    Public MustInherit Class Section
        Inherits Component

        Private m_Controls As ControlCollection

        ''' <summary>Raised before the section is laid out; handlers set texts, sizes and visibility.</summary>
        Public Event Format As EventHandler
        ''' <summary>Raised once the section has its place on the page, before its controls are laid.</summary>
        Public Event BeforePrint As EventHandler
        ''' <summary>Raised after the section's controls are on the page.</summary>
        Public Event AfterPrint As EventHandler

        Protected Sub New()
            m_Controls = New ControlCollection(Me)
        End Sub

        ''' <summary>The section's controls.</summary>
        Public ReadOnly Property Controls() As ControlCollection
            Get
                Return m_Controls
            End Get
        End Property

        ''' <summary>The section's name.</summary>
        Public Property Name() As String = String.Empty
        ''' <summary>Designed height in inches.</summary>
        Public Property Height() As Single
        ''' <summary>Whether the section prints.</summary>
        Public Property Visible() As Boolean = True
        ''' <summary>Whether the section grows with its controls.</summary>
        Public Property CanGrow() As Boolean = True
        ''' <summary>Whether the section shrinks to its controls.</summary>
        Public Property CanShrink() As Boolean
        ''' <summary>Whether the section is kept on one page.</summary>
        Public Property KeepTogether() As Boolean
        ''' <summary>Page breaks before and/or after the section.</summary>
        Public Property NewPage() As NewPage
        ''' <summary>Fill behind the section.</summary>
        Public Property BackColor() As Color = Color.Transparent
        ''' <summary>Space between columns, in inches.</summary>
        Public Property ColumnSpacing() As Single
        ''' <summary>Where the section is (or is about to be) printed, in page inches.</summary>
        Public Property CurrentLocation() As PointF
        ''' <summary>The report the section belongs to.</summary>
        Public Property Report() As ActiveReport

        Friend Sub OnFormat()
            RaiseEvent Format(Me, EventArgs.Empty)
        End Sub

        Friend Sub OnBeforePrint()
            RaiseEvent BeforePrint(Me, EventArgs.Empty)
        End Sub

        Friend Sub OnAfterPrint()
            RaiseEvent AfterPrint(Me, EventArgs.Empty)
        End Sub

    End Class

    ''' <summary>Printed once per record.</summary>
    Public Class Detail
        Inherits Section
    End Class

    ''' <summary>Printed once, before everything else.</summary>
    Public Class ReportHeader
        Inherits Section
    End Class

    ''' <summary>Printed once, after everything else.</summary>
    Public Class ReportFooter
        Inherits Section
        ''' <summary>Whether the footer sits at the bottom of the last page.</summary>
        Public Property PrintAtBottom() As Boolean
    End Class

    ''' <summary>Printed at the top of every page.</summary>
    Public Class PageHeader
        Inherits Section
    End Class

    ''' <summary>Printed at the bottom of every page.</summary>
    Public Class PageFooter
        Inherits Section
    End Class

    ''' <summary>Printed before each group of records sharing a DataField value.</summary>
    Public Class GroupHeader
        Inherits Section
        ''' <summary>The field whose change starts a new group; empty for one group over all records.</summary>
        Public Property DataField() As String = String.Empty
        ''' <summary>How much of the group is kept on one page.</summary>
        Public Property GroupKeepTogether() As GroupKeepTogether
    End Class

    ''' <summary>Printed after each group of records.</summary>
    Public Class GroupFooter
        Inherits Section
    End Class

    ''' <summary>
    ''' The sections of a report in designer order: headers, details, then footers.
    ''' </summary>
    Public Class SectionCollection
        Inherits CollectionBase

        Private m_Owner As ActiveReport

        Friend Sub New(ByVal owner As ActiveReport)
            m_Owner = owner
        End Sub

        ''' <summary>The section at index.</summary>
        Default Public ReadOnly Property Item(ByVal index As Integer) As Section
            Get
                Return CType(List(index), Section)
            End Get
        End Property

        ''' <summary>Adds a section to the report.</summary>
        Public Function Add(ByVal section As Section) As Integer
            section.Report = m_Owner
            Return List.Add(section)
        End Function

    End Class

End Namespace
