Imports Belderio.CAD.Document
Imports Belderio.LoopCAD.Configuration

Namespace PropertyControls
Public Class SnowMeltMethodPropertyControlCollection
    Inherits Dictionary(Of String, IProjectPropertyUserControl)


    Private _cADDocument As CADDocument
    Private _config As ApplicationConfiguration

    ''' <summary>
    ''' Each method's DesignSettingsUI is initialized once with the project held here. A duplicate
    ''' method ID makes Dictionary.Add throw.
    ''' </summary>
    Public Sub New(methodCollection As SnowMeltMethodCollection, ByRef project As CADDocument, config As ApplicationConfiguration)

        'this is used to initialize the controls. store these to be used later.
        _cADDocument = project
        _config = config

        'iterate through all available snow melt methods and preload ui controls
        For Each Method As ISnowMeltMethod In methodCollection
            Me.Add(Method)
        Next

    End Sub

    ''' <summary>
    ''' Shadows only hides Dictionary.Add. A call through a base-typed reference skips Initialize.
    ''' </summary>
    Public Shadows Sub Add(method As ISnowMeltMethod)
        Dim methodId = method.ID
        Dim userControl As IProjectPropertyUserControl = method.DesignSettingsUI

        'initialize control
        userControl.Initialize(_cADDocument, _config, False)

        'add to collection
        MyBase.Add(methodId, userControl)
    End Sub

End Class
End Namespace
