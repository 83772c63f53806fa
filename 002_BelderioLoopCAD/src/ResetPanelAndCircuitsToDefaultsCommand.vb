' Resets panels and circuit tube types to the project defaults for one floorplan structure type,
' which is chosen at construction. It also checks whether anything of that type differs from the
' defaults. In floorplan documents, tube types are reset where the floorplan's default panel is
' the default for the type, and then each radiant area of that type is reset. In QuickDesign
' documents, each quick design panel whose room has the type is reset. Execute wraps all of this
' in one transaction, while DoCustomizationsExist only reads.
Imports Belderio.CAD
Imports Belderio.CAD.Application
Imports Belderio.CAD.Document
Imports Belderio.CAD.Document.DrawingEntities
Imports Belderio.HeatLoss
Imports Belderio.Radiant

Public Class ResetPanelAndCircuitsToDefaultsCommand
    Inherits CommandBase

    Private _structuretype As Belderio.HeatLoss.FloorplanStructureType
    Public Sub New(ByVal construction As FloorplanStructureType)
        _structuretype = construction
    End Sub

    Public Overrides Function CanExecute() As Boolean
        If Not App.AW.CurrentDocument Is Nothing Then
            Return True
        Else
            Return False
        End If
    End Function

    Public Overrides Sub Execute()
        If Not App.AW.CurrentDocument Is Nothing Then
            App.AW.BeginTransaction("Reset Panel Settings")
            Select Case App.AW.CurrentDocument.DocumentType()
                Case Document.DocumentType.Floorplan
                    For Each fpd In App.AW.CurrentDocument.Floorplans
                        ' Tube types are matched on the floorplan's default panel, and panels
                        ' on each area's own panel structure type. The two checks are
                        ' independent, so a floorplan can have its tubes reset but not its
                        ' panels, or the reverse.
                        If fpd.DefaultRadiantPanel Is App.AW.CurrentDocument.RadiantDesignDefaults.GetDefaultPanel(_structuretype) Then
                            ' Update circuits with new tube types.
                            fpd.Circuits.ResetTubeTypes()
                        End If
                        For Each area In fpd.RadiantAreas
                            ' Areas of other structure types are left untouched, even on a
                            ' floorplan whose tube types were just reset.
                            If area.RadiantPanel.StructureType = _structuretype Then
                                area.OpenForWrite()
                                area.RadiantPanel.ResetToDefaults()
                                ' Rooms and snow melt areas also have their quick design multi
                                ' spacing cleared and their circuit layout settings reset. Any
                                ' other kind of area keeps its layout settings and gets only the
                                ' panel reset.
                                If TypeOf area Is Room Then
                                    Dim ra As Room = area
                                    ra.QuickDesignMultiSpacing = Nothing
                                    ra.FloorRadiantPanel.ResetCircuitLayoutSettingsToDefault()
                                End If
                                If TypeOf area Is Document.DrawingEntities.SnowMeltArea Then
                                    Dim sma As Document.DrawingEntities.SnowMeltArea = CType(area, SnowMeltArea)
                                    sma.QuickDesignMultiSpacing = Nothing
                                    sma.ResetCircuitLayoutSettingsToDefault()
                                End If

                            End If
                        Next
                    Next
                Case Document.DocumentType.Heatloss
                Case Document.DocumentType.QuickDesign
                    ' Quick design panels are matched on their room's structure type. Each
                    ' matching panel is reset and also loses its tube type ID and its multi
                    ' spacing.
                    For Each qhp In App.AW.CurrentDocument.AllQuickDesignPanels
                        If qhp.Room.StructureType = _structuretype Then
                            qhp.ResetPanelToDefault()
                            qhp.TubeTypeID = String.Empty
                            qhp.MultiSpacing = Nothing
                        End If
                    Next
            End Select
            App.AW.CommitTransaction()
        End If
    End Sub

    Public Overrides ReadOnly Property Text As String
        Get
            Return "Reset Existing Panels"
        End Get
    End Property

    Public Overrides ReadOnly Property ToolTipText As String
        Get
            Return "Resets existing panels to the default settings."
        End Get
    End Property

    Public Shared Function DoCustomizationsExist(ByVal construnction As FloorplanStructureType) As Boolean
        If Not App.AW.CurrentDocument Is Nothing Then
            Dim panel As Radiant.RadiantPanel = App.AW.CurrentDocument.RadiantDesignDefaults.GetDefaultPanel(construnction)
            Select Case App.AW.CurrentDocument.DocumentType
                Case Document.DocumentType.Floorplan
                    For Each fpd In App.AW.CurrentDocument.Floorplans
                        If fpd.DefaultRadiantPanel Is panel Then
                            ' More than one distinct tube type among the circuits counts as a
                            ' customisation. Circuits that all use one tube type pass, while two
                            ' types return True. The tube type itself is not compared with the
                            ' panel's here.
                            If fpd.Circuits.UniqueTubeTypes().Count > 1 Then Return True
                        End If
                        For Each area In fpd.RadiantAreas
                            If area.RadiantPanel.StructureType = construnction Then
                                ' For each area of the type, the panel structure, the spacing and,
                                ' in radiant quick design documents, the tube type ID are compared
                                ' with the default panel. Any mismatch returns True at once.
                                If Not area.RadiantPanel.RadiantPanel.PanelStructure.IsEqualTo(panel.PanelStructure) Then Return True
                                If Not area.LayoutSettings.Spacing = panel.DefaultSpacing Then Return True
                                If App.AW.CurrentDocument.RadiantQuickDesign Then
                                    ' The area is read through IQuickDrawingDesignPanelInfo to
                                    ' reach its tube type ID.
                                    Dim c As Document.IQuickDrawingDesignPanelInfo = area
                                    If Not c.TubeTypeID = panel.TubeTypeID Then Return True
                                End If

                            End If
                        Next
                    Next
                    Return False
                ' Every document type that is not a floorplan, including Heatloss, is checked
                ' through the quick design panels.
                Case Else
                    For Each qhp In App.AW.CurrentDocument.AllQuickDesignPanels
                        If qhp.Room.StructureType = construnction Then
                            ' VB's Or evaluates both sides, so the structure comparison runs even
                            ' when the tube type IDs already differ.
                            If Not qhp.TubeTypeID = panel.TubeTypeID Or Not qhp.RadiantPanel.PanelStructure.IsEqualTo(panel.PanelStructure) Then Return True
                        End If
                    Next
                    Return False
            End Select
        Else
            Return False
        End If
    End Function
End Class
