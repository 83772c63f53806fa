Imports Belderio.LoopCAD.PropertyControls.BindingWrapperClasses

Namespace PropertyControls.EventArgsClasses

    ''' <summary>A skylight was added to the rooms dialog: the binder of its values.</summary>
    Friend Class MJSkylightAddedEventArgs
        Inherits EventArgs

        Private ReadOnly m_NewSkylightBinder As MJSkylightPropertiesView

        ''' <summary>Carries the new skylight's binder.</summary>
        Public Sub New(newSkylightBinder As MJSkylightPropertiesView)
            m_NewSkylightBinder = newSkylightBinder
        End Sub

        ''' <summary>The binder of the skylight added.</summary>
        Public ReadOnly Property NewSkylightBinder As MJSkylightPropertiesView
            Get
                Return m_NewSkylightBinder
            End Get
        End Property
    End Class

    ''' <summary>A skylight of the rooms dialog is to be deleted: the binder of its values.</summary>
    Friend Class MJDeleteSkylightEventArgs
        Inherits EventArgs

        Private ReadOnly m_SkylightBinder As MJSkylightPropertiesView

        ''' <summary>Carries the binder of the skylight deleted.</summary>
        Public Sub New(skylightBinder As MJSkylightPropertiesView)
            m_SkylightBinder = skylightBinder
        End Sub

        ''' <summary>The binder of the skylight deleted.</summary>
        Public ReadOnly Property SkylightBinder As MJSkylightPropertiesView
            Get
                Return m_SkylightBinder
            End Get
        End Property
    End Class

    ''' <summary>A CSA 2012 skylight is to be deleted: the binder of its values.</summary>
    Friend Class CSA2012DeleteSkylightEventArgs
        Inherits EventArgs

        Private ReadOnly m_SkylightBinder As CSA2012SkylightPropertiesView

        ''' <summary>Carries the binder of the skylight deleted.</summary>
        Public Sub New(skylightBinder As CSA2012SkylightPropertiesView)
            m_SkylightBinder = skylightBinder
        End Sub

        ''' <summary>The binder of the skylight deleted.</summary>
        Public ReadOnly Property SkylightBinder As CSA2012SkylightPropertiesView
            Get
                Return m_SkylightBinder
            End Get
        End Property
    End Class

End Namespace
