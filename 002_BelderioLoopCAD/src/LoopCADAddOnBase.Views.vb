Imports Belderio.CAD.Application

' The part of the add-on base that needs the drawing views.
Partial Public MustInherit Class LoopCADAddOnBase

#Region "Fields"
    Private m_DefaultExportView As CircuitStepEntityView
#End Region

#Region "Add-on data"
    ''' <summary>The view that labels circuits, rooms and manifolds for the drawings and exports.</summary>
    Public ReadOnly Property DefaultExportView As CircuitStepEntityView
        Get
            If m_DefaultExportView Is Nothing Then m_DefaultExportView = New CircuitStepEntityView
            Return m_DefaultExportView
        End Get
    End Property
#End Region

End Class
