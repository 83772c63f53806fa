''' <summary>
''' The program's main window: the workspace's desktop, which starts the main add-on when it loads
''' and shows the add-on's steps, menus and tool bars.
''' </summary>
Public Class LoopCADDesktop
    Inherits Belderio.CAD.Application.Desktop

End Class
