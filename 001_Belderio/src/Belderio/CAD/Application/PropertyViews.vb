Imports System.ComponentModel
Imports System.Collections.Specialized
Imports System.Drawing.Design
Imports Belderio.CAD.Document
Imports Belderio.CAD.Document.DrawingEntities

Namespace Belderio.CAD.Application

    ''' <summary>
    ''' What a property grid shows of an entity: the view's own properties, less the categories and
    ''' properties it ignores. A property with a value list shows it as a drop-down; the view tells
    ''' how it is shown as text and edited when it is itself a property of another view.
    ''' </summary>
    <TypeConverter(GetType(PropertyViewEntityBase.ViewConverter))>
    Public MustInherit Class PropertyViewEntityBase
        Implements ICustomTypeDescriptor

        ''' <summary>The entity shown.</summary>
        Protected m_Entity As CADEntity

        ''' <summary>The entity shown.</summary>
        <Browsable(False)>
        Public ReadOnly Property Entity As CADEntity
            Get
                Return m_Entity
            End Get
        End Property

        ''' <summary>Shows entity.</summary>
        Public Overridable Sub OnInit(ByVal entity As CADEntity)
            m_Entity = entity
        End Sub

        ''' <summary>The name of the undo step of an edit.</summary>
        Public Overridable Function UndoText() As String
            Return "Edit Properties"
        End Function

        ''' <summary>Categories not shown.</summary>
        Public Overridable Function IgnoreCategories() As StringCollection
            Return New StringCollection
        End Function

        ''' <summary>Properties not shown.</summary>
        Public Overridable Function IgnoreProperties() As StringCollection
            Return New StringCollection
        End Function

        ''' <summary>The values a property is picked from, or Nothing for free input.</summary>
        Public Overridable Function GetPropertyValueList(ByVal propertyName As String) As IList(Of String)
            Return Nothing
        End Function

        ''' <summary>How the view is edited when it is a property of another view (none by default).</summary>
        Public Overridable Function GetEditStyle(ByVal context As ITypeDescriptorContext) As UITypeEditorEditStyle
            Return UITypeEditorEditStyle.None
        End Function

        ''' <summary>Edits the view when it is a property of another view; unchanged by default.</summary>
        Public Overridable Function EditValue(ByVal context As ITypeDescriptorContext, ByVal provider As IServiceProvider, ByVal value As Object) As Object
            Return value
        End Function

        ''' <summary>True when the view can be shown as destinationType (text).</summary>
        Public Overridable Function CanConvertTo(ByVal context As ITypeDescriptorContext, ByVal destinationType As Type) As Boolean
            Return destinationType Is GetType(String)
        End Function

        ''' <summary>The view as text: the entity's name.</summary>
        Public Overridable Function ConvertTo(ByVal context As ITypeDescriptorContext, ByVal culture As Globalization.CultureInfo, ByVal value As Object, ByVal destinationType As Type) As Object
            If destinationType Is GetType(String) Then
                If m_Entity IsNot Nothing Then Return m_Entity.Name
                Return ""
            End If
            Return value
        End Function

