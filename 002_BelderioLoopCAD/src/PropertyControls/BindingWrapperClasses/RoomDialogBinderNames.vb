' The room and wall dialogs' names for the binders of MJRoomDlgViewGeneral and
' WallSummaryTabControl.

Namespace PropertyControls.BindingWrapperClasses

    ''' <summary>
    ''' The room dialog's general tab binder, as the room properties control names it; the general
    ''' rooms control binds it as its GeneralRoomBindingWrapper.
    ''' </summary>
    Friend Class MJGeneralPropertiesView
        Inherits GeneralRoomBindingWrapper

        ''' <summary>Binds the general tab of values.</summary>
        Public Sub New(values As MJRoomDlgPropertyValues)
            MyBase.New(values)
        End Sub
    End Class

    ''' <summary>The room dialog's walls tab binder, as the room properties control names it.</summary>
    Friend Class MJWallPropertiesView
        Inherits WallSummaryTabControl

        ''' <summary>Binds the walls tab of the dialog's values.</summary>
        Public Sub New(tabProperties As MJRoomDlgPropertyValues.WallsTabProperties)
            MyBase.New(tabProperties)
        End Sub
    End Class

    ''' <summary>The walls tab binder, as the wall properties tab control names it.</summary>
    Friend Class WallsTabBindingWrapper
        Inherits WallSummaryTabControl

        ''' <summary>Binds the walls tab of the selected walls' values.</summary>
        Public Sub New(tabProperties As MJRoomDlgPropertyValues.WallsTabProperties)
            MyBase.New(tabProperties)
        End Sub
    End Class

End Namespace

Namespace PropertyControls

    ''' <summary>The room dialog's general tab binder, as the general rooms control names it.</summary>
    Friend Class GeneralRoomBindingWrapper
        Inherits BindingWrapperClasses.MJRoomDlgViewGeneral

        ''' <summary>Binds the general tab of values.</summary>
        Public Sub New(values As BindingWrapperClasses.MJRoomDlgPropertyValues)
            MyBase.New(values)
        End Sub
    End Class

End Namespace
