' Checks the shared library helpers from outside: PropertyValue reading one property across
' several objects and writing it back, the alphanumeric sorters for strings and objects, the
' sorting binding list, and the enum description lookup. Each test builds its own Item list or
' uses the Shade enum, so the tests share no state. The PropertyValue test relies on call order.
' Values are read when it is constructed, assigning Value sets the changed flag,
' ClearIsChangedFlag clears it, and UpdateObjects writes only while the flag is set.
Imports System.ComponentModel
Imports Belderio.EnumHelper
Imports Belderio.Library

Namespace Library

    Public Class LibraryRulesTests

        ''' <summary>
        ''' Two-property row used by PropertyValue and both sorters; both properties are reached by
        ''' their name as a string, not through the type.
        ''' </summary>
        Public Class Item
            Public Property Name As String
            Public Property Size As Double
        End Class

        ''' <summary>
        ''' Its three members cover three description sources: the library's EnumDescription
        ''' attribute, the framework's Description attribute, and no attribute at all, where the
        ''' member name is expected.
        ''' </summary>
        Public Enum Shade
            <EnumDescription("Light grey")> LightGrey
            <Description("Dark")> Dark
            Plain
        End Enum

        <Fact>
        Public Sub PropertyValueShowsMixedValuesAndWritesOnlyWhenSet()
            ' Both items share Size 1 but differ in Name, so one PropertyValue sees a single value
            ' and the other sees mixed values.
            Dim items As New List(Of Item) From {New Item With {.Name = "a", .Size = 1}, New Item With {.Name = "b", .Size = 1}}

            Dim sizes As New PropertyValue(Of Double)(items, "Size")
            Dim names As New PropertyValue(Of String)(items, "Name")
            Assert.False(sizes.HasMultipleValues)
            Assert.Equal(1.0, sizes.Value)
            Assert.True(names.HasMultipleValues)

            Dim changed As New PropertyValueCollection From {sizes}
            Dim all As New PropertyValueCollection From {names}
            ' Adding one collection to another is expected to add its entries, not the collection
            ' itself, so all ends with names and sizes and a count of 2.
            all.Add(changed)
            Assert.Equal(2, all.Count)

            ' Nothing has been assigned yet, so the flag is clear and UpdateObjects must leave "a"
            ' and "b" as they are instead of spreading one value over both.
            names.UpdateObjects()
            Assert.Equal({"a", "b"}, items.Select(Function(i) i.Name).ToArray)
            Assert.False(all.HasAnyValueChanged)

            names.Value = "c"
            ' HasAnyValueChanged also looks at entries that came from changed, though here the
            ' names entry alone makes it True.
            Assert.True(all.HasAnyValueChanged)
            names.ClearIsChangedFlag()
            ' With the flag cleared, the pending "c" is not written and items(0) keeps "a": the
            ' flag, not Value, decides whether anything is written.
            names.UpdateObjects()
            Assert.Equal("a", items(0).Name)

            names.Value = "c"
            ' Assigning again sets the flag, and this time the single value goes into every
            ' object.
            names.UpdateObjects()
            Assert.Equal({"c", "c"}, items.Select(Function(i) i.Name).ToArray)
        End Sub

        <Fact>
        Public Sub AlphanumericSortOrdersNumbersByValue()
            ' Mixed case, a Nothing entry and a zero-padded number check that digits compare by
            ' numeric value and letters without regard to case.
            Dim names As New List(Of String) From {"Room 10", "room 2", "Room 1b", Nothing, "Room 02a", "Room 1a"}
            SortAlphaNum.SortByAlphaNum(names)
            ' Nothing sorts first, 1a before 1b, and 10 after every smaller number. "room 2" and
            ' "Room 02a" both hold the value 2, and the plain one ranks first.
            Assert.Equal(New String() {Nothing, "Room 1a", "Room 1b", "room 2", "Room 02a", "Room 10"}, names.ToArray)

            Dim items As New List(Of Item) From {
                New Item With {.Name = "B", .Size = 10}, New Item With {.Name = "A", .Size = 9}, New Item With {.Name = "A", .Size = 10}}
            ' Sorted by Name and then Size: the two "A" items are ordered 9 then 10, and "B" comes
            ' last.
            SortAlphaNum.SortByAlphaNum(items, "Name", "Size")
            Assert.Equal({9.0, 10.0, 10.0}, items.Select(Function(i) i.Size).ToArray)
            Assert.Equal("B", items(2).Name)
            ' A single key in descending order. items(0) being "A" means the A and B items of Size
            ' 10 are expected to keep the order the previous sort gave them.
            SortAlphaNum.SortByAlphaNum(items, "Size", SortAlphaNum.SortOrder.Descending)
            Assert.Equal({10.0, 10.0, 9.0}, items.Select(Function(i) i.Size).ToArray)
            Assert.Equal("A", items(0).Name)
        End Sub

        <Fact>
        Public Sub SortedBindingListSortsTextByNumberOrAlphabetAndResumesAfterSuspension()
            Dim list As New SortedBindingList(Of Item)
            For Each n In {"Room 10", "Room 2", "Room 1"}
                list.Add(New Item With {.Name = n})
            Next
            ' The sort is requested through IBindingList with a PropertyDescriptor, the way a
            ' bound grid asks for it.
            Dim byName = ComponentModel.TypeDescriptor.GetProperties(GetType(Item))("Name")
            Dim names = Function() list.Select(Function(i) i.Name).ToArray

            CType(list, ComponentModel.IBindingList).ApplySort(byName, ComponentModel.ListSortDirection.Ascending)
            ' The default string method compares the numbers inside the text by value, so 10
            ' follows 2.
            Assert.Equal({"Room 1", "Room 2", "Room 10"}, names())

            list.SetStringSortMethod(SortedBindingList(Of Item).EStringSearchMethod.Sort_Alphabetical)
            CType(list, ComponentModel.IBindingList).ApplySort(byName, ComponentModel.ListSortDirection.Descending)
            ' Alphabetically, text compares character by character: "Room 1" < "Room 10" < "Room
            ' 2". Descending reverses that.
            Assert.Equal({"Room 2", "Room 10", "Room 1"}, names())

            list.SortingSuspend()
            list.Add(New Item With {.Name = "Room 3"})
            ' While sorting is suspended, the new item is appended at index 3 and stays there.
            Assert.Equal("Room 3", list(3).Name)
            list.SortingResume()
            ' Resuming reapplies the last sort, alphabetical and descending, so "Room 3" moves
            ' ahead of "Room 2".
            Assert.Equal({"Room 3", "Room 2", "Room 10", "Room 1"}, names())
        End Sub

        <Fact>
        Public Sub EnumDescriptionsComeFromTheAttributesOrTheName()
            Assert.Equal("Light grey", Belderio.EnumHelper.EnumHelper.GetDescription(Shade.LightGrey))
            Assert.Equal("Dark", Belderio.EnumHelper.EnumHelper.GetDescription(Shade.Dark))
            Assert.Equal("Plain", Belderio.EnumHelper.EnumHelper.GetDescription(Shade.Plain))

            ' Expected to give one entry per member in declaration order, each a KeyValuePair of
            ' the boxed enum value and its description.
            Dim list = Belderio.EnumHelper.EnumHelper.EnumToList(GetType(Shade))
            Assert.Equal(3, list.Count)
            Dim first = CType(list(0), KeyValuePair(Of [Enum], String))
            Assert.Equal(CType(Shade.LightGrey, [Enum]), first.Key)
            Assert.Equal("Light grey", first.Value)
        End Sub

    End Class

End Namespace
