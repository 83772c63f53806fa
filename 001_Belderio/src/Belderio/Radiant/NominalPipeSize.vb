' Wraps one PipeSizes value, whose integer is the size in sixteenths of an inch, and derives
' everything else from that integer. Comparison, equality, hashing and the operators all compare
' the raw enum values, so ordering follows diameter. Text builds the trade name from the
' sixteenths, and Parse works backwards by matching input against the Text of every enum value.
' The collection sorts through the same CompareTo.
Imports System.Collections.ObjectModel

Namespace Belderio.Radiant

    ''' <summary>
    ''' A nominal (trade) pipe size, such as 5/8". Sizes compare by their nominal diameter.
    ''' </summary>
    Public Class NominalPipeSize
        Implements IComparable(Of NominalPipeSize), IComparable

#Region " Types "
        ''' <summary>
        ''' The nominal sizes; each value is the size in 1/16 inch.
        ''' </summary>
        Public Enum PipeSizes
            QuarterInch = 4
            ThreeEighthsInch = 6
            HalfInch = 8
            FiveEighthsInch = 10
            ThreeQuartersInch = 12
            OneInch = 16
            OneAndQuarterInch = 20
            OneAndHalfInch = 24
            TwoInch = 32
            TwoAndHalfInch = 40
            ThreeInch = 48
            FourInch = 64
        End Enum
#End Region

#Region " Fields "
        Private ReadOnly m_Size As PipeSizes
#End Region

