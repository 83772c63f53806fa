Imports Belderio.Radiant

''' <summary>
''' The outcome of picking a water temperature control scheme: the scheme picked (Nothing when
''' none was) and how the dialog closed.
''' </summary>
Public Class WaterTempControlSelectionDialogResult

#Region "Fields"
    Private ReadOnly m_Selection As WaterTempControlSchemeSettings
    Private ReadOnly m_DialogResult As DialogResult
#End Region

    ''' <summary>A result with the scheme picked and the way the dialog closed.</summary>
    Public Sub New(selection As WaterTempControlSchemeSettings, dialogResult As DialogResult)
        m_Selection = selection
        m_DialogResult = dialogResult
    End Sub

    ''' <summary>The scheme picked; Nothing when the pick was cancelled.</summary>
    Public ReadOnly Property Selection As WaterTempControlSchemeSettings
        Get
            Return m_Selection
        End Get
    End Property

    ''' <summary>How the dialog closed.</summary>
    Public ReadOnly Property DialogResult As DialogResult
        Get
            Return m_DialogResult
        End Get
    End Property

End Class

''' <summary>What the program's controls ask of the add-on without knowing its class.</summary>
Public Interface ILoopCADAddonBase
    ''' <summary>Lets the user pick a water temperature control scheme, starting from current.</summary>
    Function SelectWaterTempControlScheme(current As WaterTempControlSchemeSettings, document As Belderio.CAD.Document.CADDocument) As WaterTempControlSelectionDialogResult
End Interface
