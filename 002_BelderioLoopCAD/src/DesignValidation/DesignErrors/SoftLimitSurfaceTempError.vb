' Defines the warning for a room whose floor radiant panel heating surface temperature exceeds its
' target. The description uses one of two surface temperature templates, chosen by how close the
' two values are. The error marker is placed at the centre of the room's label.
Namespace DesignValidation.DesignErrors
    Public Class SoftLimitSurfaceTempError
        Inherits CAD.Document.DesignValidation.DesignError
        Private highSurfaceTempRule As DesignRules.HighSurfaceTempRule

        Public Sub New(Rule As DesignRules.HighSurfaceTempRule, LCRoom As CAD.Document.DrawingEntities.Room)
            MyBase.New(LCRoom)
            highSurfaceTempRule = Rule
            m_ErrorHelpContextID = 0
            m_Severity = Library.ErrorSeverity.Error_Warning
            m_Name = "Recommended Surface Temperature Exceeded"
            ' When the two values are within 1 °F, both use the Small template. For example,
            ' actual 85.6 °F against target 85 °F takes this branch, while 87 °F against 85 °F
            ' takes the other.
            If LCRoom.FloorRadiantPanel.Heating_ActualSurfaceTemp.ApproxEqualTo(LCRoom.FloorRadiantPanel.Heating_TargetSurfaceTemp, 1, Units.UnitTemperatureDiff.Fahernheit) Then
                m_Description = "The surface temperature of " & LoopCADAddOnBase.MeasureInputTemplates.SurfaceTemperatureTemplateSmall.ValueUnitsText(LCRoom.FloorRadiantPanel.Heating_ActualSurfaceTemp) & " for room " & LCRoom.Name & " exceeds the recommended surface temperature of " & LoopCADAddOnBase.MeasureInputTemplates.SurfaceTemperatureTemplateSmall.ValueUnitsText(LCRoom.FloorRadiantPanel.Heating_TargetSurfaceTemp) & "."
            Else
                m_Description = "The surface temperature of " & LoopCADAddOnBase.MeasureInputTemplates.SurfaceTemperatureTemplate.ValueUnitsText(LCRoom.FloorRadiantPanel.Heating_ActualSurfaceTemp) & " for room " & LCRoom.Name & " exceeds the recommended surface temperature of " & LoopCADAddOnBase.MeasureInputTemplates.SurfaceTemperatureTemplate.ValueUnitsText(LCRoom.FloorRadiantPanel.Heating_TargetSurfaceTemp) & "."
            End If

            ' The marker position comes from the label's bounding rectangle, so the room must have
            ' a label.
            Dim labelBounds As System.Drawing.RectangleF = LCRoom.Label.BoundingRectangle
            ' The centre is the origin plus half the size; a label at (10, 20) sized 40 by 10
            ' gives (30, 25).
            Dim center As New CAD.Geometry.PointG(labelBounds.X + labelBounds.Width / 2, labelBounds.Y + labelBounds.Height / 2)
            MyBase.Location = center
        End Sub

        ''' <summary>
        ''' No solutions are offered; an empty collection is returned.
        ''' </summary>
        Public Overrides Function GetSolutions() As CAD.Document.DesignValidation.DesignSolutionCollection
            Dim sc As New CAD.Document.DesignValidation.DesignSolutionCollection
            Return sc
        End Function
    End Class

End Namespace
