Imports Belderio.LoopCAD.PropertyControls.BindingWrapperClasses

' The wall properties control as the room properties control (Initialize, UpdateTab) and the wall
' properties tab control (SetPropertyValues, RefreshDisplay, RefreshDataBindings) drive it: both hand
' it a walls tab binder and have it load or re-read its controls.
Partial Class MJWallPropertiesControl

#Region "Binding"
    ''' <summary>Links the control to the walls tab binder of the selected rooms and loads its controls.</summary>
    Public Sub Initialize(wallsView As WallSummaryTabControl)
        LinkToObjects(wallsView)
    End Sub

    ''' <summary>Shows the binder's current values again when the walls tab is brought up.</summary>
    Public Sub UpdateTab()
        If m_WallBinder Is Nothing Then Return
        ReadControls()
    End Sub

    ''' <summary>Sets the binder the controls are bound to; RefreshDisplay then binds them.</summary>
    Public Sub SetPropertyValues(wallsView As WallSummaryTabControl)
        m_WallBinder = wallsView
    End Sub

    ''' <summary>Binds every control to the binder set with SetPropertyValues.</summary>
    Public Sub RefreshDisplay()
        If m_WallBinder Is Nothing Then Return
        LoadControls()
    End Sub

    ''' <summary>Re-reads the bound values into the controls.</summary>
    Public Sub RefreshDataBindings()
        ReadControls()
    End Sub
#End Region

End Class
