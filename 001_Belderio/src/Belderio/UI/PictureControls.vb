Imports System.ComponentModel
Imports System.Drawing.Drawing2D

Namespace Belderio.UI

    ''' <summary>
    ''' A picture box that scales its image with high-quality (bicubic) resampling, so a logo
    ''' shrunk to fit stays smooth.
    ''' </summary>
    <DesignerCategory("Code")>
    Public Class HQPictureBox
        Inherits PictureBox

        Protected Overrides Sub OnPaint(pe As PaintEventArgs)
            pe.Graphics.InterpolationMode = InterpolationMode.HighQualityBicubic
            pe.Graphics.SmoothingMode = SmoothingMode.HighQuality
            pe.Graphics.PixelOffsetMode = PixelOffsetMode.HighQuality
            MyBase.OnPaint(pe)
        End Sub

    End Class

    ''' <summary>
    ''' A list view of products with pictures; an item whose picture is not (yet) available
    ''' shows NoPictureImage.
    ''' </summary>
    <DesignerCategory("Code")>
    Public Class AsyncImageListView
        Inherits ListView

        ''' <summary>The key of NoPictureImage in the list's image lists.</summary>
        Public Const NoPictureKey As String = "NoPicture"

        Private m_NoPictureImage As Image

        ''' <summary>
        ''' The picture shown for items without one. Setting it adds it to the large and small
        ''' image lists (created when missing) under NoPictureKey.
        ''' </summary>
        Public Property NoPictureImage As Image
            Get
                Return m_NoPictureImage
            End Get
            Set(value As Image)
                m_NoPictureImage = value
                If value Is Nothing Then Return
                If LargeImageList Is Nothing Then LargeImageList = New ImageList With {.ImageSize = New Size(64, 64), .ColorDepth = ColorDepth.Depth32Bit}
                If SmallImageList Is Nothing Then SmallImageList = New ImageList With {.ImageSize = New Size(16, 16), .ColorDepth = ColorDepth.Depth32Bit}
                For Each list In {LargeImageList, SmallImageList}
                    If list.Images.ContainsKey(NoPictureKey) Then list.Images.RemoveByKey(NoPictureKey)
                    list.Images.Add(NoPictureKey, value)
                Next
                For Each item As ListViewItem In Items
                    If item.ImageIndex < 0 AndAlso String.IsNullOrEmpty(item.ImageKey) Then item.ImageKey = NoPictureKey
                Next
            End Set
        End Property

    End Class

End Namespace
