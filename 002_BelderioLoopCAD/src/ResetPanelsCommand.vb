' Resets every panel in the current document to its default, whatever its structure type. This
' covers the floor panel of each room and the snow melt panel of each snow melt area on every
' floorplan, and then each quick design panel. All of it runs inside one transaction, and each
' drawing area is opened for write before its panel changes.
Imports Belderio.CAD.Application
Imports Belderio.CAD.Document

Public Class ResetPanelsCommand
    Inherits CommandBase

    Public Overrides Sub Execute()
        If Not App.AW.CurrentDocument Is Nothing Then
            App.AW.BeginTransaction("Reset Panel Settings")
            For Each fpd In App.AW.CurrentDocument.Floorplans
                For Each area In fpd.Rooms
                    area.OpenForWrite()
                    area.FloorRadiantPanel.ResetPanelToDefault()
                Next
                For Each area In fpd.SnowMeltAreas
                    area.OpenForWrite()
                    area.SnowMeltPanel.ResetPanelToDefault()
                Next
            Next
            For Each qhp In App.AW.CurrentDocument.AllQuickDesignPanels
                qhp.ResetPanelToDefault()
            Next
            App.AW.CommitTransaction()
        End If
    End Sub

    Public Overrides ReadOnly Property Text As String
        Get
            Return "Reset Panel Settings"
        End Get
    End Property

End Class