#Region "ICustomTypeDescriptor"
        ''' <summary>The view's properties less those ignored by name or category.</summary>
        Public Function GetProperties(ByVal attributes As Attribute()) As PropertyDescriptorCollection Implements ICustomTypeDescriptor.GetProperties
            Dim all = TypeDescriptor.GetProperties(Me, attributes, True)
            Dim categories = IgnoreCategories()
            Dim names = IgnoreProperties()
            Dim kept = all.Cast(Of PropertyDescriptor)().Where(Function(p) Not categories.Contains(p.Category) AndAlso Not names.Contains(p.Name)).ToArray()
            Return New PropertyDescriptorCollection(kept)
        End Function

        Public Function GetProperties() As PropertyDescriptorCollection Implements ICustomTypeDescriptor.GetProperties
            Return GetProperties(Nothing)
        End Function

        Public Function GetAttributes() As AttributeCollection Implements ICustomTypeDescriptor.GetAttributes
            Return TypeDescriptor.GetAttributes(Me, True)
        End Function

        Public Function GetClassName() As String Implements ICustomTypeDescriptor.GetClassName
            Return TypeDescriptor.GetClassName(Me, True)
        End Function

        Public Function GetComponentName() As String Implements ICustomTypeDescriptor.GetComponentName
            Return TypeDescriptor.GetComponentName(Me, True)
        End Function

        Public Function GetConverter() As TypeConverter Implements ICustomTypeDescriptor.GetConverter
            Return TypeDescriptor.GetConverter(Me, True)
        End Function

        Public Function GetDefaultEvent() As EventDescriptor Implements ICustomTypeDescriptor.GetDefaultEvent
            Return TypeDescriptor.GetDefaultEvent(Me, True)
        End Function

        Public Function GetDefaultProperty() As PropertyDescriptor Implements ICustomTypeDescriptor.GetDefaultProperty
            Return TypeDescriptor.GetDefaultProperty(Me, True)
        End Function

        Public Function GetEditor(ByVal editorBaseType As Type) As Object Implements ICustomTypeDescriptor.GetEditor
            Return TypeDescriptor.GetEditor(Me, editorBaseType, True)
        End Function

        Public Function GetEvents(ByVal attributes As Attribute()) As EventDescriptorCollection Implements ICustomTypeDescriptor.GetEvents
            Return TypeDescriptor.GetEvents(Me, attributes, True)
        End Function

        Public Function GetEvents() As EventDescriptorCollection Implements ICustomTypeDescriptor.GetEvents
            Return TypeDescriptor.GetEvents(Me, True)
        End Function

        Public Function GetPropertyOwner(ByVal pd As PropertyDescriptor) As Object Implements ICustomTypeDescriptor.GetPropertyOwner
            Return Me
        End Function
#End Region

        ''' <summary>
        ''' Shows a view nested in another as expandable text, by the view's own rules.
        ''' </summary>
        Public Class ViewConverter
            Inherits ExpandableObjectConverter

            Public Overrides Function CanConvertTo(ByVal context As ITypeDescriptorContext, ByVal destinationType As Type) As Boolean
                Dim view = TryCast(context?.PropertyDescriptor?.GetValue(context.Instance), PropertyViewEntityBase)
                If view IsNot Nothing Then Return view.CanConvertTo(context, destinationType)
                Return MyBase.CanConvertTo(context, destinationType)
            End Function

            Public Overrides Function ConvertTo(ByVal context As ITypeDescriptorContext, ByVal culture As Globalization.CultureInfo, ByVal value As Object, ByVal destinationType As Type) As Object
                Dim view = TryCast(value, PropertyViewEntityBase)
                If view IsNot Nothing Then Return view.ConvertTo(context, culture, value, destinationType)
                Return MyBase.ConvertTo(context, culture, value, destinationType)
            End Function
        End Class
    End Class

    ''' <summary>A property view of an entity (as PropertyViewEntityBase).</summary>
    Public MustInherit Class PropertyViewerBase
        Inherits PropertyViewEntityBase
    End Class

    ''' <summary>
    ''' The side bar palette showing the properties of the selected entity in a property grid, by
    ''' the property view the workspace has for its type. An edit is one undo step.
    ''' </summary>
    Public Class PropertyViewSideBarControl
        Implements IToolPalette

        Private ReadOnly m_Grid As New PropertyGrid With {.Dock = DockStyle.Fill, .ToolbarVisible = False}
        Private m_View As PropertyViewEntityBase

        Public Sub New()
            AddHandler m_Grid.PropertyValueChanged, AddressOf Grid_PropertyValueChanged
        End Sub

        ''' <summary>Shows the properties of entity (Nothing empties the grid).</summary>
        Public Sub ShowEntity(ByVal entity As CADEntity)
            m_View = App.AW.GetPropertyView(entity)
            m_Grid.SelectedObject = m_View
        End Sub

        ''' <summary>The view shown, or Nothing.</summary>
        Public ReadOnly Property View As PropertyViewEntityBase
            Get
                Return m_View
            End Get
        End Property

        Private m_Replaying As Boolean

        ''' <summary>
        ''' The grid has already written the value; to make the edit one undo step the old value is
        ''' put back, the entity is opened for write in a transaction and the new value written again.
        ''' </summary>
        Private Sub Grid_PropertyValueChanged(ByVal s As Object, ByVal e As PropertyValueChangedEventArgs)
            If m_Replaying Then Exit Sub
            Dim descriptor = e.ChangedItem?.PropertyDescriptor
            If m_View?.Entity IsNot Nothing AndAlso App.AW.CurrentDocument IsNot Nothing AndAlso descriptor IsNot Nothing AndAlso Not descriptor.IsReadOnly Then
                Dim owner = m_View
                Dim newValue = descriptor.GetValue(owner)
                m_Replaying = True
                Try
                    descriptor.SetValue(owner, e.OldValue)
                    App.AW.BeginTransaction(m_View.UndoText())
                    m_View.Entity.OpenForWrite()
                    descriptor.SetValue(owner, newValue)
                    App.AW.CommitTransaction()
                Finally
                    m_Replaying = False
                End Try
            End If
            If App.AW.CurrentView IsNot Nothing Then App.AW.CurrentView.RefreshView()
        End Sub

        Public ReadOnly Property Control As Control Implements IToolPalette.Control
            Get
                Return m_Grid
            End Get
        End Property

        Public ReadOnly Property DefaultWidth As Integer Implements IToolPalette.DefaultWidth
            Get
                Return 260
            End Get
        End Property

        Public ReadOnly Property ID As String Implements IToolPalette.ID
            Get
                Return "PROPERTIES"
            End Get
        End Property

        Public ReadOnly Property Image As Image Implements IToolPalette.Image
            Get
                Return Nothing
            End Get
        End Property

        Public Property LayoutData As String = "" Implements IToolPalette.LayoutData

        Public ReadOnly Property Title As String Implements IToolPalette.Title
            Get
                Return "Properties"
            End Get
        End Property

        Public Sub Disable() Implements IToolPalette.Disable
            m_Grid.Enabled = False
        End Sub

        Public Sub Enable() Implements IToolPalette.Enable
            m_Grid.Enabled = True
        End Sub
    End Class

    Partial Public Class ApplicationWorkspaceClass

        Private ReadOnly m_PropertyViews As New Dictionary(Of Type, Func(Of PropertyViewEntityBase))

        ''' <summary>Makes create give the property view of entities of entityType (and its subtypes).</summary>
        Public Sub RegisterPropertyView(ByVal entityType As Type, ByVal create As Func(Of PropertyViewEntityBase))
            m_PropertyViews(entityType) = create
        End Sub

        ''' <summary>
        ''' A new property view of entity: the one registered for its type or nearest base type;
        ''' Nothing when none is.
        ''' </summary>
        Public Function GetPropertyView(ByVal entity As CADEntity) As PropertyViewEntityBase
            If entity Is Nothing Then Return Nothing
            Dim t = entity.GetType()
            While t IsNot Nothing
                Dim create As Func(Of PropertyViewEntityBase) = Nothing
                If m_PropertyViews.TryGetValue(t, create) Then
                    Dim view = create()
                    view.OnInit(entity)
                    Return view
                End If
                t = t.BaseType
            End While
            Return Nothing
        End Function
    End Class

End Namespace
