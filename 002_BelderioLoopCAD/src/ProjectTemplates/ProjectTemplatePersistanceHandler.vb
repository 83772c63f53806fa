' Converts a ProjectTemplate to and from a Storage of keyed values and to and from files. Saving
' writes the scalar fields, the version as separate major and minor integers, and the four
' settings objects. Floorplans follow as a count and then one key each, FP0, FP1 and so on;
' writing to a file adds header properties that include the class name. Restoring reads each key
' only when it is present, so missing keys leave the template's defaults in place. Only templates
' restored from a file remember their path, which DeleteTemplateSourceFile removes.
Imports System.Collections.Specialized
Imports System.IO
Imports Belderio.CAD.Document
Imports Belderio.CAD.Document.Building
Imports Belderio.HeatLoss
Imports Belderio.Library

Namespace ProjectTemplates

    Public Class ProjectTemplatePersistanceHandler

        Private Const KeyName As String = "Name"
        Private Const KeyDescription As String = "Description"
        Private Const KeyOemID As String = "OemId"
        Private Const KeyVersionMajor As String = "TemplateVersionMajor"
        Private Const KeyVersionMinor As String = "TemplateVersionMinor"
        Private Const KeyBuildCreatedIn As String = "BuildCreatedIn"
        Private Const KeyDateCreated As String = "DateCreated"

        Private Const KeyDesignSettings As String = "DesignSettings"
        Private Const KeyConstructionDefaults As String = "ConstructionDefaults"
        Private Const KeyRadiantDefaults As String = "RadiantDefaults"
        Private Const KeyInfiltrationSettings As String = "InfiltrationSettings"

        ''' <summary>
        ''' Holds the floorplan count; each floorplan sits under "FP" plus its zero-based index, so
        ''' three floorplans use FP0, FP1 and FP2.
        ''' </summary>
        Private Const KeyNumberFloorplans = "NumberFloorplans"
        Private Const KeyProjectData As String = "DATA"

#Region "Save"
        ''' <summary>
        ''' Header properties are stored with the storage in the file; TemplateVersion is written
        ''' through Version.ToString, so version 1.23 is recorded as "1.23".
        ''' </summary>
        Public Sub SaveProjectTemplate(template As ProjectTemplate, filePath As String)

            Dim storage = CreateStorage(template)

            Dim properties = New NameValueCollection
            properties.Add("Class", "Belderio.LoopCAD.ProjectTemplates.ProjectTemplate")
            properties.Add(KeyBuildCreatedIn, template.BuildCreatedIn)
            properties.Add("OEMID", template.OemID)
            properties.Add("TemplateVersion", template.TemplateVersion.ToString)
            storage.SaveToFile(filePath, properties)

        End Sub

        ''' <summary>
        ''' Uses the same keys as the file form, but writes no header properties and nothing to
        ''' disk.
        ''' </summary>
        Public Function SaveProjectTemplate(template As ProjectTemplate) As Storage
            Return CreateStorage(template)
        End Function

        ''' <summary>
        ''' Settings objects are written whole under their keys, and floorplans follow their count
        ''' in list order so that restoring can rebuild them by index.
        ''' </summary>
        Private Function CreateStorage(projectTemplate As ProjectTemplate) As Storage

            Dim st As New Storage

            With st
                .WriteValue(KeyName, projectTemplate.Name)
                .WriteValue(KeyDescription, projectTemplate.Description)
                .WriteValue(KeyOemID, projectTemplate.OemID)
                .WriteValue(KeyBuildCreatedIn, projectTemplate.BuildCreatedIn)
                .WriteValue(KeyDateCreated, projectTemplate.DateCreated)
                .WriteValue(KeyVersionMajor, projectTemplate.TemplateVersion.Major)
                .WriteValue(KeyVersionMinor, projectTemplate.TemplateVersion.Minor)

                .WriteValue(KeyDesignSettings, projectTemplate.DesignSettings)
                .WriteValue(KeyConstructionDefaults, projectTemplate.ConstructionDefaults)
                .WriteValue(KeyRadiantDefaults, projectTemplate.RadiantDefaults)
                .WriteValue(KeyInfiltrationSettings, projectTemplate.InfiltrationSettings)

                .WriteValue(KeyNumberFloorplans, projectTemplate.Floorplans.Count)
                For i = 0 To projectTemplate.Floorplans.Count - 1
                    .WriteValue("FP" & i, projectTemplate.Floorplans(i))
                Next
            End With

            Return st
        End Function

#End Region


