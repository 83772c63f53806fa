Imports System.Reflection

Namespace Belderio.Library

    ''' <summary>
    ''' Compares text the way people read numbered names: runs of digits compare by their number,
    ''' so "Room 2" comes before "Room 10". Letters compare without regard to case.
    ''' </summary>
    Public Class AlphanumComparator
        Implements IComparer(Of String), IComparer

        ''' <summary>
        ''' Negative when x comes first, positive when y comes first, 0 when they rank the same.
        ''' Nothing comes before any text.
        ''' </summary>
        Public Shared Function CompareStrings(x As String, y As String) As Integer
            If x Is Nothing Then Return If(y Is Nothing, 0, -1)
            If y Is Nothing Then Return 1

            Dim i As Integer = 0
            Dim j As Integer = 0
            Do While i < x.Length AndAlso j < y.Length
                If Char.IsDigit(x(i)) AndAlso Char.IsDigit(y(j)) Then
                    Dim si = i
                    Dim sj = j
                    Do While i < x.Length AndAlso Char.IsDigit(x(i)) : i += 1 : Loop
                    Do While j < y.Length AndAlso Char.IsDigit(y(j)) : j += 1 : Loop
                    Dim a = x.Substring(si, i - si).TrimStart("0"c)
                    Dim b = y.Substring(sj, j - sj).TrimStart("0"c)
                    If a.Length <> b.Length Then Return If(a.Length < b.Length, -1, 1)
                    Dim c = String.CompareOrdinal(a, b)
                    If c <> 0 Then Return Math.Sign(c)
                Else
                    Dim c = String.Compare(x(i).ToString, y(j).ToString, StringComparison.CurrentCultureIgnoreCase)
                    If c <> 0 Then Return Math.Sign(c)
                    i += 1
                    j += 1
                End If
            Loop
            Return Math.Sign((x.Length - i) - (y.Length - j))
        End Function

        Public Function Compare(x As String, y As String) As Integer Implements IComparer(Of String).Compare
            Return CompareStrings(x, y)
        End Function

        Private Function CompareObjects(x As Object, y As Object) As Integer Implements IComparer.Compare
            Return CompareStrings(If(x Is Nothing, Nothing, x.ToString), If(y Is Nothing, Nothing, y.ToString))
        End Function

    End Class

    ''' <summary>
    ''' Sorts lists in place in alphanumeric order, by the items' text or by named properties.
    ''' </summary>
    Public Class SortAlphaNum

        ''' <summary>Direction of a sort.</summary>
        Public Enum SortOrder
            Ascending
            Descending
        End Enum

        ''' <summary>
        ''' Sorts the list by the items' text.
        ''' </summary>
        Public Shared Sub SortByAlphaNum(Of T)(list As IEnumerable(Of T))
            SortList(list, Function(x, y) AlphanumComparator.CompareStrings(TextOf(x), TextOf(y)))
        End Sub

        ''' <summary>
        ''' Sorts the list by one property, then by the next where the first ranks equal, and so on.
        ''' </summary>
        Public Shared Sub SortByAlphaNum(Of T)(list As IEnumerable(Of T), ParamArray propertyNames As String())
            SortList(list, Function(x, y) CompareByProperties(x, y, propertyNames))
        End Sub

        ''' <summary>
        ''' Sorts the list by one property in the given direction.
        ''' </summary>
        Public Shared Sub SortByAlphaNum(Of T)(list As IEnumerable(Of T), propertyName As String, order As SortOrder)
            Dim sign = If(order = SortOrder.Descending, -1, 1)
            SortList(list, Function(x, y) sign * CompareByProperties(x, y, New String() {propertyName}))
        End Sub

        Private Shared Function CompareByProperties(x As Object, y As Object, propertyNames As String()) As Integer
            For Each name In propertyNames
                Dim c = AlphanumComparator.CompareStrings(TextOf(PropertyOf(x, name)), TextOf(PropertyOf(y, name)))
                If c <> 0 Then Return c
            Next
            Return 0
        End Function

        Private Shared Function PropertyOf(item As Object, name As String) As Object
            If item Is Nothing Then Return Nothing
            Dim p = item.GetType.GetProperty(name, BindingFlags.Public Or BindingFlags.Instance Or BindingFlags.FlattenHierarchy)
            If p Is Nothing Then Throw New ArgumentException(String.Format("{0} has no property {1}.", item.GetType.Name, name))
            Return p.GetValue(item, Nothing)
        End Function

        Private Shared Function TextOf(value As Object) As String
            If value Is Nothing Then Return Nothing
            Return value.ToString
        End Function

        ''' <summary>
        ''' A stable sort: items that rank equal keep their order. The list is sorted in place, so
        ''' it must be a list (any IList, such as List, Collection or BindingList).
        ''' </summary>
        Private Shared Sub SortList(Of T)(list As IEnumerable(Of T), comparison As Func(Of Object, Object, Integer))
            If list Is Nothing Then Return
            Dim target = TryCast(list, IList)
            If target Is Nothing Then Throw New ArgumentException("Only a list can be sorted in place.", NameOf(list))
            If target.Count < 2 Then Return
            Dim sorted = target.Cast(Of Object).Select(Function(item, index) New With {.Item = item, .Index = index}).ToList
            sorted.Sort(Function(a, b)
                            Dim c = comparison(a.Item, b.Item)
                            If c = 0 Then c = a.Index.CompareTo(b.Index)
                            Return c
                        End Function)
            ' Emptied and filled again, so that a keyed collection never holds an item twice.
            target.Clear()
            For Each s In sorted
                target.Add(s.Item)
            Next
        End Sub

    End Class

End Namespace
