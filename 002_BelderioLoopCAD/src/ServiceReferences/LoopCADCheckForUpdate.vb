' Service reference: the client proxy of the check-for-updates web service (contract, result
' type and client) that WebServiceCalls/CheckForUpdateConnection.vb calls over BasicHttpBinding.
Imports System.Runtime.Serialization
Imports System.ServiceModel

Namespace LoopCADCheckForUpdate

    ''' <summary>
    ''' The check-for-updates service contract.
    ''' </summary>
    <ServiceContract(Namespace:="http://tempuri.org/", ConfigurationName:="LoopCADCheckForUpdate.ILoopCADCheckForUpdate")>
    Public Interface ILoopCADCheckForUpdate

        ''' <summary>
        ''' Asks whether a version newer than the installed one is out, sending the installation's tracking data.
        ''' </summary>
        <OperationContract()>
        Function AnyUpdatesForInstalledVersionTrackingData(application As String, oem As String, currency As String, version As System.Version, installationID As String, activationCode As String) As LoopCADCheckForUpdateResult

    End Interface

    ''' <summary>
    ''' The service's answer: whether an update is out, its version and where to download it.
    ''' </summary>
    <DataContract(Name:="LoopCADCheckForUpdateResult", Namespace:="http://schemas.datacontract.org/2004/07/CheckForUpdate")>
    Public Class LoopCADCheckForUpdateResult

#Region "Private Attributes"

        Private m_AnyUpdate As Boolean
        Private m_UpdateDownloadUrl As String
        Private m_UpdateVersion As System.Version

#End Region

#Region "Properties"

        ''' <summary>
        ''' True when a version newer than the one sent is out.
        ''' </summary>
        <DataMember()>
        Public Property AnyUpdate As Boolean
            Get
                Return m_AnyUpdate
            End Get
            Set(value As Boolean)
                m_AnyUpdate = value
            End Set
        End Property

        ''' <summary>
        ''' Where the newest version is downloaded from.
        ''' </summary>
        <DataMember()>
        Public Property UpdateDownloadUrl As String
            Get
                Return m_UpdateDownloadUrl
            End Get
            Set(value As String)
                m_UpdateDownloadUrl = value
            End Set
        End Property

        ''' <summary>
        ''' The newest version.
        ''' </summary>
        <DataMember()>
        Public Property UpdateVersion As System.Version
            Get
                Return m_UpdateVersion
            End Get
            Set(value As System.Version)
                m_UpdateVersion = value
            End Set
        End Property

#End Region

    End Class

    ''' <summary>
    ''' Client of the check-for-updates service.
    ''' </summary>
    Public Class LoopCADCheckForUpdateClient
        Inherits ClientBase(Of ILoopCADCheckForUpdate)
        Implements ILoopCADCheckForUpdate

#Region "Constructors"

        ''' <summary>
        ''' Creates a client that talks to the service at the address over the binding.
        ''' </summary>
        Public Sub New(binding As System.ServiceModel.Channels.Binding, remoteAddress As EndpointAddress)
            MyBase.New(binding, remoteAddress)
        End Sub

#End Region

#Region "Methods"

        ''' <summary>
        ''' Asks the service whether a version newer than the installed one is out.
        ''' </summary>
        Public Function AnyUpdatesForInstalledVersionTrackingData(application As String, oem As String, currency As String, version As System.Version, installationID As String, activationCode As String) As LoopCADCheckForUpdateResult Implements ILoopCADCheckForUpdate.AnyUpdatesForInstalledVersionTrackingData
            Return Channel.AnyUpdatesForInstalledVersionTrackingData(application, oem, currency, version, installationID, activationCode)
        End Function

#End Region

    End Class

End Namespace