#Region "Restore"

        ''' <summary>
        ''' Loads the file into a fresh storage and builds a new template from it; only this path
        ''' sets LoadedLocationPath, which later enables write-back after heat loss conversion and
        ''' deletion of the source file.
        ''' </summary>
        Public Function RestoreProjectTemplate(filepath As String) As ProjectTemplate
            Dim st As New Storage

            st.LoadFromFile(filepath)

            Dim template = CreateTemplateFromStorage(st)
            template.LoadedLocationPath = filepath

            Return template
        End Function

        Private Function CheckValidTemplateFile(value As String) As Boolean

            Dim result As Boolean = False

            Dim storageDataString As String = System.IO.File.ReadAllText(value)
            Dim classSubstring As String = storageDataString.Substring(0, Math.Min(200, storageDataString.Length))

            If classSubstring.Contains("Belderio.LoopCAD.ProjectTemplates.ProjectTemplate") Then
                result = True
            End If

            Return result
        End Function

        ''' <summary>
        ''' Replaces the caller's reference with a newly built template rather than filling the
        ''' existing one.
        ''' </summary>
        Public Sub RestoreProjectTemplate(ByRef template As ProjectTemplate, filepath As String)
            template = RestoreProjectTemplate(filepath)
        End Sub

        Public Function RestoreProjectTemplate(storage As Storage) As ProjectTemplate
            Return CreateTemplateFromStorage(storage)
        End Function

        ''' <summary>
        ''' Fills the given template in place, keeping the passed instance and adding floorplans to
        ''' its current list.
        ''' </summary>
        Public Sub RestoreProjectTemplate(ByRef template As ProjectTemplate, storage As Storage)
            ReadTemplateFromStorage(template, storage)
        End Sub

        Private Function CreateTemplateFromStorage(storage As Storage) As ProjectTemplate
            Dim template As New ProjectTemplate
            ReadTemplateFromStorage(template, storage)

            Return template
        End Function

        ''' <summary>
        ''' Every field is optional, and a missing key leaves the template's current value. The
        ''' version is set only when both major and minor are present, so a storage holding only one
        ''' of them leaves TemplateVersion unchanged.
        ''' </summary>
        Private Sub ReadTemplateFromStorage(ByRef template As ProjectTemplate, storage As Storage)

            With template

                If storage.ContainsKey(KeyName) Then .Name = storage.ReadString(KeyName)
                If storage.ContainsKey(KeyDescription) Then .Description = storage.ReadString(KeyDescription)
                If storage.ContainsKey(KeyOemID) Then .OemID = storage.ReadString(KeyOemID)
                If storage.ContainsKey(KeyBuildCreatedIn) Then .BuildCreatedIn = storage.ReadString(KeyBuildCreatedIn)
                ' A template written before the date was stored as a date holds it as text in the
                ' form of the culture that wrote it.
                If storage.ContainsKey(KeyDateCreated) Then .DateCreated = CDate(storage.ReadValue(KeyDateCreated))

                If storage.ContainsKey(KeyVersionMajor) And storage.ContainsKey(KeyVersionMinor) Then
                    Dim majorVersion = storage.ReadInteger(KeyVersionMajor)
                    Dim minorVersion = storage.ReadInteger(KeyVersionMinor)

                    .TemplateVersion = New Version(majorVersion, minorVersion)
                End If

                GetObject(.DesignSettings, KeyDesignSettings, storage)
                GetObject(.ConstructionDefaults, KeyConstructionDefaults, storage)
                GetObject(.RadiantDefaults, KeyRadiantDefaults, storage)
                GetObject(.InfiltrationSettings, KeyInfiltrationSettings, storage)

                If storage.ContainsKey(KeyNumberFloorplans) Then
                    ' Keys are looked up by index up to the stored count, and a missing FPn is
                    ' skipped: a count of 3 with only FP0 and FP2 yields two floorplans in that
                    ' order. They are appended to the list, not swapped in for what it already
                    ' holds.
                    Dim numFloorplans = CInt(storage.ReadValue(KeyNumberFloorplans))
                    For i = 0 To numFloorplans - 1
                        Dim fpKey = "FP" & i
                        If storage.ContainsKey(fpKey) Then
                            Dim fp = CType(storage.ReadObject(fpKey), ProjectTemplateFloorplan)
                            .Floorplans.Add(fp)
                        End If
                    Next
                End If

            End With

        End Sub

        ''' <summary>
        ''' Replaces the passed settings reference with the stored object only when the key exists;
        ''' otherwise the caller's object is left as it is.
        ''' </summary>
        Private Sub GetObject(ByRef iobjectState As IObjectState, key As String, st As Storage)
            If st.ContainsKey(key) Then iobjectState = st.ReadObject(key)
        End Sub


        ''' <summary>
        ''' Throws FileNotFoundException when the path does not exist; otherwise deletes the file
        ''' and returns True, so it never returns False.
        ''' </summary>
        Public Function DeleteTemplateSourceFile(template As ProjectTemplate) As Boolean
            If Not File.Exists(template.LoadedLocationPath) Then Throw New FileNotFoundException(template.LoadedLocationPath)

            File.Delete(template.LoadedLocationPath)
            Return True
        End Function

#End Region

    End Class
End Namespace
