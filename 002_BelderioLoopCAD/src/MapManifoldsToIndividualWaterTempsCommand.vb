' Replaces every water temperature supply in the document with one new supply per manifold, across
' all floorplans, in one transaction. For example, two floorplans holding three and two manifolds
' end with five supplies, each serving a single manifold. The supply list is locked after it is
' filled, and the view is refreshed once the change is committed.
Imports System.Web
Imports Belderio.CAD.Document
Imports Belderio.CAD.Application

Public Class MapManifoldsToIndividualWaterTempsCommand
    Inherits CommandBase

    ''' <summary>
    ''' Enabled only for radiant heating documents; in any other case the function falls through and
    ''' returns False, the Boolean default.
    ''' </summary>
    Public Overrides Function CanExecute() As Boolean
        If Not App.AW.CurrentDocument Is Nothing Then
            If App.AW.CurrentDocument.DocumentType = DocumentType.RadiantHeating Then
                Return True
            End If
        End If
    End Function

    Public Overrides Sub Execute()
        App.AW.BeginTransaction("Edit Water Temperatures")
        App.AW.CurrentDocument.RadiantHeatingSystem.OpenForWrite()
        ' Old supplies are cleared first, so no manifold keeps a supply it had before.
        App.AW.CurrentDocument.RadiantHeatingSystem.WaterTempSupplies.Clear()
        For Each Floorplan In App.AW.CurrentDocument.Floorplans
            For Each Manifold In Floorplan.Manifolds
                Dim newSupply = New WaterTemperatureSupply
                Manifold.OpenForWrite()

                App.AW.CurrentDocument.RadiantHeatingSystem.WaterTempSupplies.Add(newSupply)
                Manifold.WaterTemperatureSupply = newSupply
            Next
        Next
        App.AW.CurrentDocument.RadiantHeatingSystem.WaterTempSupplies.IsLocked = True
        App.AW.CommitTransaction()
        App.AW.MainForm.CurrentView.RefreshView()
    End Sub

    Public Overrides ReadOnly Property Text As String
        Get
            Return "Setup Mixing For Each Manifold"
        End Get
    End Property

    Public Overrides ReadOnly Property ToolTipText As String
        Get
            Return "Select this tool to automatically assign each manifold to a separate water temperature, and apply the default control type to the water temperature."
        End Get
    End Property
End Class
