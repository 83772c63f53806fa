Imports System.IO

Namespace Belderio.Library

    ''' <summary>
    ''' Characters not on the keyboard, for labels and report text.
    ''' </summary>
    Public Class Unicode

        ''' <summary>The Greek capital delta, as in "ΔT".</summary>
        Public Const Delta As String = ChrW(&H394)

        Private Shared ReadOnly SuperscriptDigits As Char() = {ChrW(&H2070), ChrW(&HB9), ChrW(&HB2), ChrW(&HB3), ChrW(&H2074), ChrW(&H2075), ChrW(&H2076), ChrW(&H2077), ChrW(&H2078), ChrW(&H2079)}

        ''' <summary>
        ''' The number written in superscript digits, for footnote marks (12 gives "¹²").
        ''' </summary>
        Public Shared Function SuperscriptNumber(number As Integer) As String
            Dim digits = Math.Abs(number).ToString(Globalization.CultureInfo.InvariantCulture)
            Dim text = New String(digits.Select(Function(c) SuperscriptDigits(AscW(c) - AscW("0"c))).ToArray)
            Return If(number < 0, ChrW(&H207B) & text, text)
        End Function

    End Class

    ''' <summary>
    ''' Small helpers about the system the program runs on.
    ''' </summary>
    Public Class SystemTools

        ''' <summary>True while the left mouse button is held down.</summary>
        Public Shared Function IsLeftMouseButtonDown() As Boolean
            Return (Control.MouseButtons And MouseButtons.Left) = MouseButtons.Left
        End Function

        ''' <summary>
        ''' The name with every character a file name may not hold replaced by "_", trimmed of
        ''' spaces and dots at its end (which Windows drops).
        ''' </summary>
        Public Shared Function CreateValidFilename(name As String) As String
            If name Is Nothing Then Return String.Empty
            Dim invalid = Path.GetInvalidFileNameChars.Concat({"<"c, ">"c, ":"c, """"c, "/"c, "\"c, "|"c, "?"c, "*"c}).ToArray
            Dim chars = name.Select(Function(c) If(invalid.Contains(c) OrElse Char.IsControl(c), "_"c, c)).ToArray
            Return New String(chars).TrimEnd(" "c, "."c)
        End Function

    End Class

    ''' <summary>
    ''' Splits a number of items into groups.
    ''' </summary>
    Public Class Grouping

        ''' <summary>
        ''' The sizes of the fewest groups of at most maxSize items that hold count items, as even
        ''' as possible, larger groups first (10 items, at most 4 a group: 4, 3, 3). No count gives
        ''' no groups; a maxSize below 1 puts everything in one group.
        ''' </summary>
        Public Shared Function CreateMaxSizeGroups(count As Integer, maxSize As Integer) As List(Of Integer)
            Dim sizes As New List(Of Integer)
            If count <= 0 Then Return sizes
            Dim groups = If(maxSize < 1, 1, CInt(Math.Ceiling(count / CDbl(maxSize))))
            Dim baseSize = count \ groups
            Dim remainder = count Mod groups
            For i = 0 To groups - 1
                sizes.Add(baseSize + If(i < remainder, 1, 0))
            Next
            Return sizes
        End Function

    End Class

    ''' <summary>
    ''' Two items of a collection.
    ''' </summary>
    Public Class ObjectPair(Of T)

        Public Sub New(a As T, b As T)
            Me.A = a
            Me.B = b
        End Sub

        ''' <summary>The first item (earlier in the collection).</summary>
        Public ReadOnly Property A As T
        ''' <summary>The second item.</summary>
        Public ReadOnly Property B As T

    End Class

    ''' <summary>
    ''' The pairs that can be formed from the items of a collection.
    ''' </summary>
    Public Class CollectionPairs(Of T)

        Private m_Items As List(Of T)

        ''' <summary>Takes the items as they are now.</summary>
        Public Sub New(items As IEnumerable)
            m_Items = If(items Is Nothing, New List(Of T), items.Cast(Of T).ToList)
        End Sub

        ''' <summary>
        ''' Every pair of two different items once, in collection order: n items give
        ''' n(n-1)/2 pairs.
        ''' </summary>
        Public ReadOnly Property UniquePairs As IEnumerable(Of ObjectPair(Of T))
            Get
                Dim pairs As New List(Of ObjectPair(Of T))
                For i = 0 To m_Items.Count - 2
                    For j = i + 1 To m_Items.Count - 1
                        pairs.Add(New ObjectPair(Of T)(m_Items(i), m_Items(j)))
                    Next
                Next
                Return pairs
            End Get
        End Property

    End Class

    ''' <summary>
    ''' An object whose changes can be undone: it is opened for write before it is changed, so
    ''' its state can be kept for undo.
    ''' </summary>
    Public Interface IUndoSupport

        ''' <summary>Prepares the object to be changed, keeping its state for undo.</summary>
        Sub OpenForWrite()

    End Interface

    ''' <summary>
    ''' A problem found in a document, with how serious it is.
    ''' </summary>
    Public Class DocumentError

        Public Sub New(description As String, severity As ErrorSeverity)
            Me.Description = description
            Me.Severity = severity
        End Sub

        ''' <summary>What is wrong.</summary>
        Public Property Description As String
        ''' <summary>How serious it is.</summary>
        Public Property Severity As ErrorSeverity

    End Class

    ''' <summary>
    ''' The problems found in a document.
    ''' </summary>
    Public Class DocumentErrorCollection
        Inherits ObjectModel.Collection(Of DocumentError)
    End Class

End Namespace

Namespace Belderio.Library.HelpLibrary

    ''' <summary>
    ''' The help topics the program links to from its messages.
    ''' </summary>
    Public Class HelpContexts

        ''' <summary>Topics by subject.</summary>
        Public Enum Index
            Cooling_SupplyWaterTemp
        End Enum

    End Class

End Namespace
