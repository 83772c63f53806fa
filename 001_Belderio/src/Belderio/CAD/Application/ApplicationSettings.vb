Imports System.IO
Imports Belderio.Library

Namespace Belderio.CAD.Application

    ''' <summary>
    ''' Whether the user allows the program to reach the internet (update checks, price lists).
    ''' </summary>
    Public Enum InternetConsent
        ''' <summary>Not asked yet.</summary>
        NotAsked = 0
        ''' <summary>Allowed.</summary>
        Allow = 1
        ''' <summary>Refused.</summary>
        Deny = 2
    End Enum

    ''' <summary>
    ''' Settings kept for other parts under a section and a name ("ReportSettings.ID", "ShowRoomDetails"),
    ''' stored with the key "section.name".
    ''' </summary>
    Public Class GenericSettings
        Implements IObjectState

        Private ReadOnly m_Values As New Dictionary(Of String, Object)

        ''' <summary>
        ''' The value under section and name, or defaultValue when none was set. Setting it stores
        ''' the value.
        ''' </summary>
        Default Public Property Item(ByVal section As String, ByVal name As String, Optional ByVal defaultValue As Object = Nothing) As Object
            Get
                Dim value As Object = Nothing
                If m_Values.TryGetValue(section & "." & name, value) Then Return value
                Return defaultValue
            End Get
            Set(ByVal value As Object)
                m_Values(section & "." & name) = value
            End Set
        End Property

        ''' <summary>True when a value is stored under key ("section.name").</summary>
        Public Function ContainsKey(ByVal key As String) As Boolean
            Return m_Values.ContainsKey(key)
        End Function

        Public Sub RestoreState(ByVal storage As Storage) Implements IObjectState.RestoreState
            m_Values.Clear()
            For Each key As String In storage.Keys
                m_Values(key) = storage.ReadValue(key)
            Next
        End Sub

        Public Function SaveState() As Storage Implements IObjectState.SaveState
            Dim storage As New Storage
            For Each pair In m_Values
                storage.WriteValue(pair.Key, pair.Value)
            Next
            Return storage
        End Function
    End Class

    ''' <summary>
    ''' How points snap while drawing.
    ''' </summary>
    Public Class SnapSettings
        Implements IObjectState

        ''' <summary>Radius, in screen pixels, within which a point snaps to an object.</summary>
        Public Property SNAPAPERATURERADIUSPIXELS As Integer = 10
        ''' <summary>The angle step, in degrees, lines snap to.</summary>
        Public Property AngleSnapIncrement As Double = 45
        ''' <summary>True to snap points to the grid.</summary>
        Public Property SnapToGrid As Boolean
        ''' <summary>The grid spacing, in drawing units (inches).</summary>
        Public Property GridSize As Double = 12

        Public Sub RestoreState(ByVal storage As Storage) Implements IObjectState.RestoreState
            SNAPAPERATURERADIUSPIXELS = storage.ReadInteger("Aperture", SNAPAPERATURERADIUSPIXELS)
            AngleSnapIncrement = storage.ReadDouble("AngleSnapIncrement", AngleSnapIncrement)
            SnapToGrid = storage.ReadBoolean("SnapToGrid", SnapToGrid)
            GridSize = storage.ReadDouble("GridSize", GridSize)
        End Sub

        Public Function SaveState() As Storage Implements IObjectState.SaveState
            Dim storage As New Storage
            storage.WriteValue("Aperture", SNAPAPERATURERADIUSPIXELS)
            storage.WriteValue("AngleSnapIncrement", AngleSnapIncrement)
            storage.WriteValue("SnapToGrid", SnapToGrid)
            storage.WriteValue("GridSize", GridSize)
            Return storage
        End Function
    End Class

    ''' <summary>
    ''' Report preferences of the user.
    ''' </summary>
    Public Class ReportSettings
        Implements IObjectState

        ''' <summary>True to draw the north arrow on drawings even without cooling loads.</summary>
        Public Property ShowNorthArrowOnDrawing As Boolean

        Public Sub RestoreState(ByVal storage As Storage) Implements IObjectState.RestoreState
            ShowNorthArrowOnDrawing = storage.ReadBoolean("ShowNorthArrowOnDrawing", ShowNorthArrowOnDrawing)
        End Sub

        Public Function SaveState() As Storage Implements IObjectState.SaveState
            Dim storage As New Storage
            storage.WriteValue("ShowNorthArrowOnDrawing", ShowNorthArrowOnDrawing)
            Return storage
        End Function
    End Class

    ''' <summary>
    ''' Base of the settings files kept in the main add-on's settings folder: Load reads the file,
    ''' when there is one, and Save writes it.
    ''' </summary>
    Public MustInherit Class SettingsFileBase
        Implements IObjectState

        ''' <summary>The file's name in the settings folder.</summary>
        Protected MustOverride ReadOnly Property FileName As String

        Public MustOverride Sub RestoreState(ByVal storage As Storage) Implements IObjectState.RestoreState
        Public MustOverride Function SaveState() As Storage Implements IObjectState.SaveState

        ''' <summary>The folder the file is kept in; the main add-on's settings path.</summary>
        Public Overridable ReadOnly Property Folder As String
            Get
                Return App.AW.MainAddOn.SettingsPath
            End Get
        End Property

        ''' <summary>The full path of the file.</summary>
        Public ReadOnly Property FilePath As String
            Get
                Return Path.Combine(Folder, FileName)
            End Get
        End Property

        ''' <summary>Reads the file; with no file the settings keep their values.</summary>
        Public Sub Load()
            If Not File.Exists(FilePath) Then Exit Sub
            Dim storage As New Storage
            storage.Load(FilePath)
            RestoreState(storage)
        End Sub

        ''' <summary>Writes the file, making the folder when missing.</summary>
        Public Sub Save()
            Directory.CreateDirectory(Folder)
            SaveState().Save(FilePath)
        End Sub
    End Class

    ''' <summary>
    ''' The user's preferences: folders, units, snapping, reports, internet use and the settings
    ''' other parts keep under a name.
    ''' </summary>
    Public Class ApplicationSettings
        Inherits SettingsFileBase

        Private m_Generic As New GenericSettings
        Private m_SnapSettings As New SnapSettings
        Private m_ReportSettings As New ReportSettings
        Private ReadOnly m_GraphicsSettings As New Belderio.CAD.GraphicsSettings

        Protected Overrides ReadOnly Property FileName As String
            Get
                Return "Settings.dat"
            End Get
        End Property

        ''' <summary>Settings other parts keep under a section and name.</summary>
        Public ReadOnly Property Generic As GenericSettings
            Get
                Return m_Generic
            End Get
        End Property

        ''' <summary>Snapping while drawing.</summary>
        Public ReadOnly Property SnapSettings As SnapSettings
            Get
                Return m_SnapSettings
            End Get
        End Property

        ''' <summary>Report preferences.</summary>
        Public ReadOnly Property ReportSettings As ReportSettings
            Get
                Return m_ReportSettings
            End Get
        End Property

        ''' <summary>How the drawing views draw (smoothing, background colour).</summary>
        Public ReadOnly Property GraphicsSettings As Belderio.CAD.GraphicsSettings
            Get
                Return m_GraphicsSettings
            End Get
        End Property

        ''' <summary>The folder projects are opened from and saved to first.</summary>
        Public Property DefaultProjectPath As String = Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments)
        ''' <summary>The folder project templates are kept in.</summary>
        Public Property DefaultProjectTemplateFolder As String = StandardProjectTemplateFolder
        ''' <summary>The other folders project templates are read from.</summary>
        Public ReadOnly Property ProjectTemplateFolders As New List(Of String)
        ''' <summary>True to read templates from the sub folders of the template folders too.</summary>
        Public Property IncludeProjectTemplateSubFolders As Boolean = True

        ''' <summary>The program's own templates folder (Documents\Templates).</summary>
        Public Shared ReadOnly Property StandardProjectTemplateFolder As String
            Get
                Return Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments), "Templates")
            End Get
        End Property
        ''' <summary>The ID of the units new projects get.</summary>
        Public Property DefaultUnits As String = ""
        ''' <summary>The user's logo for reports, or Nothing.</summary>
        Public Property UserLogoImage As System.Drawing.Image
        ''' <summary>Whether the program may reach the internet.</summary>
        Public Property InternetConsent As InternetConsent = InternetConsent.NotAsked
        ''' <summary>True to check for updates at start.</summary>
        Public Property AutoCheckForUpdates As Boolean = True
        ''' <summary>What the last update check answered.</summary>
        Public Property LastCheckForUpdateResult As String = ""
        ''' <summary>When US prices were last retrieved.</summary>
        Public Property LastRetrievedPricingUS As Date = Date.MinValue
        ''' <summary>When Canadian prices were last retrieved.</summary>
        Public Property LastRetrievedPricingCAD As Date = Date.MinValue
        ''' <summary>True to warn when splitting a room would break its circuits.</summary>
        Public Property PromptSplitRoomWarnings As Boolean = True
        ''' <summary>The files opened last, newest first.</summary>
        Public ReadOnly Property RecentFiles As New List(Of String)
        ''' <summary>The code the program was activated with.</summary>
        Public Property ActivationCode As String = ""
        ''' <summary>This installation's key, made on first use.</summary>
        Public Property InstallID As String = Guid.NewGuid.ToString

        ''' <summary>How many files RecentFiles keeps.</summary>
        Public Const MaxRecentFiles As Integer = 8

        ''' <summary>Puts fileName first in the recent files, once, keeping at most MaxRecentFiles.</summary>
        Public Sub AddRecentFile(ByVal fileName As String)
            RecentFiles.RemoveAll(Function(f) String.Equals(f, fileName, StringComparison.OrdinalIgnoreCase))
            RecentFiles.Insert(0, fileName)
            If RecentFiles.Count > MaxRecentFiles Then RecentFiles.RemoveRange(MaxRecentFiles, RecentFiles.Count - MaxRecentFiles)
        End Sub

        Public Overrides Sub RestoreState(ByVal storage As Storage)
            With storage
                If .ContainsKey("Generic") Then .ReadToObject("Generic", m_Generic)
                If .ContainsKey("Snap") Then .ReadToObject("Snap", m_SnapSettings)
                If .ContainsKey("Reports") Then .ReadToObject("Reports", m_ReportSettings)
                DefaultProjectPath = .ReadString("DefaultProjectPath", DefaultProjectPath)
                DefaultProjectTemplateFolder = .ReadString("DefaultProjectTemplateFolder", DefaultProjectTemplateFolder)
                DefaultUnits = .ReadString("DefaultUnits", DefaultUnits)
                InternetConsent = CType(.ReadInteger("InternetConsent", InternetConsent), InternetConsent)
                AutoCheckForUpdates = .ReadBoolean("AutoCheckForUpdates", AutoCheckForUpdates)
                LastCheckForUpdateResult = .ReadString("LastCheckForUpdateResult", LastCheckForUpdateResult)
                If .ContainsKey("LastRetrievedPricingUS") Then LastRetrievedPricingUS = CDate(.ReadValue("LastRetrievedPricingUS"))
                If .ContainsKey("LastRetrievedPricingCAD") Then LastRetrievedPricingCAD = CDate(.ReadValue("LastRetrievedPricingCAD"))
                PromptSplitRoomWarnings = .ReadBoolean("PromptSplitRoomWarnings", PromptSplitRoomWarnings)
                ActivationCode = .ReadString("ActivationCode", ActivationCode)
                InstallID = .ReadString("InstallID", InstallID)
                If .ContainsKey("UserLogoImage") Then
                    Using ms As New MemoryStream(CType(.ReadValue("UserLogoImage"), Byte()))
                        UserLogoImage = New System.Drawing.Bitmap(ms)
                    End Using
                End If
                RecentFiles.Clear()
                Dim recent As String = .ReadString("RecentFiles", "")
                If recent <> "" Then RecentFiles.AddRange(recent.Split("|"c))
                ProjectTemplateFolders.Clear()
                Dim folders As String = .ReadString("ProjectTemplateFolders", "")
                If folders <> "" Then ProjectTemplateFolders.AddRange(folders.Split("|"c))
                IncludeProjectTemplateSubFolders = .ReadBoolean("IncludeProjectTemplateSubFolders", IncludeProjectTemplateSubFolders)
                m_GraphicsSettings.AntiAlias = .ReadBoolean("GraphicsAntiAlias", m_GraphicsSettings.AntiAlias)
                m_GraphicsSettings.BackColor = Color.FromArgb(.ReadInteger("GraphicsBackColor", m_GraphicsSettings.BackColor.ToArgb()))
            End With
        End Sub

        Public Overrides Function SaveState() As Storage
            Dim storage As New Storage
            With storage
                .WriteValue("Generic", m_Generic)
                .WriteValue("Snap", m_SnapSettings)
                .WriteValue("Reports", m_ReportSettings)
                .WriteValue("DefaultProjectPath", DefaultProjectPath)
                .WriteValue("DefaultProjectTemplateFolder", DefaultProjectTemplateFolder)
                .WriteValue("DefaultUnits", DefaultUnits)
                .WriteValue("InternetConsent", CInt(InternetConsent))
                .WriteValue("AutoCheckForUpdates", AutoCheckForUpdates)
                .WriteValue("LastCheckForUpdateResult", LastCheckForUpdateResult)
                .WriteValue("LastRetrievedPricingUS", LastRetrievedPricingUS)
                .WriteValue("LastRetrievedPricingCAD", LastRetrievedPricingCAD)
                .WriteValue("PromptSplitRoomWarnings", PromptSplitRoomWarnings)
                .WriteValue("ActivationCode", ActivationCode)
                .WriteValue("InstallID", InstallID)
                If UserLogoImage IsNot Nothing Then
                    Using ms As New MemoryStream
                        UserLogoImage.Save(ms, System.Drawing.Imaging.ImageFormat.Png)
                        .WriteValue("UserLogoImage", ms.ToArray())
                    End Using
                End If
                .WriteValue("RecentFiles", String.Join("|", RecentFiles))
                .WriteValue("ProjectTemplateFolders", String.Join("|", ProjectTemplateFolders))
                .WriteValue("IncludeProjectTemplateSubFolders", IncludeProjectTemplateSubFolders)
                .WriteValue("GraphicsAntiAlias", m_GraphicsSettings.AntiAlias)
                .WriteValue("GraphicsBackColor", m_GraphicsSettings.BackColor.ToArgb())
            End With
            Return storage
        End Function
    End Class

    ''' <summary>
    ''' The equipment choices the user made last (boilers, pumps, controls ...), kept under a
    ''' section and a name, in their own file.
    ''' </summary>
    Public Class EquipmentSettings
        Inherits SettingsFileBase

        Private m_Values As New GenericSettings

        Protected Overrides ReadOnly Property FileName As String
            Get
                Return "EquipmentSettings.dat"
            End Get
        End Property

        ''' <summary>The choice stored under section and name, or defaultValue.</summary>
        Default Public Property Item(ByVal section As String, ByVal name As String, Optional ByVal defaultValue As Object = Nothing) As Object
            Get
                Return m_Values(section, name, defaultValue)
            End Get
            Set(ByVal value As Object)
                m_Values(section, name) = value
            End Set
        End Property

        Public Overrides Sub RestoreState(ByVal storage As Storage)
            m_Values.RestoreState(storage)
        End Sub

        Public Overrides Function SaveState() As Storage
            Return m_Values.SaveState()
        End Function
    End Class

End Namespace
