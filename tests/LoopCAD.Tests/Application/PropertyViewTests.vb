' Checks that a property view registered for walls reaches the property side bar, that categories
' the view ignores are hidden from its descriptors, and that an edit raised through the grid's
' change path lands on the wall as one undo step. WallView reads and writes the wall through
' m_Entity. The test writes the new value with the descriptor first, then invokes the grid's
' protected change handler with a ProbeItem that carries the descriptor and the old value. Undo
' must then restore the earlier name.
Imports System.ComponentModel
Imports Belderio.CAD.Application
Imports Belderio.CAD.Document.DrawingEntities
Imports Belderio.CAD.Geometry

Namespace Application

    <Collection("Workspace")>
    Public Class PropertyViewTests

        ''' <summary>
        ''' Maps WallName onto the wrapped entity's Name, so a write through the view changes the
        ''' wall itself.
        ''' </summary>
        Public Class WallView
            Inherits PropertyViewEntityBase
            <Category("Wall")>
            Public Property WallName As String
                Get
                    Return m_Entity.Name
                End Get
                Set(value As String)
                    m_Entity.Name = value
                End Set
            End Property
            <Category("Internal")>
            Public ReadOnly Property Secret As String = "s"
            ''' <summary>
            ''' The test expects Secret to be absent from TypeDescriptor.GetProperties, so returning
            ''' "Internal" here is what removes it.
            ''' </summary>
            Public Overrides Function IgnoreCategories() As Specialized.StringCollection
                Return New Specialized.StringCollection From {"Internal"}
            End Function
            Public Overrides Function UndoText() As String
                Return "Edit Wall"
            End Function
        End Class

        <Fact>
        Public Sub The_side_bar_shows_the_registered_view_and_an_edit_is_one_undo_step()
            Dim aw = ApplicationWorkspaceClass.Instance()
            aw.LoadMainAddon(New TestAddOn)
            Dim doc = aw.NewDocument()
            Dim fp = doc.Floorplans.CreateFloorplan("Main")
            Dim wall = fp.AddWall(New PointG(0, 0), New PointG(10, 0))
            wall.Name = "North"
            ' Registration comes before ShowEntity, and the bar then builds a WallView for the
            ' wall, as the WallName descriptor shows.
            aw.RegisterPropertyView(GetType(Wall), Function() New WallView)

            Dim bar As New PropertyViewSideBarControl
            bar.ShowEntity(wall)
            Dim props = TypeDescriptor.GetProperties(bar.View)
            Assert.NotNull(props("WallName"))
            Assert.Null(props("Secret"))

            Dim grid = CType(bar.Control, PropertyGrid)
            ' Only the write happens here; the invoke below passes "North", the name before this
            ' write, as the old value.
            props("WallName").SetValue(bar.View, "South")
            ' The grid's own edit path: raise the change as the grid does after writing.
            Dim raise = GetType(PropertyGrid).GetMethod("OnPropertyValueChanged", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic)
            ' Gives the change event the WallName descriptor, which is the only thing ProbeItem
            ' reports besides its label.
            Dim item = New ProbeItem(props("WallName"))
            raise.Invoke(grid, {New PropertyValueChangedEventArgs(item, "North")})
            Assert.Equal("South", wall.Name)
            Assert.Equal("Edit Wall", doc.UndoManager.UndoName)
            ' A single Undo brings back "North", so the descriptor write and the raised change
            ' were recorded as one step.
            doc.Undo()
            Assert.Equal("North", wall.Name)
            aw.CloseDocument()
        End Sub

        ''' <summary>
        ''' A minimal GridItem with no children, parent or value that cannot be selected; it only
        ''' reports a property label and descriptor.
        ''' </summary>
        Private Class ProbeItem
            Inherits GridItem
            Private ReadOnly m_Descriptor As PropertyDescriptor
            Public Sub New(d As PropertyDescriptor)
                m_Descriptor = d
            End Sub
            Public Overrides ReadOnly Property GridItems As GridItemCollection
                Get
                    Return Nothing
                End Get
            End Property
            Public Overrides ReadOnly Property GridItemType As GridItemType
                Get
                    Return GridItemType.Property
                End Get
            End Property
            Public Overrides ReadOnly Property Label As String
                Get
                    Return m_Descriptor.Name
                End Get
            End Property
            Public Overrides ReadOnly Property Parent As GridItem
                Get
                    Return Nothing
                End Get
            End Property
            Public Overrides ReadOnly Property PropertyDescriptor As PropertyDescriptor
                Get
                    Return m_Descriptor
                End Get
            End Property
            Public Overrides ReadOnly Property Value As Object
                Get
                    Return Nothing
                End Get
            End Property
            Public Overrides Function [Select]() As Boolean
                Return False
            End Function
        End Class

    End Class

End Namespace
