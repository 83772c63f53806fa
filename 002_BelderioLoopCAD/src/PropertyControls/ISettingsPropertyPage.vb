Namespace PropertyControls

    ''' <summary>
    ''' A settings page that edits values kept outside its controls: ReadProperties shows them,
    ''' ApplyProperties stores what the user entered.
    ''' </summary>
    Public Interface ISettingsPropertyPage
        ''' <summary>Stores the values shown into the settings.</summary>
        Sub ApplyProperties()
        ''' <summary>Shows the settings' present values.</summary>
        Sub ReadProperties()
    End Interface

End Namespace
