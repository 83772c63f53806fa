' Writes each custom panel structure from the radiant provider to its own indented JSON .txt file.
' The files go in a folder under the default project path that is named from the OEM folder name.
' Execute creates that folder if needed, calls ExportLoopCadPanels, and then reports success. Any
' exception instead shows a generic failure message, so files written before the failure stay on
' disk.
Imports System.IO
Imports Belderio.CAD.Application
Imports Belderio.Radiant
Imports CadApp = Belderio.CAD.Application.App

Public Class ExportPanelStructuresCommand
    Inherits CommandBase
    Private ReadOnly Property OEMFolderName As String
    Public Sub New(ByVal OEMFolderName As String)
        Me.OEMFolderName = OEMFolderName
    End Sub
    Public Overrides Sub Execute()
        Try
            ' For example, an OEM name X gives DefaultProjectPath\Custom X Panels Export.
            Dim FilePath As String = CadApp.AW.Settings.DefaultProjectPath & "\" & "Custom " & OEMFolderName & " Panels Export"

            If Not Directory.Exists(FilePath) Then
                Directory.CreateDirectory(FilePath)
            End If

            'Export file.
            ExportLoopCadPanels(FilePath)

            MsgBox("Custom panel structures have been successfully exported.", MsgBoxStyle.Information, CadApp.AW.MainAddOn.Info.Title)
        Catch
            MsgBox("An error occurred, export failed!", MsgBoxStyle.Critical, CadApp.AW.MainAddOn.Info.Title)
        End Try

    End Sub

    Public Overrides ReadOnly Property Text As String
        Get
            Return "Export Panel Structures"
        End Get
    End Property

    ''' <summary>
    ''' Exports custom panel structures from the provider to individual .txt files.
    ''' </summary>
    ''' <param name="ExportDirectory">Parent File directory containing custom LoopCAD sub-tube JSON structures to export.</param>
    Private Sub ExportLoopCadPanels(ByVal ExportDirectory As String)

        Dim serializedtemp As String = String.Empty
        Dim JsonSerializerSettings = New Newtonsoft.Json.JsonSerializerSettings()
        ' Null-valued properties are left out of the JSON.
        JsonSerializerSettings.NullValueHandling = Newtonsoft.Json.NullValueHandling.Ignore
        Dim customStructures As New CustomPanelStructureCollection(LoopCADAddOnBase.RadiantProvider.PanelStructures)
        For Each temp As CustomPanelStructure In customStructures
            serializedtemp = Newtonsoft.Json.JsonConvert.SerializeObject(temp, Newtonsoft.Json.Formatting.Indented, JsonSerializerSettings)
            ' Files are named by structure name, so structures that share a name leave only the
            ' last one written.
            Dim TempFilePath As String = ExportDirectory & "\" & temp.Name & ".txt"


            ' False overwrites an existing file instead of appending to it.
            Using writer As New StreamWriter(TempFilePath, False)
                writer.Write(serializedtemp)

            End Using

        Next

    End Sub


End Class
