Imports System.ComponentModel

' Refreshing what the rooms dialog's floor and radiant tabs show: their values are worked out on
' read, so after an edit that changes them (a construction picked, a skylight added, the quick
' design spacing) every bound value is announced as changed and read again.
Namespace PropertyControls.BindingWrapperClasses

    Partial Friend Class MJFloorPropertiesView

        ''' <summary>Has every bound value of the floor tab read again.</summary>
        Public Sub BindData()
            For Each p In Me.GetType().GetProperties()
                RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(p.Name))
            Next
        End Sub

    End Class

    Partial Friend Class MJRadiantPropertiesView

        ''' <summary>Has every bound value of the radiant tab read again.</summary>
        Public Sub BindData()
            For Each p In Me.GetType().GetProperties()
                RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(p.Name))
            Next
        End Sub

        ''' <summary>A skylight was added to the room: its loads, and with them every radiant value, change.</summary>
        Public Sub OnSkylightsChanged()
            BindData()
        End Sub

        ''' <summary>
        ''' In a quick design the panel's temperatures and outputs follow its construction and
        ''' spacing: they are shown again for the values now set.
        ''' </summary>
        Public Sub AutoCalcQuickDesignPanelTemp()
            If Belderio.CAD.Application.App.AW.CurrentDocument Is Nothing OrElse Not Belderio.CAD.Application.App.AW.CurrentDocument.RadiantQuickDesign Then Return
            OnPanelChanged()
        End Sub

    End Class

End Namespace
