Namespace ProjectTemplates
Public Class ProjectTemplateFloorplan
    Implements Library.IObjectState

#Region "Declarations"
    
    ''' <summary>
    ''' These keys are shared by SaveState and RestoreState; renaming one stops previously saved
    ''' templates from restoring that value.
    ''' </summary>
    Private Const FloorplanNameSave As String = "FloorplanName"
    Private Const FloorplanIDSave As String = "FloorplanID"

    ''' <summary>
    ''' Object name
    ''' </summary>
    Public Property Name As String = String.Empty

    ''' <summary>
    ''' Unique floorplan ID
    ''' </summary>
    Public Property ID As Guid = Guid.Empty

    ''' <summary>
    ''' Settings for floorplan
    ''' </summary>
    Public Property FloorplanSettings As CAD.Document.FloorplanSettings = Nothing

#End Region

#Region "Methods"

    Private Const FloorplanSettingsSave As String = "FloorplanSettings"

    ''' <summary>
    ''' Implement SaveState (from Belderio.Library.IObjectState)
    ''' </summary>
    Public Function SaveState() As Library.Storage Implements Library.IObjectState.SaveState
        ' Builds a new Storage on each call and stores the settings object as it is.
        Dim state As New Library.Storage()

        With state
            .WriteValue(FloorplanNameSave, Name)
            .WriteValue(FloorplanIDSave, ID.ToString)
            .WriteValue(FloorplanSettingsSave, FloorplanSettings)
        End With

        Return state
    End Function

    ''' <summary>
    ''' Implement RestoreState (from Belderio.Library.IObjectState)
    ''' </summary>
    Public Sub RestoreState(storage As Library.Storage) Implements Library.IObjectState.RestoreState
        Me.Name = storage.ReadString(FloorplanNameSave)
        ' The ID is saved as text and parsed back here, so a stored value that is not a valid GUID
        ' makes New Guid throw.
        Me.ID = New Guid(storage.ReadString(FloorplanIDSave))
        Me.FloorplanSettings = storage.ReadObject(FloorplanSettingsSave)
    End Sub

#End Region

End Class
End Namespace
