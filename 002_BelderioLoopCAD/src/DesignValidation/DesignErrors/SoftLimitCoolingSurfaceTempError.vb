' Reports, as a warning tied to the room, a room whose average radiant cooling surface temperature
' has fallen below its minimum allowed value. The error is placed at the room label's centre.
Imports Belderio.CAD.Document
Imports Belderio.CAD.Document.DrawingEntities
Imports Belderio.CAD.Document.DesignValidation
Imports Belderio.CAD.Geometry
Imports Belderio.LoopCAD.DesignValidation.DesignRules
Imports Belderio.Radiant.Construction.Roofs

Namespace DesignValidation.DesignErrors

    Public Class SoftLimitCoolingSurfaceTempError

        Inherits DesignError
        Private m_LowCoolingSurfaceTempRule As LowCoolingSurfaceTempRule

        Public Sub New(ByVal Rule As LowCoolingSurfaceTempRule, ByVal LCRoom As Room)
            ' The room goes to the base constructor; it must have a floor radiant panel and a
            ' label, since both are read below.
            MyBase.New(LCRoom)
            Me.m_LowCoolingSurfaceTempRule = Rule
            Me.m_ErrorHelpContextID = 0
            Me.m_Severity = Library.ErrorSeverity.Warning
            Me.m_Name = "Recommended cooling Surface Temperature Exceeded"
            ' When the average and minimum surface temperatures are within 1 °F of each other,
            ' both are formatted with the Small template; otherwise the regular template is used.
            If (LCRoom.FloorRadiantPanel.Cooling_AverageSurfaceTemp.ApproxEqualTo(LCRoom.FloorRadiantPanel.Cooling_MinSurfaceTemp, 1, Units.UnitTemperatureDiff.Fahernheit)) Then
                Me.m_Description = "The average cooling surface temperature of " & LoopCADAddOnBase.MeasureInputTemplates.SurfaceTemperatureTemplateSmall.ValueUnitsText(LCRoom.FloorRadiantPanel.Cooling_AverageSurfaceTemp) & " for room " & LCRoom.Name & " is below the minimum allowed surface temperature of " & LoopCADAddOnBase.MeasureInputTemplates.SurfaceTemperatureTemplateSmall.ValueUnitsText(LCRoom.FloorRadiantPanel.Cooling_MinSurfaceTemp) & "."
            Else
                Me.m_Description = "The average cooling surface temperature of " & LoopCADAddOnBase.MeasureInputTemplates.SurfaceTemperatureTemplate.ValueUnitsText(LCRoom.FloorRadiantPanel.Cooling_AverageSurfaceTemp) & " for room " & LCRoom.Name & " is below the minimum allowed surface temperature of " & LoopCADAddOnBase.MeasureInputTemplates.SurfaceTemperatureTemplate.ValueUnitsText(LCRoom.FloorRadiantPanel.Cooling_MinSurfaceTemp) & "."
            End If
            ' The location is the centre of the room label's bounding rectangle. For example,
            ' X=10, Y=20, Width=40 and Height=10 gives the point (30, 25).
            Dim r As RectangleF = LCRoom.Label.BoundingRectangle
            Dim loc As New PointG(r.X + r.Width / 2, r.Y + r.Height / 2)
            Location = loc
        End Sub

        ''' <summary>
        ''' Returns a new empty collection, so no solutions are offered.
        ''' </summary>
        Public Overrides Function [GetSolutions]() As DesignSolutionCollection

            Dim solutions As New DesignSolutionCollection

            Return solutions

        End Function

    End Class

End Namespace
