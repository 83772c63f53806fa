' Checks each primary heating area of a circuit against its panel structure's attachment method,
' and warns when that method cannot take the circuit's tube type. Areas whose attachment method is
' not in the provider's list are skipped. A key built from the circuit and the structure keeps the
' same pairing from being reported twice.
Option Strict Off
Option Explicit On
Imports Belderio.CAD.Document
Imports Belderio.CAD.Document.DrawingEntities
Imports Belderio.CAD.Document.DesignValidation
Imports Belderio.LoopCAD.DesignValidation.DesignErrors
Imports Belderio.Radiant

Namespace DesignValidation.DesignRules
    Public Class CircuitTubeAttachmentCompatabilityRule

        Public Overridable Function Validate(circuit As Circuit) As DesignErrorCollection

            Dim errors As New DesignErrorCollection

            ' The tube type is looked up once and reused for every area, since all areas of one
            ' circuit share its TubeTypeID.
            Dim tubing As TubeType = LoopCADAddOnBase.RadiantProvider.SafeGetTubeType(circuit.TubeTypeID)

            For Each spArea In circuit.TubingAreas
                If spArea.IsPrimaryHeatingArea Then
                    If Not LoopCADAddOnBase.RadiantProvider.AttachmentMethods.Contains(spArea.RadiantArea.RadiantPanel.RadiantPanel.PanelStructure.AttachmentMethod) Then Continue For
                    Dim attachemnt = LoopCADAddOnBase.RadiantProvider.AttachmentMethods(spArea.RadiantArea.RadiantPanel.RadiantPanel.PanelStructure.AttachmentMethod)
                    If Not attachemnt.IsCompatibleTubeType(tubing) Then
                        'Create key so don't repeat error. No way to know use of same panel type in different rooms so have it in this way
                        Dim key As String = circuit.ID.ToString() & ";" & spArea.RadiantArea.RadiantPanel.RadiantPanel.PanelStructure.Name
                        ' Example: circuit 7 crossing two rooms that use a structure with the same
                        ' name builds the same key both times, so only the first area adds a
                        ' warning.
                        If Not errors.Contains(key) Then
                            Dim cpError As New CircuitTubeAttachmentCompatabilityWarning(Me, circuit, tubing, spArea.RadiantArea.RadiantPanel.RadiantPanel.PanelStructure)
                            Dim es As DesignError = cpError
                            es.Key = key
                            errors.Add(es)
                        End If
                    End If
                End If
            Next

            Return errors
        End Function
    End Class

End Namespace
