Imports System.Collections.ObjectModel
Imports System.IO
Imports Belderio.Quotation

Namespace Belderio.Radiant.GenericMaterials

    ''' <summary>
    ''' A folder of the parts catalogue: its parts (by ID) and its subfolders.
    ''' </summary>
    Public Class ComponentFolder

        ''' <summary>A folder of the path (names split by /) with its text.</summary>
        Public Sub New(ByVal id As String, ByVal text As String)
            Me.ID = id
            Me.Text = text
        End Sub

        ''' <summary>The folder's path.</summary>
        Public Property ID As String

        ''' <summary>Name shown for the folder.</summary>
        Public Property Text As String

        ''' <summary>The folders in this one.</summary>
        Public ReadOnly Property SubFolders As New ComponentFolderCollection

        ''' <summary>IDs of the parts in this folder (not in its subfolders).</summary>
        Public ReadOnly Property ComponentIDs As New List(Of String)

        ''' <summary>Adds the folder and, after it, its subfolders to list.</summary>
        Public Sub AddWithSubFolders(ByVal list As ComponentFolderCollection)
            list.Add(Me)
            For Each f As ComponentFolder In SubFolders
                f.AddWithSubFolders(list)
            Next
        End Sub

        ''' <summary>The text.</summary>
        Public Overrides Function ToString() As String
            Return Text
        End Function

    End Class

    ''' <summary>
    ''' Folders keyed by path.
    ''' </summary>
    Public Class ComponentFolderCollection
        Inherits KeyedCollection(Of String, ComponentFolder)

        Protected Overrides Function GetKeyForItem(ByVal item As ComponentFolder) As String
            Return item.ID
        End Function

    End Class

    ''' <summary>
    ''' The catalogue's components with the folders they are filed in.
    ''' </summary>
    <Serializable()>
    Public Class FolderedComponentCollection
        Inherits ComponentCollection

        <NonSerialized()> Private ReadOnly m_Folders As New ComponentFolderCollection

        ''' <summary>The top folders.</summary>
        Public ReadOnly Property Folders As ComponentFolderCollection
            Get
                Return m_Folders
            End Get
        End Property

        ''' <summary>The folder of the path (names split by /), made with its parents when missing.</summary>
        Public Function GetFolder(ByVal folderPath As String) As ComponentFolder
            Dim level As ComponentFolderCollection = m_Folders
            Dim folder As ComponentFolder = Nothing
            Dim path As String = String.Empty
            For Each name In folderPath.Split("/"c)
                path = If(path.Length = 0, name, path & "/" & name)
                If Not level.Contains(path) Then level.Add(New ComponentFolder(path, name))
                folder = level(path)
                level = folder.SubFolders
            Next
            Return folder
        End Function

        ''' <summary>
        ''' Adds the folder's components (and, when recursive, those of its subfolders) to target.
        ''' </summary>
        Public Sub GetFolderComps(ByVal folder As ComponentFolder, ByVal recursive As Boolean, ByVal target As ComponentCollection)
            For Each id In folder.ComponentIDs
                If Contains(id) AndAlso Not target.Contains(id) Then target.Add(Me(id))
            Next
            If recursive Then
                For Each f As ComponentFolder In folder.SubFolders
                    GetFolderComps(f, True, target)
                Next
            End If
        End Sub

    End Class

    ''' <summary>
    ''' The pictures of the catalogue's parts, read from the Pictures folder beside the program.
    ''' </summary>
    Public Class MediaProvider

        ''' <summary>The folder the parts' pictures are read from.</summary>
        Public Function GetPicPath() As String
            Return Path.Combine(Path.GetDirectoryName(GetType(MediaProvider).Assembly.Location), "Pictures")
        End Function

        ''' <summary>
        ''' The picture scaled to fit size (keeping its proportions), or Nothing when there is no
        ''' such picture.
        ''' </summary>
        Public Function GetProductThumbNail(ByVal pictureFileName As String, ByVal size As Size) As Image
            If String.IsNullOrEmpty(pictureFileName) Then Return Nothing
            Dim file As String = Path.Combine(GetPicPath(), pictureFileName)
            If Not IO.File.Exists(file) Then Return Nothing
            Using original As Image = Image.FromFile(file)
                Dim scale As Double = Math.Min(size.Width / original.Width, size.Height / original.Height)
                Dim thumb As New Bitmap(Math.Max(1, CInt(original.Width * scale)), Math.Max(1, CInt(original.Height * scale)))
                Using g As Graphics = Graphics.FromImage(thumb)
                    g.InterpolationMode = Drawing2D.InterpolationMode.HighQualityBicubic
                    g.DrawImage(original, 0, 0, thumb.Width, thumb.Height)
                End Using
                Return thumb
            End Using
        End Function

        ''' <summary>Shows the part's picture and description in a window.</summary>
        Public Sub ShowDetailsViewer(ByVal component As Component)
            Dim form As New Form With {.Text = component.PartNumber, .Width = 420, .Height = 480, .StartPosition = FormStartPosition.CenterParent}
            Dim picture As New PictureBox With {.Dock = DockStyle.Fill, .SizeMode = PictureBoxSizeMode.Zoom, .Image = GetProductThumbNail(component.PictureFileName, New Size(400, 400))}
            Dim label As New Label With {.Dock = DockStyle.Bottom, .Height = 60, .Text = component.Description}
            form.Controls.Add(picture)
            form.Controls.Add(label)
            form.Show()
        End Sub

    End Class

End Namespace
