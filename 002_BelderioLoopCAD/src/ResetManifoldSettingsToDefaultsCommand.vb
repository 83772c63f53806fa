' Puts manifold settings back to the project defaults, and can report whether any manifold differs
' from them. In floorplan documents, each manifold's settings are cleared to Nothing and its
' design delta T is reset. In QuickDesign documents, each quick design manifold's settings are
' cleared, while Heatloss documents change nothing. All writes sit inside one transaction.
Imports Belderio.CAD
Imports Belderio.CAD.Application
Imports Belderio.CAD.Document
Imports Belderio.CAD.Document.DrawingEntities

Public Class ResetManifoldSettingsToDefaultsCommand
    Inherits CommandBase

    Public Overrides Function CanExecute() As Boolean
        If Not App.AW.CurrentDocument Is Nothing Then
            Return True
        Else
            Return False
        End If
    End Function

    Public Overrides Sub Execute()
        If Not App.AW.CurrentDocument Is Nothing Then
            App.AW.BeginTransaction("Reset Manifold Settings")
            Select Case App.AW.CurrentDocument.DocumentType()
                Case Document.DocumentType.Floorplan
                    For Each fpd In App.AW.CurrentDocument.Floorplans
                        For Each man In fpd.Manifolds
                            man.OpenForWrite()
                            man.ManifoldSettings = Nothing
                            man.ResetDesignDeltaT()
                        Next
                    Next
                Case Document.DocumentType.Heatloss
                Case Document.DocumentType.QuickDesign
                    For Each m In App.AW.CurrentDocument.QuickDesignSettings.Manifolds
                        m.Settings = Nothing
                    Next
            End Select
            App.AW.CommitTransaction()
        End If
    End Sub

    Public Overrides ReadOnly Property Text As String
        Get
            Return "Reset Existing Manifolds"
        End Get
    End Property

    Public Overrides ReadOnly Property ToolTipText As String
        Get
            Return "Resets existing manifolds to the default settings."
        End Get
    End Property

    ''' <summary>
    ''' Chooses the default settings object that applies, either snow melt or standard, then returns
    ''' True at the first manifold whose settings are not that same object. The test uses Is, so a
    ''' manifold that holds an equal but separate settings object still counts as customised, and so
    ''' does one whose settings are Nothing.
    ''' </summary>
    Public Shared Function DoCustomizationsExist() As Boolean
        If Not App.AW.CurrentDocument Is Nothing Then
            Dim manset As Radiant.ManifoldSettings
            If App.AW.CurrentDocument.RadiantDesignDefaults.IsSnowMeltProject Then
                manset = App.AW.CurrentDocument.RadiantDesignDefaults.DefaultSnowMeltManifoldSettings
            Else
                manset = App.AW.CurrentDocument.RadiantDesignDefaults.DefaultManifoldSettings
            End If

            Select Case App.AW.CurrentDocument.DocumentType
                Case Document.DocumentType.Floorplan
                    For Each fpd In App.AW.CurrentDocument.Floorplans
                        For Each man In fpd.Manifolds
                            If Not man.ManifoldSettings Is manset Then Return True
                        Next
                    Next
                ' Case Else covers Heatloss as well as QuickDesign, so both scan the quick design
                ' manifolds.
                Case Else
                    For Each m In App.AW.CurrentDocument.QuickDesignSettings.Manifolds
                        If Not m.Settings Is manset Then Return True
                    Next
            End Select
            ' Reached only when every manifold checked holds the default object, which includes
            ' the case where there are no manifolds.
            Return False

        Else
            Return False
        End If
    End Function

End Class
