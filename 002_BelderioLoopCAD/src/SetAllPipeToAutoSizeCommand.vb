' Sets every pipe of one connector domain, on all floorplans, to auto size with a given tube
' family. The family and the domain come from the constructor, and the family's Name also labels
' the command. Execute opens and changes only the pipes that are not already auto-sized in that
' family, all within one transaction.
Imports Belderio.CAD.Application
Imports Belderio.CAD.Document
Imports Belderio.CAD.Document.DrawingEntities
Imports Belderio.Radiant

Public Class SetAllPipeToAutoSizeCommand
    Inherits CommandBase

    Private _tubeFamily As TubeFamily
    Private _domain As ConnectorSystemDomain

    Public Sub New(tubeFamily As TubeFamily, domain As ConnectorSystemDomain)
        _tubeFamily = tubeFamily
        _domain = domain

    End Sub

    Public Overrides ReadOnly Property Text As String
        Get
            Return "Auto Size - " & _tubeFamily.Name
        End Get
    End Property

    Public Overrides Function CanExecute() As Boolean
        If App.AW.CurrentDocument IsNot Nothing Then Return True
        Return False
    End Function

    Public Overrides Sub Execute()

        App.AW.BeginTransaction("Reset Pipe Auto Size")

        For Each fp As FloorplanDrawing In App.AW.CurrentDocument.Floorplans
            For Each tube As Pipe In fp.GetPipes(_domain)

                ' A pipe with AutoSize already True and the same family ID is skipped, while a
                ' pipe with AutoSize True but another family is still updated.
                If tube.AutoSize = False Or tube.TubeFamilyID <> _tubeFamily.ID Then
                    tube.OpenForWrite()
                    tube.AutoSize = True
                    tube.TubeFamilyID = _tubeFamily.ID
                End If

            Next
        Next

        App.AW.CommitTransaction()
    End Sub

End Class
