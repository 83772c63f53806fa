Namespace WebServiceCalls

    ''' <summary>
    ''' A connection to the check-for-updates web service.
    ''' </summary>
    Public Interface ICheckForUpdateConnection

        ''' <summary>
        ''' Asks the service whether a version newer than the one sent is out.
        ''' </summary>
        Function CheckForUpdate(application As String, oem As String, currency As String, version As System.Version, installationID As String, activationID As String) As LoopCADCheckForUpdate.LoopCADCheckForUpdateResult

        ''' <summary>
        ''' The address of the service.
        ''' </summary>
        ReadOnly Property EndpointAddress As String

    End Interface

End Namespace
