Imports Belderio.CAD.Application

''' <summary>
''' The program's main window: the workspace's desktop, which starts the main add-on when it loads
''' and shows the add-on's steps, menus and tool bars.
''' </summary>
Public Class LoopCADDesktop
    Inherits Desktop

    ''' <summary>Help > About shows the add-on's about form.</summary>
    Protected Overrides Function CreateAboutDialog() As AboutDialog
        Return New LoopCADAboutForm
    End Function

    ''' <summary>The General tab of Tools > Program Options is the add-on's.</summary>
    Protected Overrides Function CreateGeneralSettingsTab() As GeneralSettingsControl
        Return New LoopCADGeneralSettingsControl
    End Function

    ''' <summary>What's New > Application: the program maker's web site (the start page's WEBSITE link); OEM: the framework's.</summary>
    Protected Overrides Function WhatsNewAddress(oem As Boolean) As String
        If oem Then Return MyBase.WhatsNewAddress(oem)
        Return LoopCADMainMenu_CalculationMethods.BelderioWebsiteRoot
    End Function

    ''' <summary>The program's log (My.Application.Log), for the diagnostics report.</summary>
    Protected Overrides ReadOnly Property LogFileName As String
        Get
            Return My.Application.Log.DefaultFileLogWriter.FullLogFileName
        End Get
    End Property

    ''' <summary>
    ''' A floorplan's properties (double click on its tab): the add-on's dialog; OK writes the
    ''' general tab's edits as one undoable change.
    ''' </summary>
    Public Overrides Sub ShowFloorplanProperties(floorplan As Belderio.CAD.Document.FloorplanDrawing)
        Using dialog As New FloorplanPropertiesDialog
            App.AW.BeginTransaction("Floorplan Properties")
            floorplan.OpenForWrite()
            If dialog.ShowDialog(Me, floorplan) = DialogResult.OK Then
                dialog.FloorplanSettingsControl1.ApplyChanges()
                App.AW.CommitTransaction()
            Else
                App.AW.CancelTransaction()
            End If
        End Using
    End Sub

End Class
