' Checks tube placement in radiant cooling rooms with two tests per tubing area. The first is the
' tube's clearance from the bottom of the tubing layer; the second is that clearance divided by
' the layer material's conductivity. The conductivity test runs only for areas that pass the
' clearance test. Two flags cap the result at one clearance error and one conductivity error per
' room, whichever areas trigger them.
Imports System.Linq
Imports Belderio.CAD.Document.DesignValidation
Imports Belderio.CAD.Document.DrawingEntities
Imports Belderio.CAD.Document

Namespace DesignValidation.DesignRules
    Public Class ISO11855TubeDepthRule

        ''' <summary>
        ''' m_MinTubeDepth is both the 0.01 m clearance minimum and the lower bound for the
        ''' depth-to-conductivity ratio.
        ''' </summary>
        Private Const m_MinTubeDepth As Double = 0.01
        Private Const m_MaxTubeDepth As Double = 0.0792
        Private Const m_MaxTubeDepthHiConductivitySlab As Double = 0.173

        Public Overridable Function Validate(LCRoom As Room) As DesignErrorCollection
            Dim ec As New DesignErrorCollection
            If LCRoom.IsRadiantCooling = False Then Return ec

            Dim PanelStructure As Radiant.RadiantPanelStructure = LCRoom.RadiantPanel.RadiantPanel.PanelStructure
            ' These flags keep each kind of error to at most one per room.
            Dim MinTubeDepth As Boolean = False
            Dim MaxTubeDepth As Boolean = False
            For Each ta As RadiantTubingArea In LCRoom.RadiantPanel.TubingAreas
                Dim t As Radiant.TubeType = LoopCADAddOnBase.RadiantProvider.SafeGetTubeType(ta.Circuit.TubeTypeID)
                ' Clearance is the layer's TubeDepth minus half the tube's outside diameter; 0.04
                ' m minus half of 16 mm gives 0.032 m.
                Dim TDepthFromBottom As Units.Measure(Of Units.UnitLength) = PanelStructure.TubingLayer.TubeDepth - t.SizeOD / 2

                If TDepthFromBottom < m_MinTubeDepth * Units.UnitLength.Meters Then  'spec is conditional if tubing is less than x distance from bottom. 
                    If MinTubeDepth = False Then
                        Dim x As New DesignErrors.ISO11855TubeDepthError(Me, LCRoom)
                        x.HaltDesign = True
                        ec.Add(x)
                        MinTubeDepth = True
                    End If
                Else
                    If MaxTubeDepth = False Then
                        ' Metres divided by conductivity in W/(m·K). For example, 0.032 m over 1.2
                        ' gives about 0.027, which is inside 0.01–0.0792; over 0.3 it gives about
                        ' 0.107, which is a warning.
                        Dim z As Double = TDepthFromBottom.ConvertTo(Units.UnitLength.Meters) / PanelStructure.TubingLayer.Material.Conductivity.ConvertTo(Units.UnitThermalConductivity.k_SI)
                        If z < m_MinTubeDepth Then
                            Dim a As New DesignErrors.ISO11855TubeDepthVsSlabConductivityError_Shallow(Me, LCRoom, Library.ErrorSeverity.Error_HardStop)
                            a.HaltDesign = True
                            ec.Add(a)
                            MaxTubeDepth = True
                        ElseIf z > m_MaxTubeDepth Then
                            ' Above twice the maximum (0.1584) the error becomes a hard stop;
                            ' 0.032 over 0.15 gives about 0.213.
                            Dim Severity As Library.ErrorSeverity = If(z > 2 * m_MaxTubeDepth, Library.ErrorSeverity.Error_HardStop, Library.ErrorSeverity.Error_Warning)
                            Dim b As New DesignErrors.ISO11855TubeDepthVsSlabConductivityError_Deep(Me, LCRoom, Severity)
                            b.HaltDesign = (Severity = Library.ErrorSeverity.Error_HardStop)
                            ec.Add(b)
                            MaxTubeDepth = True
                        End If
                    End If
                End If
            Next
            Return ec
        End Function

    End Class

End Namespace
