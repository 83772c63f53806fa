Imports System.IO
Imports Belderio.CAD.Application
Imports Belderio.CAD.Document.Building
Imports Belderio.Library
Imports Belderio.Radiant
Imports Belderio.Units

''' <summary>
''' Per-user preferences for the program. Load restores them from a file in local application data
''' and Save writes them back.
''' </summary>
Public Class LoopCADSettings
    Implements IObjectState

    Private _constructionDefaults As New ConstructionDefaults
    Private _useNewLayout As Boolean = True

    Private _warningLevel As Double = 5
    Private _unitOptions As New LoopCADUnitOptions
    Private _defaultMaterialsSettings As New MaterialsSettings

    Public Property DefaultMaterialsSettings As MaterialsSettings
        Get
            Return _defaultMaterialsSettings
        End Get
        Set(value As MaterialsSettings)
            _defaultMaterialsSettings = value
        End Set
    End Property

    Public Property ConstructionDefaults As ConstructionDefaults
        Get
            Return _constructionDefaults
        End Get
        Set(value As ConstructionDefaults)
            _constructionDefaults = value
        End Set
    End Property

    Public Property UnitOptions As LoopCADUnitOptions
        Get
            Return _unitOptions
        End Get
        Set(value As LoopCADUnitOptions)
            _unitOptions = value
        End Set
    End Property

    Public Property SupplementalWarningLimit As Double
        Get
            ' Negative limits read as 0, but the raw negative value is kept and saved as-is.
            If _warningLevel < 0 Then
                Return 0
            Else
                Return _warningLevel
            End If
        End Get
        Set(value As Double)
            _warningLevel = value
        End Set
    End Property

#Region "I/O"

    Friend Function GetSettingsPath() As String
        ' The folder name ends with the main add-on's Info.Year, so each distinct value gets its
        ' own settings file.
        Dim strSettingPath As String = Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData) & "\Belderio\HeatCAD" & App.AW.MainAddOn.Info.Year
        Dim strSettingName As String = "\HeatCADSettings.dat"
        ' Creates the folder if it is missing, so Save and the migration copy always have a folder
        ' to write into.
        System.IO.Directory.CreateDirectory(strSettingPath)
        Return strSettingPath & strSettingName
    End Function

#End Region

#Region "Save/Restore"

    Public Sub RestoreState(ByVal storage As Library.Storage) Implements Library.IObjectState.RestoreState
        With storage
            'Construction Defaults
            _constructionDefaults = .ReadObject("ConstructionDefaults")

            ' A missing key keeps the current unit options instead of resetting them.
            If .ContainsKey("UnitOptions") Then _unitOptions = .ReadToObject("UnitOptions", New LoopCADUnitOptions)

            _warningLevel = .ReadDouble("SupplementalWarningLimit", 5)

            ' A missing key resets the materials to a new instance and drops the current ones.
            If .ContainsKey("DefaultMaterialsSettings") Then
                _defaultMaterialsSettings = .ReadObject("DefaultMaterialsSettings")
            Else
                _defaultMaterialsSettings = New MaterialsSettings
            End If
        End With
    End Sub

    Public Function SaveState() As Library.Storage Implements Library.IObjectState.SaveState
        Dim storage As New Storage

        With storage
            .WriteValue("ConstructionDefaults", _constructionDefaults)

            .WriteValue("UnitOptions", _unitOptions)
            .WriteValue("SupplementalWarningLimit", _warningLevel)

            .WriteValue("DefaultMaterialsSettings", _defaultMaterialsSettings)

        End With

        Return storage
    End Function

    Public Sub Save()
        SaveState.Save(GetSettingsPath)
    End Sub

    Public Sub Load()
        ' Any failure is swallowed. Fields that RestoreState assigned before the failure stay, and
        ' the rest keep their previous values.
        Try
            Dim c = New Library.Storage
            ' Migration runs only when the per-year file is absent. An existing but unreadable
            ' file is never replaced.
            If File.Exists(GetSettingsPath) Then
                c.Load(GetSettingsPath)
                RestoreState(c)
            Else
                'Try loading old settings

                Dim autosavePath As String = System.Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData) + "\Belderio\LoopCAD\LoopCAD3Settings.dat"
                autosavePath = Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData) & "\Belderio\HeatCAD\LoopCAD3Settings.dat"
                If File.Exists(autosavePath) Then
                    Try
                        ' Copying first means the next Load finds the per-year file and skips
                        ' migration. The old file is left in place.
                        File.Copy(autosavePath, GetSettingsPath)
                        c.Load(GetSettingsPath)
                        RestoreState(c)
                    Catch
                        'Just ignore problems
                    End Try

                End If
            End If
        Catch
            'Just ignore problems
        End Try
    End Sub

#End Region

    Public Property UseNewCircuitLayouts As Boolean
        Get
            Return _useNewLayout
        End Get
        Set(value As Boolean)
            _useNewLayout = value
        End Set
    End Property

End Class
