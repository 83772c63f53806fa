' Keeps only the templates whose OemID equals the running LoopCAD add-on's ID, returned as a new
' list in their original order.
Namespace ProjectTemplates
Public Class DefaultOEMTemplateFilter
    Implements IProjectTemplateOEMfilter

    Public Function FilterTemplates(templates As List(Of ProjectTemplate)) As List(Of ProjectTemplate) Implements IProjectTemplateOEMfilter.FilterTemplates
        Return (From template As ProjectTemplate In templates
                Where template.OemID = LoopCAD.LoopCADAddOnBase.Instance.ID
                Select template).ToList()
    End Function
End Class
End Namespace
