' Builds a "Select Manifold" menu for a radiant area, with one sub-button per manifold, each
' carrying its Manifold in Tag; the area's current quick-design manifold is shown bold and
' checked. Manifolds of the area's own floorplan come first, sorted by name. For a Room, the
' manifolds of each other floorplan in the document are gathered under an "Other Floorplans"
' group, each labelled with its floorplan name. Every button shares one click handler, which
' assigns the tagged manifold to the area inside a single transaction. The whole menu is built in
' the constructor, so it reflects the drawing as it stood then.
Imports Belderio.CAD.Application
Imports Belderio.CAD.Document
Imports Belderio.CAD.Document.DrawingEntities
Imports DevComponents.DotNetBar

''' <summary>
''' Represents the "Manifold Selection" menu for room context menu.
''' </summary>
Public Class RoomManifoldMenu
    Inherits Belderio.CAD.Application.MenuItemBase

    Private WithEvents m_ManifoldMenu As ButtonItem
    ''' <summary>
    ''' Kept so the click handler knows which area to update.
    ''' </summary>
    Private m_Area As IRadiantArea

    ''' <summary>
    ''' Constructor, creates the manifold menu for the Room.
    ''' </summary>
    Public Sub New(room As IRadiantArea)
        Me.m_Area = room
        Me.m_ManifoldMenu = New DevComponents.DotNetBar.ButtonItem()
        With Me.m_ManifoldMenu
            .Text = "Select Manifold"
            .SubItems.Clear()

            'Add all manifolds from parent drawing
            Dim floorplan As FloorplanDrawing = DirectCast(room.ParentDrawing, FloorplanDrawing)
            ' Sorting is done on the ShallowClone result rather than on floorplan.Manifolds
            ' itself.
            Dim manifolds As ManifoldCollection = floorplan.Manifolds.ShallowClone()
            manifolds.SortByName()

            For Each item As Manifold In manifolds

                Dim b As ButtonItem = New ButtonItem(item.Name, item.Name)
                b.Text = item.Name
                b.Tag = item
                b.Visible = True
                b.Enabled = True

                'Radiant mode, so we don't need to specify the zone
                If room.QuickDesignManifold Is item Then
                    b.FontBold = True
                    b.Checked = True
                End If

                Me.m_ManifoldMenu.SubItems.Add(b)
                AddHandler b.Click, AddressOf ManifoldMenuItemClicked
            Next

            'For rooms, add the floorplans in current design
            If TypeOf room Is DrawingEntities.Room Then
                Dim popList As List(Of BaseItem) = New List(Of BaseItem)

                For Each fp As FloorplanDrawing In room.Document.Floorplans
                    ' The parent floorplan is skipped by reference, because its manifolds were
                    ' already added at the top level.
                    If fp IsNot room.ParentDrawing Then
                        manifolds = fp.Manifolds.ShallowClone()
                        manifolds.SortByName()

                        For Each item As Manifold In manifolds

                            Dim b As ButtonItem = New ButtonItem(item.Name, item.Name)
                            ' The label is prefixed with the floorplan, e.g. "Basement | M1",
                            ' because the same manifold name can exist on several floorplans.
                            b.Text = fp.Name & " | " & item.Name
                            b.Tag = item
                            b.Visible = True
                            b.Enabled = True

                            'Radiant mode, so we don't need to specify the zone
                            If room.QuickDesignManifold Is item Then
                                b.FontBold = True
                                b.Checked = True
                            End If

                            popList.Add(b)
                            AddHandler b.Click, AddressOf ManifoldMenuItemClicked
                        Next
                    End If
                Next

                ' The group is added only when some other floorplan has manifolds, so a
                ' single-floorplan document shows no empty submenu.
                If popList.Count > 0 Then
                    Dim p As ButtonItem = New ButtonItem("OTHER", "Other Floorplans")
                    ' BeginGroup separates the group visually from the parent floorplan's
                    ' manifolds.
                    p.BeginGroup = True
                    For Each b As ButtonItem In popList
                        p.SubItems.Add(b)
                    Next
                    Me.m_ManifoldMenu.SubItems.Add(p)
                End If
            End If
        End With
    End Sub

    Public Overrides ReadOnly Property Control As BaseItem
        Get
            Return Me.m_ManifoldMenu
        End Get
    End Property
    ''' <summary>
    ''' Handles the click event of all Manifold sub menu items
    ''' </summary>
    ''' <param name="sender">The sender.</param>
    ''' <param name="e">The <see cref="EventArgs">EventArgs</see> associated with this event.</param>
    Private Sub ManifoldMenuItemClicked(sender As Object, e As EventArgs)

        If TypeOf sender Is ButtonItem Then

            Dim menu As ButtonItem = DirectCast(sender, ButtonItem)
            ' Every button built above carries a Manifold in Tag, so this cast relies on the
            ' handler being attached only to those buttons.
            Dim selected As Manifold = DirectCast(menu.Tag, Manifold)

            App.AW.BeginTransaction("Set Room Manifold")
            Me.m_Area.OpenForWrite()

            'RADIANT, but room quick design
            If TypeOf Me.m_Area Is DrawingEntities.Room Then
                Dim roomEntity As DrawingEntities.Room = DirectCast(Me.m_Area, DrawingEntities.Room)
                roomEntity.QuickDesignManifold = selected
            ElseIf TypeOf Me.m_Area Is SnowMeltArea Then
                Dim snow As SnowMeltArea = DirectCast(Me.m_Area, SnowMeltArea)
                snow.QuickDesignManifold = selected
            End If

            App.AW.CommitTransaction()

        End If

    End Sub

End Class
