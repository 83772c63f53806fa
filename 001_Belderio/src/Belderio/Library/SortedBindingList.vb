' Keeps a BindingList ordered by one property that a grid picks through the sort hooks, rewriting
' the underlying items in place and then raising a single Reset notification. ApplySortCore
' records the property and direction and runs DoSort, and SortingResume runs it again for the
' remembered sort. RemoveSortCore only forgets the sort and leaves the items in their current
' order. The m_Sorting flag, which CanSort also reads, stops a second sort from starting while one
' is running. Text, and values that are not IComparable, are compared by the chosen string method;
' other values use their own CompareTo.
Imports System.ComponentModel

Namespace Belderio.Library

    ''' <summary>
    ''' A binding list that a grid can sort by clicking a column header. While sorting is
    ''' suspended (for instance while the user types a new row) the list keeps its order; resuming
    ''' applies the last sort again.
    ''' </summary>
    Public Class SortedBindingList(Of T)
        Inherits BindingList(Of T)

        ''' <summary>
        ''' How text columns are compared.
        ''' </summary>
        Public Enum EStringSearchMethod
            ''' <summary>Plain text order, ignoring case.</summary>
            Sort_Alphabetical
            ''' <summary>Runs of digits compare by their number ("Room 2" before "Room 10").</summary>
            Sort_ByNumber
        End Enum

#Region "Fields"
        Private m_SortProperty As PropertyDescriptor
        Private m_SortDirection As ListSortDirection = ListSortDirection.Ascending
        Private m_IsSorted As Boolean
        Private m_SortingSuspended As Boolean
        ''' <summary>
        ''' Set only for the span of DoSort, so a sort requested from a ListChanged handler returns
        ''' at once instead of nesting.
        ''' </summary>
        Private m_Sorting As Boolean
        Private m_StringSortMethod As EStringSearchMethod = EStringSearchMethod.Sort_ByNumber
#End Region

        Public Sub New()
            MyBase.New()
        End Sub

#Region "Methods"

        ''' <summary>
        ''' Sets how text columns are compared.
        ''' </summary>
        Public Sub SetStringSortMethod(method As EStringSearchMethod)
            ' Takes effect at the next sort; the current order stays until DoSort runs again.
            m_StringSortMethod = method
        End Sub

        ''' <summary>
        ''' Keeps the current order until SortingResume is called.
        ''' </summary>
        Public Sub SortingSuspend()
            m_SortingSuspended = True
        End Sub

        ''' <summary>
        ''' Ends a suspension and sorts again by the last sort applied.
        ''' </summary>
        Public Sub SortingResume()
            m_SortingSuspended = False
            ' A sort is applied again only while one is active, so nothing is reordered after
            ' RemoveSortCore.
            If m_IsSorted AndAlso m_SortProperty IsNot Nothing Then DoSort()
        End Sub

#End Region

#Region "Sorting"

        Protected Overrides ReadOnly Property SupportsSortingCore As Boolean
            Get
                Return True
            End Get
        End Property

        Protected Overrides ReadOnly Property IsSortedCore As Boolean
            Get
                Return m_IsSorted
            End Get
        End Property

        Protected Overrides ReadOnly Property SortPropertyCore As PropertyDescriptor
            Get
                Return m_SortProperty
            End Get
        End Property

        Protected Overrides ReadOnly Property SortDirectionCore As ListSortDirection
            Get
                Return m_SortDirection
            End Get
        End Property

        Protected Overrides Sub ApplySortCore(prop As PropertyDescriptor, direction As ListSortDirection)
            m_SortProperty = prop
            m_SortDirection = direction
            m_IsSorted = True
            m_SortingSuspended = False
            DoSort()
        End Sub

        Protected Overrides Sub RemoveSortCore()
            m_IsSorted = False
            m_SortProperty = Nothing
        End Sub

        Private Sub DoSort()
            If m_SortProperty Is Nothing OrElse m_Sorting Then Return
            m_Sorting = True
            Try
                ' A snapshot, so comparing reads items that are not overwritten until every
                ' position is known.
                Dim items As New List(Of T)(Me.Items)
                ' The original position is the last tie-break because List.Sort is not stable. It
                ' is not multiplied by the sign, so two equal rows at indexes 3 and 7 keep that
                ' order in both directions.
                Dim indexed = items.Select(Function(item, index) New With {.Item = item, .Index = index}).ToList
                Dim sign = If(m_SortDirection = ListSortDirection.Descending, -1, 1)
                indexed.Sort(Function(a, b)
                                 Dim c = sign * CompareValues(m_SortProperty.GetValue(a.Item), m_SortProperty.GetValue(b.Item))
                                 If c = 0 Then c = a.Index.CompareTo(b.Index)
                                 Return c
                             End Function)
                Dim raise = RaiseListChangedEvents
                RaiseListChangedEvents = False
                Try
                    For i = 0 To indexed.Count - 1
                        Me.Items(i) = indexed(i).Item
                    Next
                Finally
                    RaiseListChangedEvents = raise
                End Try
                ' Index -1 with Reset tells bound controls to read every row again, since any item
                ' may have moved.
                OnListChanged(New ListChangedEventArgs(ListChangedType.Reset, -1))
            Finally
                m_Sorting = False
            End Try
        End Sub

        Private Function CompareValues(x As Object, y As Object) As Integer
            ' Nothing ranks first before the sign is applied, so in descending order empty values
            ' end up last.
            If x Is Nothing Then Return If(y Is Nothing, 0, -1)
            If y Is Nothing Then Return 1
            ' Comparing 10 with "9" goes through text; by number "9" ranks before "10", so the
            ' result is positive.
            If TypeOf x Is String OrElse TypeOf y Is String OrElse Not TypeOf x Is IComparable Then
                If m_StringSortMethod = EStringSearchMethod.Sort_ByNumber Then
                    Return AlphanumComparator.CompareStrings(x.ToString, y.ToString)
                End If
                Return String.Compare(x.ToString, y.ToString, StringComparison.CurrentCultureIgnoreCase)
            End If
            Try
                Return CType(x, IComparable).CompareTo(y)
            Catch ex As ArgumentException
                Return AlphanumComparator.CompareStrings(x.ToString, y.ToString)
            End Try
        End Function

#End Region

    End Class

End Namespace
