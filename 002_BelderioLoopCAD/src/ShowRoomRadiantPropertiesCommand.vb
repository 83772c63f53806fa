' Opens the entity properties dialog for a radiant area, turning first to its radiant tab, or to
' the circuit settings page for a snowmelt control. When the workspace offers no property control
' for the area, the dialog opens on a one-item collection instead.
Option Strict On
Imports Belderio.CAD.Document.DrawingEntities
Imports Belderio.CAD.Document
Imports Belderio.CAD.Application

Public Class ShowRoomRadiantPropertiesCommand
    Inherits CommandBase

    ''' <summary>
    ''' Leaves _room as Nothing, so Execute hands Nothing to the workspace as the entity.
    ''' </summary>
    Public Sub New()
        _menuText = "Radiant Panel Properties..."
    End Sub

    Public Sub New(ByVal menuText As String, ByVal room As IRadiantArea)
        _menuText = menuText
        _room = room
    End Sub

    Public Overrides Sub Execute()
        Using roomPropDlg As New EntityPropertiesDialog
            ' Option Strict requires CType to turn the interface into a CADEntity; the cast throws
            ' InvalidCastException when the object is not a CADEntity.
            Dim propctrl As IEntityPropertyControl = App.AW.GetEntityPropertiesControl(CType(_room, CADEntity))
            If Not propctrl Is Nothing Then
                ' Any failure while picking a tab is swallowed, and the dialog still opens on its
                ' default tab.
                Try
                    If TypeOf propctrl Is LC2015RoomPropertiesControl Then
                        With CType(propctrl, LC2015RoomPropertiesControl)
                            .TabControl1.SelectedTab = .RadiantTab
                        End With
                    ElseIf TypeOf propctrl Is MJLoopCADRoomPropertiesControl Then
                        With CType(propctrl, MJLoopCADRoomPropertiesControl)
                            .TabControl1.SelectedTab = .RadiantTab
                        End With
                    ElseIf TypeOf propctrl Is LoopCADRoomPropertiesControl Then
                        With CType(propctrl, LoopCADRoomPropertiesControl)
                            .TabControl1.SelectedTab = .RadiantTab
                        End With
                    ElseIf TypeOf propctrl Is SnowMeltPropertyControl Then
                        With CType(propctrl, SnowMeltPropertyControl)
                            .TabControl1.SelectedTab = .CircuitSettingsTabPage
                        End With
                    End If
                Catch
                End Try

                roomPropDlg.ShowDialog(propctrl, CType(_room, CADEntity))
            Else
                ' Fallback: the collection overload of ShowDialog is used, with the area as its
                ' only entry.
                Dim tempColl As New EntityCollection
                tempColl.Add(CType(_room, CADEntity))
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
    Private _room As IRadiantArea
End Class
