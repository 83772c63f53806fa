' Round-trips Storage, the library's keyed value store, through a file, a compressed stream and
' direct reads. BuildStorage writes one value of each kind the tests need: quoted text with angle
' brackets, a double, a date, a Guid, an enum, Nothing, a measure and a nested IObjectState
' object. Each test compares a loaded copy with a freshly built one through IsEqualTo. Sample
' follows the IObjectState contract: SaveState writes its properties into a new Storage and
' RestoreState reads them back by the same keys, which ReadObject relies on to recreate the class.
Imports System.Collections.Specialized
Imports System.IO
Imports Belderio.Library

Namespace Library

    Public Class StorageTests

        ''' <summary>A small object state used to check that ReadObject recreates the class.</summary>
        Public Class Sample
            Implements IObjectState

            Public Property Name As String
            Public Property Count As Integer
            Public Property Child As Sample

            Public Function SaveState() As Storage Implements IObjectState.SaveState
                Dim st As New Storage
                st.WriteValue("Name", Name)
                st.WriteValue("Count", Count)
                ' Child is written even when it is Nothing, so the inner Sample still has the key
                ' and restores a Nothing child.
                st.WriteValue("Child", Child)
                Return st
            End Function

            Public Sub RestoreState(storage As Storage) Implements IObjectState.RestoreState
                Name = storage.ReadString("Name")
                Count = storage.ReadInteger("Count")
                ' ReadObject rebuilds the nested Sample through its own RestoreState, so restoring
                ' recurses until a Child is Nothing.
                Child = CType(storage.ReadObject("Child"), Sample)
            End Sub
        End Class

        Private Shared Function BuildStorage() As Storage
            Dim st As New Storage
            ' The quotes and angle brackets check that the saved format keeps such characters
            ' intact.
            st.WriteValue("Text", "a ""quoted"" <value>")
            ' 0.1 + 0.2 has no short exact decimal form, so the exact comparison after loading
            ' shows the double is stored without loss.
            st.WriteValue("Ratio", 0.1 + 0.2)
            st.WriteValue("When", New DateTime(2024, 2, 29, 13, 5, 0))
            st.WriteValue("Id", New Guid("0f8fad5b-d9cb-469f-a165-70867728950e"))
            st.WriteValue("Severity", ErrorSeverity.Error_HardStop)
            ' A key whose value is Nothing is still kept as a key.
            st.WriteValue("Nothing", Nothing)
            st.WriteValue("Length", 3.0 * Belderio.Units.UnitLength.Feet)
            st.WriteValue("Object", New Sample With {.Name = "outer", .Count = 3, .Child = New Sample With {.Name = "inner", .Count = 7}})
            Return st
        End Function

        <Fact>
        Public Sub FileRoundTripKeepsValuesTypesHeaderAndNestedObjects()
            ' GetTempFileName creates the file; Finally deletes it whatever the outcome.
            Dim path = IO.Path.GetTempFileName
            Try
                Dim header As New NameValueCollection From {{"Class", "Some.Template"}}
                BuildStorage().SaveToFile(path, header)
                ' The header must be written within the first 200 characters of the file.
                Assert.Contains("Some.Template", File.ReadAllText(path).Substring(0, 200))

                Dim loaded As New Storage
                loaded.LoadFromFile(path)

                Assert.True(loaded.IsEqualTo(BuildStorage()))
                Assert.Equal("Some.Template", loaded.Header("Class"))
                ' Keys come back in the order they were written.
                Assert.Equal(New String() {"Text", "Ratio", "When", "Id", "Severity", "Nothing", "Length", "Object"}, loaded.Keys.ToArray)
                Assert.Equal("a ""quoted"" <value>", loaded.ReadString("Text"))
                Assert.Equal(0.1 + 0.2, loaded.ReadDouble("Ratio"))
                Assert.Equal(New DateTime(2024, 2, 29, 13, 5, 0), loaded.ReadValue("When"))
                Assert.Equal(ErrorSeverity.Error_HardStop, loaded.ReadValue("Severity"))
                ' 3 ft read back as inches is 36.
                Assert.Equal(36.0, CType(loaded.ReadValue("Length"), Belderio.Units.Measure(Of Belderio.Units.UnitLength)).ConvertTo(Belderio.Units.UnitLength.Inches), 9)
                Assert.True(loaded.ContainsKey("Nothing"))
                ' The key exists, yet ReadObject gives Nothing for it.
                Assert.Null(loaded.ReadObject("Nothing"))

                Dim obj = Assert.IsType(Of Sample)(loaded.ReadObject("Object"))
                Assert.Equal("outer", obj.Name)
                Assert.Equal(3, obj.Count)
                Assert.Equal("inner", obj.Child.Name)
                Assert.Equal(7, obj.Child.Count)
                Assert.Null(obj.Child.Child)
                ' ReadValueFull follows a dotted path through nested objects; a path with a
                ' missing step gives Nothing instead of an error.
                Assert.Equal("inner", loaded.ReadValueFull("Object.Child.Name"))
                Assert.Null(loaded.ReadValueFull("Object.Missing.Name"))
            Finally
                File.Delete(path)
            End Try
        End Sub

        <Fact>
        Public Sub CompressedStreamRoundTripStartsAtTheStreamPosition()
            Using ms As New MemoryStream
                ' Three bytes ahead of the data mean the store must be written and read at the
                ' stream's current position, not at its start.
                Dim prefix = New Byte() {1, 2, 3}
                ms.Write(prefix, 0, prefix.Length)
                BuildStorage().SaveCompressedStream(ms)
                ' Rewound only to the end of the prefix, where the compressed data begins.
                ms.Position = prefix.Length
                Dim loaded As New Storage
                loaded.LoadCompressedStream(ms)
                Assert.True(loaded.IsEqualTo(BuildStorage()))
            End Using
        End Sub

        <Fact>
        Public Sub MissingKeysGiveDefaultsAndChangedValuesAreNotEqual()
            Dim st = BuildStorage()
            ' A missing key gives back the default that was passed in.
            Assert.Equal("fallback", st.ReadString("Missing", "fallback"))
            Assert.Equal(0.05, st.ReadDouble("Missing", 0.05))
            ' Without a default, ReadValue gives Nothing.
            Assert.Null(st.ReadValue("Missing"))
            Dim target As New Sample With {.Name = "kept"}
            ' For a missing key, ReadToObject returns the given object untouched.
            Assert.Same(target, st.ReadToObject("Missing", target))
            Assert.Equal("kept", target.Name)

            Dim other = BuildStorage()
            ' Writing an existing key replaces its value, so the key count stays 8. As doubles,
            ' 0.3 differs from 0.1 + 0.2, so the stores are not equal.
            other.WriteValue("Ratio", 0.3)
            Assert.False(st.IsEqualTo(other))
            Assert.Equal(8, other.Keys.Count)
        End Sub

        <Fact>
        Public Sub WritingAValueThatCannotBeSavedFails()
            Dim st As New Storage
            ' Item does not implement IObjectState, so writing it throws ArgumentException and the
            ' key is never added.
            Assert.Throws(Of ArgumentException)(Sub() st.WriteValue("Item", New LibraryRulesTests.Item))
            Assert.False(st.ContainsKey("Item"))
        End Sub

    End Class

End Namespace
