Imports System.Collections.Specialized
Imports System.ComponentModel
Imports System.Globalization
Imports System.IO
Imports System.IO.Compression
Imports System.Runtime.Serialization.Formatters.Binary
Imports System.Text

Namespace Belderio.Library

    ''' <summary>
    ''' A key/value store for saving settings and object state. Values are plain values (text,
    ''' numbers, booleans, dates, GUIDs, enums, byte arrays), nested storages, or objects that
    ''' implement <see cref="IObjectState"/>; an object is kept as the storage its SaveState returns
    ''' together with its class name, so <see cref="ReadObject"/> can create it again. The saved form
    ''' is XML, written to a file as it is or to a stream compressed with GZip.
    ''' </summary>
    Public Class Storage

#Region "Constants"
        Private Const ElementStorage As String = "Storage"
        Private Const ElementHeader As String = "Header"
        Private Const ElementProperty As String = "Property"
        Private Const ElementValue As String = "Value"
        Private Const AttributeKey As String = "Key"
        Private Const AttributeName As String = "Name"
        Private Const AttributeType As String = "Type"
        Private Const AttributeClass As String = "Class"
        Private Const TypeNull As String = "Null"
        Private Const TypeStorage As String = "Storage"
        Private Const TypeBytes As String = "Bytes"
        Private Const TypeSerialized As String = "Serialized"
#End Region

#Region "Fields"
        Private m_Keys As New List(Of String)
        Private m_Values As New Dictionary(Of String, Object)(StringComparer.Ordinal)
        Private m_ClassName As String
        Private m_Header As New NameValueCollection
#End Region

#Region "Properties"

        ''' <summary>
        ''' The keys in the order they were first written.
        ''' </summary>
        Public ReadOnly Property Keys As IList(Of String)
            Get
                Return m_Keys.AsReadOnly
            End Get
        End Property

        ''' <summary>
        ''' The class of the object whose state this storage holds, or Nothing for a plain storage.
        ''' </summary>
        Public Property ClassName As String
            Get
                Return m_ClassName
            End Get
            Set(value As String)
                m_ClassName = value
            End Set
        End Property

        ''' <summary>
        ''' The header properties read from a file written by <see cref="SaveToFile"/>.
        ''' </summary>
        Public ReadOnly Property Header As NameValueCollection
            Get
                Return m_Header
            End Get
        End Property

#End Region

#Region "Write"

        ''' <summary>
        ''' Stores a value under a key, replacing what the key held. An <see cref="IObjectState"/>
        ''' is stored as its saved state; Nothing is stored as Nothing.
        ''' </summary>
        Public Sub WriteValue(key As String, value As Object)
            If key Is Nothing Then Throw New ArgumentNullException(NameOf(key))

            Dim stored As Object = value
            If TypeOf value Is IObjectState AndAlso Not TypeOf value Is Storage Then
                Dim state As Storage = CType(value, IObjectState).SaveState()
                If state Is Nothing Then state = New Storage
                state.ClassName = TypeName(value.GetType)
                stored = state
            ElseIf value IsNot Nothing AndAlso Not IsStorable(value.GetType) Then
                Throw New ArgumentException(String.Format("A value of type {0} cannot be stored under '{1}'.", value.GetType.FullName, key))
            End If

            If Not m_Values.ContainsKey(key) Then m_Keys.Add(key)
            m_Values(key) = stored
        End Sub

#End Region

#Region "Read"

        ''' <summary>
        ''' True when the key has been written.
        ''' </summary>
        Public Function ContainsKey(key As String) As Boolean
            Return key IsNot Nothing AndAlso m_Values.ContainsKey(key)
        End Function

        ''' <summary>
        ''' The value stored under the key, or Nothing when the key is missing. An object's state
        ''' is returned as its storage.
        ''' </summary>
        Public Function ReadValue(key As String) As Object
            Dim value As Object = Nothing
            If key IsNot Nothing AndAlso m_Values.TryGetValue(key, value) Then Return value
            Return Nothing
        End Function

        ''' <summary>
        ''' Follows a dotted path through nested storages ("DesignSettings.HeatlossMethodID") and
        ''' returns the value at its end, or Nothing when any part of the path is missing.
        ''' </summary>
        Public Function ReadValueFull(path As String) As Object
            If path Is Nothing Then Return Nothing
            Dim parts = path.Split("."c)
            Dim current As Storage = Me
            For i = 0 To parts.Length - 2
                current = TryCast(current.ReadValue(parts(i)), Storage)
                If current Is Nothing Then Return Nothing
            Next
            Return current.ReadValue(parts(parts.Length - 1))
        End Function

        ''' <summary>
        ''' The value as text, or String.Empty when the key is missing or holds Nothing.
        ''' </summary>
        Public Function ReadString(key As String) As String
            Return ReadString(key, String.Empty)
        End Function

        ''' <summary>
        ''' The value as text, or the default when the key is missing or holds Nothing.
        ''' </summary>
        Public Function ReadString(key As String, defaultValue As String) As String
            Dim value = ReadValue(key)
            If value Is Nothing Then Return defaultValue
            Return Convert.ToString(value, CultureInfo.InvariantCulture)
        End Function

        ''' <summary>
        ''' The value as an Integer, or 0 when the key is missing.
        ''' </summary>
        Public Function ReadInteger(key As String) As Integer
            Return ReadInteger(key, 0)
        End Function

        ''' <summary>
        ''' The value as an Integer, or the default when the key is missing or holds Nothing.
        ''' </summary>
        Public Function ReadInteger(key As String, defaultValue As Integer) As Integer
            Dim value = ReadValue(key)
            If value Is Nothing Then Return defaultValue
            Return Convert.ToInt32(value, CultureInfo.InvariantCulture)
        End Function

        ''' <summary>
        ''' The value as a Double, or 0 when the key is missing.
        ''' </summary>
        Public Function ReadDouble(key As String) As Double
            Return ReadDouble(key, 0.0)
        End Function

        ''' <summary>
        ''' The value as a Double, or the default when the key is missing or holds Nothing.
        ''' </summary>
        Public Function ReadDouble(key As String, defaultValue As Double) As Double
            Dim value = ReadValue(key)
            If value Is Nothing Then Return defaultValue
            Return Convert.ToDouble(value, CultureInfo.InvariantCulture)
        End Function

        ''' <summary>
        ''' The value as a Boolean, or the default when the key is missing or holds Nothing.
        ''' </summary>
        Public Function ReadBoolean(key As String, Optional defaultValue As Boolean = False) As Boolean
            Dim value = ReadValue(key)
            If value Is Nothing Then Return defaultValue
            Return Convert.ToBoolean(value, CultureInfo.InvariantCulture)
        End Function

        ''' <summary>
        ''' Creates the object whose state was stored under the key and restores that state into
        ''' it. Returns Nothing when the key is missing or holds Nothing, and the storage itself
        ''' when it was stored as a plain storage.
        ''' </summary>
        Public Function ReadObject(key As String) As Object
            Dim value = ReadValue(key)
            Dim state = TryCast(value, Storage)
            If state Is Nothing OrElse String.IsNullOrEmpty(state.ClassName) Then Return value

            Dim t As Type = FindType(state.ClassName)
            If t Is Nothing Then Throw New TypeLoadException(String.Format("The class '{0}' stored under '{1}' cannot be found.", state.ClassName, key))
            Dim obj = CType(Activator.CreateInstance(t, True), IObjectState)
            obj.RestoreState(state)
            Return obj
        End Function

        ''' <summary>
        ''' Restores the state stored under the key into the given object and returns it. When
        ''' the key is missing the object is returned unchanged.
        ''' </summary>
        Public Function ReadToObject(key As String, target As IObjectState) As Object
            Dim state = TryCast(ReadValue(key), Storage)
            If state IsNot Nothing AndAlso target IsNot Nothing Then target.RestoreState(state)
            Return target
        End Function

#End Region

#Region "Compare"

        ''' <summary>
        ''' True when both storages hold the same keys with the same values, nested storages
        ''' included, that is when their saved forms are the same.
        ''' </summary>
        Public Function IsEqualTo(other As Storage) As Boolean
            If other Is Nothing Then Return False
            Return XNode.DeepEquals(ToXml(), other.ToXml())
        End Function

#End Region

#Region "Save and load"

        ''' <summary>
        ''' Writes the storage to a file as XML.
        ''' </summary>
        Public Sub Save(path As String)
            SaveToFile(path, Nothing)
        End Sub

        ''' <summary>
        ''' Writes the storage to a file as XML, with the given header properties written first. A
        ''' file that cannot be written (a missing or inaccessible folder) throws an IOException
        ''' whose InnerException is the error.
        ''' </summary>
        Public Sub SaveToFile(path As String, Optional properties As NameValueCollection = Nothing)
            Dim root = ToXml()
            If properties IsNot Nothing AndAlso properties.Count > 0 Then
                Dim header As New XElement(ElementHeader)
                For Each name As String In properties.AllKeys
                    header.Add(New XElement(ElementProperty, New XAttribute(AttributeName, name), properties(name)))
                Next
                root.AddFirst(header)
            End If
            Dim doc As New XDocument(root)
            Try
                doc.Save(path)
            Catch ex As Exception When TypeOf ex Is IOException OrElse TypeOf ex Is UnauthorizedAccessException
                Throw New IOException(String.Format("The file '{0}' could not be written.", path), ex)
            End Try
        End Sub

        ''' <summary>
        ''' Replaces the content with the storage saved in a file by Save or SaveToFile.
        ''' </summary>
        Public Sub Load(path As String)
            LoadFromFile(path)
        End Sub

        ''' <summary>
        ''' Replaces the content with the storage saved in a file by Save or SaveToFile, and reads
        ''' its header properties into <see cref="Header"/>.
        ''' </summary>
        Public Sub LoadFromFile(path As String)
            Dim doc = XDocument.Load(path)
            FromXml(doc.Root)
        End Sub

        ''' <summary>
        ''' Writes the storage, GZip-compressed, to the stream at its current position.
        ''' </summary>
        Public Sub SaveCompressedStream(stream As Stream)
            Using zip As New GZipStream(stream, CompressionMode.Compress, True)
                Dim doc As New XDocument(ToXml())
                doc.Save(zip)
            End Using
        End Sub

        ''' <summary>
        ''' Replaces the content with a storage written by SaveCompressedStream, read from the
        ''' stream's current position.
        ''' </summary>
        Public Sub LoadCompressedStream(stream As Stream)
            Using zip As New GZipStream(stream, CompressionMode.Decompress, True)
                FromXml(XDocument.Load(zip).Root)
            End Using
        End Sub

        ''' <summary>
        ''' The saved form as XML text.
        ''' </summary>
        Public Overrides Function ToString() As String
            Return ToXml().ToString()
        End Function

#End Region

#Region "XML"

        Private Function ToXml() As XElement
            Dim root As New XElement(ElementStorage)
            If Not String.IsNullOrEmpty(m_ClassName) Then root.Add(New XAttribute(AttributeClass, m_ClassName))
            For Each key In m_Keys
                root.Add(ValueToXml(key, m_Values(key)))
            Next
            Return root
        End Function

        Private Shared Function ValueToXml(key As String, value As Object) As XElement
            Dim el As New XElement(ElementValue, New XAttribute(AttributeKey, key))
            If value Is Nothing Then
                el.Add(New XAttribute(AttributeType, TypeNull))
            ElseIf TypeOf value Is Storage Then
                el.Add(New XAttribute(AttributeType, TypeStorage))
                el.Add(CType(value, Storage).ToXml())
            ElseIf TypeOf value Is Byte() Then
                el.Add(New XAttribute(AttributeType, TypeBytes))
                el.Value = Convert.ToBase64String(CType(value, Byte()))
            Else
                Dim t = value.GetType
                If t.IsEnum Then
                    el.Add(New XAttribute(AttributeType, TypeName(t)))
                    el.Value = value.ToString()
                ElseIf Type.GetTypeCode(t) <> TypeCode.Object OrElse t Is GetType(Guid) OrElse t Is GetType(TimeSpan) Then
                    el.Add(New XAttribute(AttributeType, t.FullName))
                    el.Value = TypeDescriptor.GetConverter(t).ConvertToInvariantString(value)
                ElseIf HasStringConverter(t) Then
                    el.Add(New XAttribute(AttributeType, TypeName(t)))
                    el.Value = TypeDescriptor.GetConverter(t).ConvertToInvariantString(value)
                Else
                    el.Add(New XAttribute(AttributeType, TypeSerialized))
                    Using ms As New MemoryStream
                        Dim formatter As New BinaryFormatter
                        formatter.Serialize(ms, value)
                        el.Value = Convert.ToBase64String(ms.ToArray)
                    End Using
                End If
            End If
            Return el
        End Function

        Private Sub FromXml(root As XElement)
            m_Keys.Clear()
            m_Values.Clear()
            m_Header.Clear()
            m_ClassName = CType(root.Attribute(AttributeClass), String)

            Dim header = root.Element(ElementHeader)
            If header IsNot Nothing Then
                For Each p In header.Elements(ElementProperty)
                    m_Header.Add(CType(p.Attribute(AttributeName), String), p.Value)
                Next
            End If

            For Each el In root.Elements(ElementValue)
                Dim key = CType(el.Attribute(AttributeKey), String)
                If Not m_Values.ContainsKey(key) Then m_Keys.Add(key)
                m_Values(key) = ValueFromXml(el)
            Next
        End Sub

        Private Shared Function ValueFromXml(el As XElement) As Object
            Dim typeText = CType(el.Attribute(AttributeType), String)
            Select Case typeText
                Case TypeNull
                    Return Nothing
                Case TypeStorage
                    Dim nested As New Storage
                    nested.FromXml(el.Element(ElementStorage))
                    Return nested
                Case TypeBytes
                    Return Convert.FromBase64String(el.Value)
                Case TypeSerialized
                    Using ms As New MemoryStream(Convert.FromBase64String(el.Value))
                        Return New BinaryFormatter().Deserialize(ms)
                    End Using
            End Select

            Dim t = FindType(typeText)
            If t Is Nothing Then Throw New TypeLoadException(String.Format("The type '{0}' of the stored value cannot be found.", typeText))
            If t.IsEnum Then Return [Enum].Parse(t, el.Value)
            Return TypeDescriptor.GetConverter(t).ConvertFromInvariantString(el.Value)
        End Function

#End Region

#Region "Types"

        Private Shared Function TypeName(t As Type) As String
            Return t.FullName & ", " & t.Assembly.GetName().Name
        End Function

        Private Shared Function FindType(name As String) As Type
            Dim t = Type.GetType(name, False)
            If t IsNot Nothing Then Return t
            Dim fullName = name.Split(","c)(0).Trim
            For Each asm In AppDomain.CurrentDomain.GetAssemblies
                t = asm.GetType(fullName, False)
                If t IsNot Nothing Then Return t
            Next
            Return Nothing
        End Function

        Private Shared Function HasStringConverter(t As Type) As Boolean
            Dim converter = TypeDescriptor.GetConverter(t)
            Return converter.GetType IsNot GetType(TypeConverter) AndAlso
                converter.CanConvertTo(GetType(String)) AndAlso converter.CanConvertFrom(GetType(String))
        End Function

        Private Shared Function IsStorable(t As Type) As Boolean
            If t Is GetType(Storage) OrElse t Is GetType(Byte()) OrElse t.IsEnum Then Return True
            If Type.GetTypeCode(t) <> TypeCode.Object OrElse t Is GetType(Guid) OrElse t Is GetType(TimeSpan) Then Return True
            Return HasStringConverter(t) OrElse t.IsSerializable
        End Function

#End Region

    End Class

End Namespace
