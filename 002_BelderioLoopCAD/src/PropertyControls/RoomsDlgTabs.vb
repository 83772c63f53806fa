Imports Belderio.LoopCAD.PropertyControls.BindingWrapperClasses

' The tabs of the rooms dialog as the room properties control drives them: Initialize hands each
' tab its views (and the heat loss method whose constructions it offers) and binds it; UpdateTab
' shows the views' current values again when the tab is brought up.
Namespace PropertyControls

    ''' <summary>Re-reading the bound values of a rooms dialog tab.</summary>
    Friend Module RoomsDlgTabBindings

        ''' <summary>Reads every binding of the control and of the controls inside it.</summary>
        Friend Sub ReadBindings(control As Control)
            For Each b As Binding In control.DataBindings
                b.ReadValue()
            Next
            For Each child As Control In control.Controls
                ReadBindings(child)
            Next
        End Sub

    End Module

    Partial Friend Class MJGeneralRoomsDlgControl

        ''' <summary>Binds the general tab to the general view of the selected rooms.</summary>
        Public Sub Initialize(generalView As MJGeneralPropertiesView)
            SetBindingDataSource(generalView)
        End Sub

        ''' <summary>Shows the view's current values.</summary>
        Public Sub UpdateTab()
            ReadBindings(Me)
        End Sub

        ''' <summary>The room's area, shown but not editable in drawing-only projects.</summary>
        Public ReadOnly Property Area1TextEx1 As Control
            Get
                Return InteriorAreaMeasureLabel
            End Get
        End Property

    End Class

    Partial Class MJFloorRoomsDlgContro

        ''' <summary>Binds the floor tab to the floor and radiant views; heatlossMethodID picks the constructions offered.</summary>
        Public Sub Initialize(floorView As MJFloorPropertiesView, radiantView As MJRadiantPropertiesView, heatlossMethodID As String)
            Create(floorView, radiantView, heatlossMethodID)
        End Sub

        ''' <summary>Shows the views' current values.</summary>
        Public Sub UpdateTab()
            ReadBindings(Me)
        End Sub

    End Class

    Partial Friend Class MJSkylightRoomsDlgControl

        ''' <summary>Lists the skylights of the room's values; heatlossMethodID picks the constructions offered.</summary>
        Public Sub Initialize(values As MJRoomDlgPropertyValues, heatlossMethodID As String)
            FillControls(values, heatlossMethodID)
        End Sub

    End Class

    Partial Friend Class MJRadiantRoomsDlgControl

        ''' <summary>Binds the radiant tab to the radiant, general and floor views; heatlossMethodID picks the constructions offered.</summary>
        Public Sub Initialize(radiantView As MJRadiantPropertiesView, generalView As MJGeneralPropertiesView, floorView As MJFloorPropertiesView, heatlossMethodID As String)
            SetDBind(radiantView, generalView, floorView, heatlossMethodID)
        End Sub

        ''' <summary>Shows the views' current values.</summary>
        Public Sub UpdateTab()
            ReadBindings(Me)
        End Sub

    End Class

End Namespace
