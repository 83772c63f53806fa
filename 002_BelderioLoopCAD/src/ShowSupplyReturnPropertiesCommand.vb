' Opens the entity properties dialog for a manifold with its supply/return piping page selected,
' falling back to a one-item collection when the workspace has no property control for the
' manifold.
Imports Belderio.CAD.Document.DrawingEntities
Imports Belderio.CAD.Document
Imports Belderio.CAD.Application

Public Class ShowSupplyReturnPropertiesCommand
    Inherits CommandBase

    ''' <summary>
    ''' Leaves _manifold as Nothing, which Execute then passes to the workspace.
    ''' </summary>
    Public Sub New()
        _menuText = "Supply/Return Piping..."
    End Sub

    ''' <summary>
    ''' Chains to New() for the default menu text, then stores the manifold.
    ''' </summary>
    Public Sub New(ByVal manifold As Manifold)
        Me.New()
        _manifold = manifold
    End Sub

    Public Sub New(ByVal menuText As String, ByVal manifold As Manifold)
        _menuText = menuText
        _manifold = manifold
    End Sub

    Public Overrides Sub Execute()
        Using roomPropDlg As New EntityPropertiesDialog
            Dim propctrl As IEntityPropertyControl = App.AW.GetEntityPropertiesControl(_manifold)
            If Not propctrl Is Nothing Then
                ' Select Case True runs the first case whose type test is True; any other control
                ' type opens on its default page.
                Select Case True
                    Case TypeOf propctrl Is ManifoldPropertyControl
                        With CType(propctrl, ManifoldPropertyControl)
                            .TabControl1.SelectedTab = .SupplyReturnPage
                        End With
                    Case TypeOf propctrl Is ManifoldQuickDesignControl
                        With CType(propctrl, ManifoldQuickDesignControl)
                            .TabControl1.SelectedTab = .SupplyReturnPage 'this is tab page to show
                        End With
                End Select
                roomPropDlg.ShowDialog(propctrl, _manifold)
            Else
                ' Fallback: the collection overload of ShowDialog gets the manifold as its only
                ' entry.
                Dim tempColl As New CAD.Document.EntityCollection
                tempColl.Add(_manifold)
                roomPropDlg.ShowDialog(tempColl)
            End If

        End Using
    End Sub

    Public Overrides ReadOnly Property Text As String
        Get
            Return _menuText
        End Get
    End Property

    Private _menuText As String
    Private _manifold As Manifold
End Class
