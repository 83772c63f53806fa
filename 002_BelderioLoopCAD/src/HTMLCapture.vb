Imports System.Drawing
Imports System.Drawing.Imaging
Imports System.Windows.Forms

Public Class HtmlCapture
    Dim browser As New WebBrowser 'webbrowser control
    Dim screenResolution As Rectangle = Screen.PrimaryScreen.Bounds

    'initializes the webbrowser
    Public Sub New()
        'set up the webbrowser
        browser.Width = screenResolution.Width
        browser.Height = screenResolution.Height
        browser.ScriptErrorsSuppressed = True
        browser.ScrollBarsEnabled = False
    End Sub

    'public overloading method for passing in only the markup
    Public Function Create(ByVal HTML As String) As Image
        ' Loading about:blank first gives the control a Document to open and write into, and
        ' replaces any markup written by an earlier call.
        browser.Navigate("about:blank")
        browser.Document.OpenNew(False)
        browser.Document.Write(HTML)
        browser.Refresh()
        'value not specified, so pass in 0
        Return CaptureWebpage(New Size(0, 0))
    End Function

    'public overloading method for passing in the markup and the size 
    Public Function Create(ByVal HTML As String, ByVal imgsz As Size) As Image
        browser.Navigate("about:blank")
        browser.Document.OpenNew(False)
        browser.Document.Write(HTML)
        browser.Refresh()
        Return CaptureWebpage(imgsz)
    End Function

    'main method for capturing the web page
    Private Function CaptureWebpage(ByVal size_ As Size) As Image
        'uses web browser control to get full page size
        Dim pageDimensions As Rectangle = browser.Document.Body.ScrollRectangle

        Dim bitmapSize As Rectangle

        ' A zero in either dimension means no size was given, so the bitmap covers at least the
        ' primary screen and grows to the full page, e.g. a 800x3000 page on a 1920x1080 screen
        ' gives 1920x3000.
        If Not (size_.Height = 0 Or size_.Width = 0) Then
            ' Content taller than the requested height stretches the height to the page height
            ' plus 20 and keeps the width, e.g. 600x400 requested with a 900-tall page gives
            ' 600x920.
            If pageDimensions.Height > size_.Height Then
                size_.Width = size_.Width
                size_.Height = pageDimensions.Height + 20
            End If

            'sets the actual width and the height of the bitmap
            bitmapSize = New Rectangle() With {
            .Location = New Point(0, 0),
            .Size = size_
            }
        Else
            'sets the actual width of the bitmap
            bitmapSize = New Rectangle() With {
            .Location = New Point(0, 0),
            .Size = New Size(If(pageDimensions.Width > screenResolution.Width, pageDimensions.Width, screenResolution.Width),
                          If(pageDimensions.Height > screenResolution.Height, pageDimensions.Height, screenResolution.Height))
            }
        End If

        'sets the web browser width and height
        browser.Width = bitmapSize.Width
        ' The control is resized to the capture area so the page lays out at that size before it
        ' is drawn.
        browser.Height = bitmapSize.Height

        Dim bmpsize As Rectangle
        If Not (size_.Height = 0 Or size_.Width = 0) Then
            'sets the actual width and the height of the bitmap
            bmpsize = New Rectangle() With {
            .Location = New Point(0, 0),
            .Size = size_
            }
        Else
            bmpsize = bitmapSize
        End If

        'sets the actual width and the height of the bitmap
        'if bmpsize dimensions do not equal bitmapsize dimensions, may need better image quality
        If (bmpsize.Height <> bitmapSize.Height) Or (bmpsize.Width <> bitmapSize.Width) Then
            bmpsize.Width = bmpsize.Width * 2
            bmpsize.Height = bmpsize.Height * 2
        End If

        'uses the Bitmap class to create a new bitmap
        Dim bmp As New Bitmap(bmpsize.Width, bmpsize.Height)

        ' Draw below needs the DOM document to expose IViewObject, since TryCast yields Nothing
        ' otherwise.
        Dim browserDoc As IViewObject = TryCast(browser.Document.DomDocument, IViewObject)

        'uses the Graphics class to create a new graphic
        Using graphic As Graphics = Graphics.FromImage(bmp)
            'gets the image from the DOM (very raw)
            Dim hdc As IntPtr = graphic.GetHdc()
            ' Aspect 1 is DVASPECT_CONTENT and index -1 means the whole object; the page is drawn
            ' into the bmpsize rectangle on the bitmap's device context.
            browserDoc.Draw(1, -1, IntPtr.Zero, IntPtr.Zero, IntPtr.Zero, hdc, bmpsize, bitmapSize, IntPtr.Zero, 0)

            ' The device context must be released before the Graphics is disposed and before the
            ' bitmap is used by GDI+.
            graphic.ReleaseHdc(hdc)
        End Using

        ' The caller owns the returned bitmap and is responsible for disposing it.
        Return bmp
    End Function
End Class
