Imports System.Runtime.CompilerServices

Namespace Belderio.CAD.Document

    ' The quick design panels of the whole document.
    Partial Public Class CADDocument

        ''' <summary>
        ''' The heated panels of every quick design area of the document: floor by floor, the
        ''' floor-heated rooms' panels, then the snow melt areas' panels.
        ''' </summary>
        Public ReadOnly Property AllQuickDesignPanels As QuickHeatedPanelCollection
            Get
                Dim panels As New QuickHeatedPanelCollection
                For Each floor As FloorplanDrawing In Floorplans
                    panels.Add(floor.QuickDesignAreas.HeatedPanels)
                    panels.Add(floor.QuickSnowMeltDesignAreas.HeatedPanels)
                Next
                Return panels
            End Get
        End Property

    End Class

    ''' <summary>The heated panels of lists of quick design areas.</summary>
    Public Module QuickDesignAreaPanels

        ''' <summary>The floor panels of the floor-heated rooms.</summary>
        <Extension()>
        Public Function HeatedPanels(ByVal areas As IEnumerable(Of QuickDesignArea)) As QuickHeatedPanelCollection
            Dim panels As New QuickHeatedPanelCollection
            For Each a In areas
                If a.IsFloorHeated Then panels.Add(a.FloorHeatingPanel)
            Next
            Return panels
        End Function

        ''' <summary>The floor panels of the snow melt areas (every one is heated).</summary>
        <Extension()>
        Public Function HeatedPanels(ByVal areas As IEnumerable(Of QuickSnowMeltArea)) As QuickHeatedPanelCollection
            Dim panels As New QuickHeatedPanelCollection
            For Each a In areas
                panels.Add(a.FloorHeatingPanel)
            Next
            Return panels
        End Function

    End Module

End Namespace
