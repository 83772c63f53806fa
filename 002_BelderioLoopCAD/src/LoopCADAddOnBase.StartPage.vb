Imports Belderio.CAD.Application

' The part of the add-on base that adds the start page to the main window.
Partial Public MustInherit Class LoopCADAddOnBase

#Region "Views"
    ''' <summary>The program's start page: new, open and recent projects, status, news.</summary>
    Private Sub AddStartPage(desktop As Desktop)
        desktop.AddView(New LoopCADMainMenu)
    End Sub
#End Region

End Class
