' Hands out the main window's tool images by name: each property passes its own name to one shared
' lookup, which makes a blank 16 x 16 bitmap the first time a name is asked for and returns that
' same bitmap on every later call. The cache and its lock are the only state, shared by all
' properties.
Namespace Belderio.CAD.Application

    ''' <summary>
    ''' The tool images of the main window. The first commit ships no image files, so each is a
    ''' blank 16 x 16 placeholder, made once.
    ''' </summary>
    Friend NotInheritable Class ToolIcons

        ''' <summary>
        ''' Name to bitmap, filled only by Placeholder and never emptied, so every caller of a
        ''' property holds the same instance; disposing it in one place would leave the others
        ''' holding a disposed bitmap.
        ''' </summary>
        Private Shared ReadOnly s_Images As New Dictionary(Of String, System.Drawing.Bitmap)

        Private Shared Function Placeholder(ByVal name As String) As System.Drawing.Bitmap
            ' Lookup and add sit under one lock so two threads asking for a new name at once get
            ' one bitmap, instead of the second Add failing on a duplicate key.
            SyncLock s_Images
                Dim image As System.Drawing.Bitmap = Nothing
                If Not s_Images.TryGetValue(name, image) Then
                    ' A bitmap made from a size alone has the 32-bit ARGB format with every pixel
                    ' zero, so the image is fully transparent.
                    image = New System.Drawing.Bitmap(16, 16)
                    s_Images.Add(name, image)
                End If
                Return image
            End SyncLock
        End Function

        Friend Shared ReadOnly Property Back As System.Drawing.Bitmap
            Get
                Return Placeholder("Back")
            End Get
        End Property

        Friend Shared ReadOnly Property CloseHS As System.Drawing.Bitmap
            Get
                Return Placeholder("CloseHS")
            End Get
        End Property

        Friend Shared ReadOnly Property CopyHS As System.Drawing.Bitmap
            Get
                Return Placeholder("CopyHS")
            End Get
        End Property

        Friend Shared ReadOnly Property CutHS As System.Drawing.Bitmap
            Get
                Return Placeholder("CutHS")
            End Get
        End Property

        Friend Shared ReadOnly Property DocumentHS As System.Drawing.Bitmap
            Get
                Return Placeholder("DocumentHS")
            End Get
        End Property

        Friend Shared ReadOnly Property Edit_RedoHS As System.Drawing.Bitmap
            Get
                Return Placeholder("Edit_RedoHS")
            End Get
        End Property

        Friend Shared ReadOnly Property Edit_UndoHS As System.Drawing.Bitmap
            Get
                Return Placeholder("Edit_UndoHS")
            End Get
        End Property

        Friend Shared ReadOnly Property Help As System.Drawing.Bitmap
            Get
                Return Placeholder("Help")
            End Get
        End Property

        Friend Shared ReadOnly Property PasteHS As System.Drawing.Bitmap
            Get
                Return Placeholder("PasteHS")
            End Get
        End Property

        Friend Shared ReadOnly Property PrintHS As System.Drawing.Bitmap
            Get
                Return Placeholder("PrintHS")
            End Get
        End Property

        Friend Shared ReadOnly Property PropertiesHS As System.Drawing.Bitmap
            Get
                Return Placeholder("PropertiesHS")
            End Get
        End Property

        Friend Shared ReadOnly Property ViewsButton As System.Drawing.Bitmap
            Get
                Return Placeholder("ViewsButton")
            End Get
        End Property

        Friend Shared ReadOnly Property _Next As System.Drawing.Bitmap
            Get
                Return Placeholder("_Next")
            End Get
        End Property

        ''' <summary>
        ''' Keys are compared case-sensitively by the dictionary's default comparer, so "saveHS"
        ''' here and a "SaveHS" elsewhere would be two separate bitmaps.
        ''' </summary>
        Friend Shared ReadOnly Property saveHS As System.Drawing.Bitmap
            Get
                Return Placeholder("saveHS")
            End Get
        End Property

    End Class

End Namespace
