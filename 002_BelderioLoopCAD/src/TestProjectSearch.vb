' Provides a command that opens the project search dialog modally, plus two helpers for scanning
' project files. One collects every .htg file under a folder tree. The other reads a file's
' header, loads its stored data, and copies the file elsewhere when its heat-loss method is CSA.
Imports Belderio.CAD.Application

Public Class TestProjectSearch
    Inherits CommandBase

    Public Overrides Sub Execute()
        Dim searchDialog = New SearchProjectsDialog
        searchDialog.ShowDialog()
    End Sub

    ''' <summary>
    ''' After four leading header strings, key:value lines are read until the DATA marker. Keys
    ''' match regardless of case, and a bad version string is swallowed by the empty Catch.
    ''' </summary>
    Private Sub CheckRelease22File(fileName As String)
        Dim temp = New Library.Storage
        Using fstream As System.IO.FileStream = IO.File.OpenRead(fileName)
            Dim binaryReader = New System.IO.BinaryReader(fstream)
            Dim signature = binaryReader.ReadString
            Dim writeByApp = binaryReader.ReadString
            Dim writeByAppVersion = binaryReader.ReadString
            Dim writeByCultureInfo = binaryReader.ReadString
            Dim fileVersion As New Version
            Do
                signature = binaryReader.ReadString

                Try
                    Dim parts As String()
                    If signature.Contains(":") Then
                        parts = signature.Split(":"c)

                        Select Case parts(0).ToUpper
                            Case "CREATED USING"

                            Case "FILEVERSION"
                                ' For example, FILEVERSION:2.1 gives version 2.1, whose major part
                                ' of 2 lets the compressed data load below. Files with no such
                                ' line keep version 0.0 and skip loading.
                                fileVersion = New Version(parts(1))

                            Case "APPTITLE"

                            Case Else
                        End Select
                    End If

                Catch

                End Try
            Loop Until signature = "DATA"

            If fileVersion.Major >= 2 Then
                Dim currentPosition = fstream.Position
                Try
                    temp.LoadCompressedStream(fstream)
                Catch
                    ' If loading fails, the stream is put back where the header ended, and any
                    ' error from the setting lookup below is ignored.
                    fstream.Position = currentPosition
                End Try
            End If
            Try
                Dim heatlossSystem = temp.ReadValueFull("DesignSettings.HeatlossMethodID")
                If heatlossSystem IsNot Nothing Then
                    Select Case heatlossSystem
                        Case "CSA"
                            ' A new GUID in each copy's name keeps copies of files with the same
                            ' name from colliding.
                            Dim newName = "c:\temp\csafiles\testfile" & Guid.NewGuid().ToString & ".htg"
                            IO.File.Copy(fileName, newName)

                    End Select
                End If
            Catch
            End Try
            fstream.Close()
        End Using

        temp = Nothing

    End Sub

    ''' <summary>
    ''' Works depth-first, adding a folder's files before visiting its subfolders, and fills the
    ''' caller's list in place.
    ''' </summary>
    Private Sub RecurseFolder(ByVal directory As String, ByRef existingFiles As List(Of String))
        For Each folder As String In IO.Directory.GetFiles(directory, "*.htg")
            existingFiles.Add(folder)
        Next

        For Each folder As String In IO.Directory.GetDirectories(directory)
            RecurseFolder(folder, existingFiles)
        Next
    End Sub
    Public Overrides ReadOnly Property Text As String
        Get
            Return "Test Project Search"
        End Get
    End Property
End Class
