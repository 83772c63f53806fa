' Hosts a construction settings panel that the add-on supplies for the current document, and
' forwards the settings-tab calls to it. ReadProperties must run first: it swaps in the panel and
' docks it, and until then the apply, validate and clear calls have no panel to act on. TabEnabled
' decides from the document's type and settings whether the tab is offered.
Imports Belderio.CAD.Application
Imports Belderio.CAD.Document

Public Class ConstructionSettingsControl
    Implements ISettingsTab

    ''' <summary>
    ''' This does nothing unless ReadProperties has set a panel.
    ''' </summary>
    Public Sub ApplyProperties() Implements ISettingsTab.ApplyProperties
        If _constructionTab IsNot Nothing Then _constructionTab.ApplyProperties()
    End Sub

    Private ReadOnly Property ID As String Implements ISettingsTab.ID
        Get
            Return "CONSTRUCTIONSETTINGS"
        End Get
    End Property

    Public Sub ReadProperties() Implements ISettingsTab.ReadProperties

        ' The previous panel is disposed before a new one is fetched; any exception from Dispose
        ' is swallowed so the reload still goes on.
        If _constructionTab IsNot Nothing Then
            Try
                DirectCast(_constructionTab, System.Windows.Forms.Control).Dispose()
            Catch
            End Try
        End If

        ' This may be Nothing, which leaves the tab empty and makes the forwarding methods do
        ' nothing.
        _constructionTab = LoopCADAddOnBase.GetInstance(App.AW.CurrentDocument).ConstructionUI

        ' Clearing first means only the newly fetched panel stays hosted.
        Me.Controls.Clear()

        If _constructionTab IsNot Nothing Then
            Me.Controls.Add(DirectCast(_constructionTab, System.Windows.Forms.Control))
            With DirectCast(_constructionTab, System.Windows.Forms.Control)
                .Dock = DockStyle.Fill
                .Visible = True
                ' The panel loads its values only after it is docked and made visible.
                _constructionTab.ReadProperties()
            End With
        End If
    End Sub

    Private ReadOnly Property TabEnabled As Boolean Implements ISettingsTab.TabEnabled
        Get
            ' For LoopCAD documents, auto backloss must be on and the project must not be snow
            ' melt, so True and False give an enabled tab.
            If App.AW.CurrentDocument.DocumentType = DocumentType.LoopCAD Then
                Return (App.AW.CurrentDocument.DesignSettings.IsAutoBacklossEnabled And Not App.AW.CurrentDocument.RadiantDesignDefaults.IsSnowMeltProject)

            Else
                ' For other document types all four conditions must hold; And does not
                ' short-circuit, so each one is evaluated.
                Return Not App.AW.CurrentDocument.RadiantDesignDefaults.IsSnowMeltProject And
                    App.AW.CurrentDocument.DocumentType <> CAD.Document.DocumentType.ReportTemplate And
                    LoopCADAddOnBase.Instance().IsNativeMode(App.AW.CurrentDocument) And
                    Not App.AW.CurrentDocument.DesignSettings.IsManualHeatloss
            End If
        End Get
    End Property


    Private ReadOnly Property TabName As String Implements ISettingsTab.TabName
        Get
            Return "Construction"
        End Get
    End Property

    Public Function ValidateTab() As Boolean Implements ISettingsTab.ValidateTab
        ' An empty tab, with no panel set by ReadProperties, has nothing to validate.
        If _constructionTab Is Nothing Then Return True
        Return _constructionTab.ValidateTab
    End Function

    Private ReadOnly Property Description As String Implements ISettingsTab.Description
        Get
            Return ""
        End Get
    End Property


    ''' <summary>
    ''' Only ReadProperties sets this, and the casts there require it to be a Windows Forms Control.
    ''' </summary>
    Private _constructionTab As ISettingsTab

    Public Sub Clear() Implements ISettingsTab.Clear
        If _constructionTab IsNot Nothing Then _constructionTab.Clear()
    End Sub
End Class
