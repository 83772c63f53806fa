' Opens the properties dialog for a water temperature supply. Only if the supply's saved state
' differs afterwards does it lock the document's water temperature supplies and run a full design
' update.
Imports Belderio.CAD.Application
Imports Belderio.CAD.Document

Public Class ShowWaterTempPropertiesCommand
    Inherits CommandBase

#Region "Constructors"
    Public Sub New(ByVal waterTemperature As WaterTemperatureSupply)
        _waterSupply = waterTemperature
    End Sub
#End Region

#Region "Properties"
    Private _waterSupply As WaterTemperatureSupply

    Public Overrides ReadOnly Property Text As String
        Get
            Return "Properties..."
        End Get
    End Property
#End Region

#Region "Methods"
    Public Overrides Sub Execute()
        If CanExecute() Then

            ' The snapshot is taken before the dialog so that the comparison below detects any
            ' edit made in it.
            Dim watersupplystorage As Library.Storage = _waterSupply.Save
            Using watersupplytempdialog As New WaterSupplyTempPropertiesDialog
                watersupplytempdialog.ShowDialog(_waterSupply)
            End Using

            If Not watersupplystorage.IsEqualTo(_waterSupply.Save) Then
                'If this change is made on device with locked supplies
                _waterSupply.Document.RadiantHeatingSystem.WaterTempSupplies.IsLocked = True
                App.AW.UpdateDesignFull()
            End If

        End If
    End Sub

    Public Overrides Function CanExecute() As Boolean
        ' Enabled whenever a supply was given to the constructor.
        Return Not _waterSupply Is Nothing
    End Function
#End Region
End Class
