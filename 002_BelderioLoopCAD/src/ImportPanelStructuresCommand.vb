Imports System.IO
Imports Belderio.CAD.Application
Imports Belderio.Radiant
Imports Microsoft.VisualBasic.FileIO
Imports CadApp = Belderio.CAD.Application.App

Public Class ImportPanelStructuresCommand
    Inherits CommandBase
    ''' <summary>
    ''' For example, OEMFolderName "X" gives "&lt;DefaultProjectPath&gt;\Custom X Panels".
    ''' </summary>
    Private ReadOnly Property FilePath As String
        Get
            Return CadApp.AW.Settings.DefaultProjectPath & "\" & "Custom " & OEMFolderName & " Panels"
        End Get
    End Property

    ''' <summary>
    ''' Enabled only when the folder exists; any exception while building the path counts as
    ''' disabled.
    ''' </summary>
    Public Overrides Function CanExecute() As Boolean
        Try
            If Directory.Exists(FilePath) Then
                Return True
            End If
            Return False
        Catch
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Suppresses only the success message. Errors are still shown.
    ''' </summary>
    Public Property DisplaySuccessPrompt As Boolean = True

    Private ReadOnly Property OEMFolderName As String

    Public Sub New(ByVal OEMFolderName As String)
        Me.OEMFolderName = OEMFolderName
    End Sub

    Public Overrides Sub Execute()
        Execute(FilePath)
    End Sub

    ''' <summary>
    ''' Imports custom panel structures located within any subfolder of a designated parent folder. Intended for import of multiple .txt panel files.
    ''' </summary>
    ''' <param name="file_Path">Parent File directory containing sub-directories and/or LoopCAD panel JSON structures.</param>
    Public Overloads Sub Execute(ByVal file_Path As String)

        Dim errorString As String = String.Empty 'Collection of import failures.

        If Directory.Exists(file_Path) Then

            ' Only files directly in this folder are read; subfolders are not searched.
            For Each panelFilePath As String In Directory.GetFiles(file_Path)

                ' The extension check ignores case, so ".TXT" also matches.
                If Path.GetExtension(panelFilePath).ToLower = ".txt" Then

                    Try

                        Dim temp As New RadiantPanelStructure()
                        ' Whatever text LoadFromFile returns is appended to the error text. Any
                        ' non-empty return turns the final prompt into the error box.
                        errorString &= temp.LoadFromFile(panelFilePath)
                        ' Panels whose attachment method the provider does not list, or cannot
                        ' resolve, are skipped without adding to the error text.
                        If LoopCADAddOnBase.RadiantProvider.AttachmentMethods.Contains(temp.AttachmentMethod) Then 'If the sub tube in question has
                            Dim attachmentmethod As AttachmentMethod = LoopCADAddOnBase.RadiantProvider.SafeGetAttachmentMethod(temp.AttachmentMethod)
                            If attachmentmethod IsNot Nothing Then
                                ' The fastener is always replaced by the provider default for this
                                ' panel, whatever the file loaded.
                                temp.FastenerTypeID = LoopCADAddOnBase.RadiantProvider.GetDefaultFastenerID(temp)

                                Dim Existing_File As RadiantPanelStructure = LoopCADAddOnBase.RadiantProvider.PanelStructures.GetPanelByName(temp.Name)
                                ' Only a custom panel of the same name is replaced. If a
                                ' non-custom panel has that name, the import is added alongside
                                ' it.
                                If Existing_File IsNot Nothing AndAlso Existing_File.IsCustom Then  'If panel file already exists, check to see if it is custom. Overwrites the custom panel if filename already exists.
                                    LoopCADAddOnBase.RadiantProvider.PanelStructures.Remove(Existing_File)
                                    LoopCADAddOnBase.RadiantProvider.PanelStructures.Add(temp)
                                Else
                                    LoopCADAddOnBase.RadiantProvider.PanelStructures.Add(temp)
                                End If
                            End If
                        End If
                    Catch
                        ' One bad file does not stop the loop; its name is added to the error
                        ' text.
                        errorString &= Path.GetFileName(panelFilePath) & " import failed, please check integrity of import file!" & vbCrLf
                    End Try



                End If

            Next

            ' Without a main form no prompt is shown, including the error text.
            If CadApp.AW.MainForm IsNot Nothing Then

                If String.IsNullOrEmpty(errorString) Then 'There was no error during the import, displays the  success message if set to true.
                    If DisplaySuccessPrompt Then
                        MsgBox("Custom LoopCAD panels successfully imported.", MsgBoxStyle.Information, CadApp.AW.MainAddOn.Info.Title)
                    End If
                Else
                    MsgBox(errorString, MsgBoxStyle.Critical, CadApp.AW.MainAddOn.Info.Title)
                End If

            End If

        End If


    End Sub

    Public Overrides ReadOnly Property Text As String
        Get
            Return "Import Panel Structures"
        End Get
    End Property

End Class