#Region " Constructors "
        ''' <summary>
        ''' The nominal size.
        ''' </summary>
        Public Sub New(ByVal size As PipeSizes)
            m_Size = size
        End Sub
#End Region

#Region " Properties "
        ''' <summary>
        ''' The size.
        ''' </summary>
        Public ReadOnly Property Size As PipeSizes
            Get
                Return m_Size
            End Get
        End Property

        ''' <summary>
        ''' The nominal diameter in inches.
        ''' </summary>
        Public ReadOnly Property Inches As Double
            Get
                ' For example, OneAndQuarterInch is 20, and 20 / 16.0 gives 1.25.
                Return CInt(m_Size) / 16.0
            End Get
        End Property

        ''' <summary>
        ''' The trade name, for example 5/8" or 1-1/4".
        ''' </summary>
        Public ReadOnly Property Text As String
            Get
                ' Worked example for OneAndQuarterInch: 20 sixteenths gives whole 1 and part 4,
                ' which reduces to 1/4, so the name is 1-1/4".
                Dim sixteenths As Integer = CInt(m_Size)
                Dim whole As Integer = sixteenths \ 16
                Dim part As Integer = sixteenths Mod 16
                Dim fraction As String = String.Empty
                If part > 0 Then
                    Dim d As Integer = 16
                    ' Halving the part and the denominator while the part is even leaves the
                    ' fraction in lowest terms. An odd part stops the loop at once, so 5 stays
                    ' 5/16.
                    While part Mod 2 = 0
                        part \= 2
                        d \= 2
                    End While
                    fraction = part & "/" & d
                End If
                ' Sizes under an inch have no whole part: 10 gives 5/8".
                If whole = 0 Then Return fraction & """"
                ' Whole sizes have no fraction: 32 gives 2".
                If fraction = String.Empty Then Return whole & """"
                Return whole & "-" & fraction & """"
            End Get
        End Property
#End Region

#Region " Methods "
        ''' <summary>
        ''' The size for a trade name such as 5/8, 1-1/4 or 1 (a trailing " is allowed).
        ''' </summary>
        Public Shared Function Parse(ByVal text As String) As NominalPipeSize
            ' Input must match a generated name exactly once outer whitespace and trailing quotes
            ' are dropped. So "1-1/4" and 1-1/4" both parse, but "1 1/4" reaches the
            ' FormatException below.
            For Each s As PipeSizes In [Enum].GetValues(GetType(PipeSizes))
                Dim n As New NominalPipeSize(s)
                If n.Text.TrimEnd(""""c) = text.Trim().TrimEnd(""""c) Then Return n
            Next
            Throw New FormatException("Unknown nominal pipe size: " & text)
        End Function

        ''' <summary>
        ''' Orders by nominal diameter.
        ''' </summary>
        Public Function CompareTo(ByVal other As NominalPipeSize) As Integer Implements IComparable(Of NominalPipeSize).CompareTo
            ' Nothing sorts below every size.
            If other Is Nothing Then Return 1
            Return CInt(m_Size).CompareTo(CInt(other.m_Size))
        End Function

        Private Function CompareToObject(ByVal obj As Object) As Integer Implements IComparable.CompareTo
            ' An argument that is not a NominalPipeSize becomes Nothing through TryCast, so this
            ' instance compares greater than it.
            Return CompareTo(TryCast(obj, NominalPipeSize))
        End Function

        ''' <summary>
        ''' Same nominal size.
        ''' </summary>
        Public Overrides Function Equals(ByVal obj As Object) As Boolean
            Dim other As NominalPipeSize = TryCast(obj, NominalPipeSize)
            Return other IsNot Nothing AndAlso other.m_Size = m_Size
        End Function

        Public Overrides Function GetHashCode() As Integer
            ' Hashing the enum value keeps equal sizes hashing alike, as Equals requires.
            Return CInt(m_Size)
        End Function

        ''' <summary>
        ''' The trade name.
        ''' </summary>
        Public Overrides Function ToString() As String
            Return Text
        End Function

        Public Shared Operator =(ByVal a As NominalPipeSize, ByVal b As NominalPipeSize) As Boolean
            ' Two Nothings are equal; Nothing and a size are not.
            If a Is Nothing OrElse b Is Nothing Then Return a Is b
            Return a.m_Size = b.m_Size
        End Operator

        Public Shared Operator <>(ByVal a As NominalPipeSize, ByVal b As NominalPipeSize) As Boolean
            Return Not a = b
        End Operator

        Public Shared Operator >=(ByVal a As NominalPipeSize, ByVal b As NominalPipeSize) As Boolean
            ' These comparison operators call CompareTo on a, so a must not be Nothing. b may be
            ' Nothing, and it then counts as smaller than any size.
            Return a.CompareTo(b) >= 0
        End Operator

        Public Shared Operator <=(ByVal a As NominalPipeSize, ByVal b As NominalPipeSize) As Boolean
            Return a.CompareTo(b) <= 0
        End Operator

        Public Shared Operator >(ByVal a As NominalPipeSize, ByVal b As NominalPipeSize) As Boolean
            Return a.CompareTo(b) > 0
        End Operator

        Public Shared Operator <(ByVal a As NominalPipeSize, ByVal b As NominalPipeSize) As Boolean
            Return a.CompareTo(b) < 0
        End Operator

        Public Shared Widening Operator CType(ByVal size As PipeSizes) As NominalPipeSize
            Return New NominalPipeSize(size)
        End Operator
#End Region

    End Class

    ''' <summary>
    ''' A list of nominal sizes.
    ''' </summary>
    Public Class NominalPipeSizeCollection
        Inherits Collection(Of NominalPipeSize)

        ''' <summary>
        ''' Orders the sizes from smallest to largest.
        ''' </summary>
        Public Sub Sort()
            ' Collection(Of T) built with its default constructor keeps its items in a List(Of T),
            ' which this sorts in place through CompareTo.
            CType(Me.Items, List(Of NominalPipeSize)).Sort()
        End Sub

        ''' <summary>
        ''' The trade names joined by ", ".
        ''' </summary>
        Public Overrides Function ToString() As String
            ' An empty collection gives an empty string.
            Return String.Join(", ", Me.Select(Function(s) s.Text))
        End Function
    End Class

End Namespace
