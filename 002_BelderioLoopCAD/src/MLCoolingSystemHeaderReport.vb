Imports Belderio.Radiant.GenericMaterials

''' <summary>
''' The header of the radiant cooling design report: the heating system header with its radiant
''' cooling information shown.
''' </summary>
Public Class MLCoolingSystemHeaderReport
    Inherits MLHeatingSystemHeaderReport

    ''' <summary>A header of the materials list project mlp of document proj, with cooling information.</summary>
    Public Sub New(ByVal mlp As MLFramework.MaterialsListProject, ByVal proj As CAD.Document.CADDocument)
        MyBase.New(mlp, proj)
        ShowRadiantCoolingInformation = True
    End Sub

End Class
