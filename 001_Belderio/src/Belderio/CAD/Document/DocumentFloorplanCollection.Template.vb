Namespace Belderio.CAD.Document

    ' The part of the floorplan list that makes a floorplan a project template describes.
    Partial Public Class DocumentFloorplanCollection

        ''' <summary>
        ''' Adds a new empty floorplan on top with the given name and ID and a copy of settings (the
        ''' default settings when Nothing), and returns it.
        ''' </summary>
        Public Function CreateFloorplan(ByVal name As String, ByVal id As Guid, ByVal settings As FloorplanSettings) As FloorplanDrawing
            Dim fp = CreateFloorplan(name)
            fp.ID = id
            If settings IsNot Nothing Then fp.UseSettings(settings.Clone)
            Return fp
        End Function

    End Class

    ' The part of a floorplan whose settings are given whole.
    Partial Public Class FloorplanDrawing

        ''' <summary>Gives the floorplan settings as its own.</summary>
        Friend Sub UseSettings(ByVal settings As FloorplanSettings)
            m_Settings = settings
        End Sub

    End Class

End Namespace
