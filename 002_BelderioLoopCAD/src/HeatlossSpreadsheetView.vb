' Presents a heat-loss spreadsheet as one step among the application's views, giving the host its
' title, help topic, identifier and availability through IViewInterface. IsEnabled and IsVisible
' share one test on the current document, and ShowStep and HideStep switch the view's own
' visibility.
Imports Belderio.CAD
Imports Belderio.CAD.Application
Imports Belderio.CAD.Document

Public Class HeatlossSpreadsheetView
    Implements IViewInterface

#Region "IViewInterface"

    Private ReadOnly Property Control() As System.Windows.Forms.Control Implements Application.IViewInterface.Control
        Get
            ' The view hands itself to the host as its control, so this class must itself be a
            ' Windows Forms control.
            Return Me
        End Get
    End Property

    Private ReadOnly Property HelpTopicID() As String Implements Application.IViewInterface.HelpTopicID
        Get
            Return "/RadiantHeating/Spreadsheet_Design_Mode.htm"
        End Get
    End Property

    Public Sub HideStep() Implements Application.IViewInterface.HideStep
        Hide()
    End Sub

    Private ReadOnly Property ID() As String Implements Application.IViewInterface.ID
        Get
            Return "HeatLossSpreadsheet"
        End Get
    End Property

    Private ReadOnly Property Image() As System.Drawing.Image Implements Application.IViewInterface.Image
        Get
            Return Nothing
        End Get
    End Property

    Private ReadOnly Property IsEnabled() As Boolean Implements Application.IViewInterface.IsEnabled
        Get
            ' Enabled only for an open project document whose design settings do not ask for
            ' manual heat loss. With no document open, AndAlso short-circuits after the Nothing
            ' check, so DesignSettings is never read.
            If Not Application.App.AW.CurrentDocument Is Nothing _
                AndAlso Application.App.AW.CurrentDocument.DocumentType = DocumentType.Project _
                AndAlso Not Application.App.AW.CurrentDocument.DesignSettings.IsManualHeatloss Then
                Return True
            Else
                Return False
            End If
        End Get
    End Property

    Private ReadOnly Property IsVisible() As Boolean Implements Application.IViewInterface.IsVisible
        Get
            ' Same three-part test as IsEnabled, so the step is visible exactly when it is
            ' enabled; keep the two in step if either changes.
            If Not Application.App.AW.CurrentDocument Is Nothing _
                AndAlso Application.App.AW.CurrentDocument.DocumentType = DocumentType.Project _
                AndAlso Not Application.App.AW.CurrentDocument.DesignSettings.IsManualHeatloss Then
                Return True
            Else
                Return False
            End If
        End Get
    End Property

    Public Sub LeaveStep() Implements Application.IViewInterface.LeaveStep
    End Sub

    Public Sub RefreshView() Implements Application.IViewInterface.RefreshView
    End Sub

    Public Sub ShowStep() Implements Application.IViewInterface.ShowStep
        Visible = True
    End Sub

    Private ReadOnly Property Title() As String Implements Application.IViewInterface.Title
        Get
            Return "Heat Loss"
        End Get
    End Property

    Private ReadOnly Property ToolPalettes() As Application.ToolPaletteCollection Implements Application.IViewInterface.ToolPalettes
        Get
            ' A new, empty collection is built on each read, so this view adds no tool palettes.
            Dim retVal As New ToolPaletteCollection()
            Return retVal
        End Get
    End Property

    Public Function ValidateStep() As Boolean Implements Application.IViewInterface.ValidateStep
        ' No condition is checked here; the step always reports itself valid.
        Return True
    End Function

#End Region

End Class
