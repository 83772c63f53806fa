' Resets the supply/return settings on every manifold of the current document, and checks whether
' any manifold still differs from a given set of defaults. Execute does all its edits inside one
' application transaction. For a Design document it walks each floorplan's manifolds and opens
' each one for write. For a QuickDesign document it edits the manifolds held in the document's
' quick design settings. DoCustomizationsExist reads the same two manifold sets without changing
' them and stops at the first manifold that differs.
Imports System.Collections.ObjectModel
Imports Belderio.CAD
Imports Belderio.CAD.Document.SupplyReturn
Imports Belderio.CAD.Application
Imports Belderio.Radiant
Imports Belderio.Radiant.GenericMaterials.SupplyReturn
Imports Belderio.Radiant.SupplyReturn
Imports Belderio.CAD.Document.DrawingEntities
Imports Belderio.Radiant.GenericMaterials

''' <summary>
''' Resets supply/return settings for the drawing and/or project to their default values
''' </summary>
Public Class ResetSupplyReturnCommand
    Inherits CommandBase


    ''' <summary>
    ''' Executes this command
    ''' </summary>
    Public Overrides Sub Execute()

        ' Step 1: Code to reset supply return elems

        If App.AW.CurrentDocument IsNot Nothing Then
            ' The transaction is begun and committed inside the same document check, so the begin
            ' is only reached when a document exists, and it is paired with the commit at the end
            ' of the block.
            App.AW.BeginTransaction("Reset S/R Settings")

            If App.AW.CurrentDocument.DocumentType = Document.DocumentType.Design
                For Each fdr In App.AW.CurrentDocument.Floorplans
                    For Each manifold In fdr.Manifolds
                        With manifold
                            ' Design manifolds are opened for write before their properties
                            ' change; the QuickDesign branch below sets properties without this
                            ' call.
                            .OpenForWrite()
                            .SupplyReturnInfo.IsAutoSized = True

                            ' An empty TubeTypeID makes DoCustomizationsExist skip both its
                            ' tube-family check and its fitting check for this manifold, because
                            ' tubeType stays Nothing.
                            .SupplyReturnInfo.TubeTypeID = String.Empty 'Legacy reset
                            .SupplyReturnInfo.FittingSelectionInfo.SetToTrackDefaults() 'Legacy reset
                        End With
                    Next
                Next
            Else If App.AW.CurrentDocument.DocumentType = Document.DocumentType.QuickDesign Then
                For Each manifold In App.AW.CurrentDocument.QuickDesignSettings.Manifolds
                    With manifold
                        .SupplyReturnInfo.IsAutoSized = True

                        .SupplyReturnInfo.TubeTypeID = String.Empty 'Legacy reset
                        .SupplyReturnInfo.FittingSelectionInfo.SetToTrackDefaults() 'Legacy reset
                    End With
                Next

            End If

            ' Reached for any document type; if the type matched neither branch, the transaction
            ' is committed with no changes made.
            App.AW.CommitTransaction()
        End If
    End Sub


    ''' <summary>
    ''' Returns True at the first manifold whose stored tube family or fitting family differs from
    ''' supplyReturnDefaults. Returns False when there is no current document, the type is neither
    ''' Design nor QuickDesign, or no manifold differs.
    ''' </summary>
    Public Shared Function DoCustomizationsExist(ByVal supplyReturnDefaults As SupplyReturnDefaults) As Boolean

        Dim tubeType As TubeType = Nothing


        If App.AW.CurrentDocument IsNot Nothing Then
            If App.AW.CurrentDocument.DocumentType = Document.DocumentType.Design Then
                For Each fdr In App.AW.CurrentDocument.Floorplans
                    For Each manifold In fdr.Manifolds
                        ' Cleared for each manifold so that a tube type resolved for an earlier
                        ' manifold is never used in this manifold's fitting check.
                        tubeType = Nothing
                        If manifold.SupplyReturnInfo.TubeTypeID <> String.Empty Then
                            tubeType = LoopCADAddOnBase.RadiantProvider.SupplyReturnTubeTypesAll.Item(manifold.SupplyReturnInfo.TubeTypeID)

                            ' For example, if a manifold's stored tube type belongs to a family
                            ' other than SRTubeFamilyID, the search ends here with True.
                            If tubeType.TubeTypeFamily.ID <> supplyReturnDefaults.SRTubeFamilyID Then
                                Return True
                            End If
                        End If

                        ' The fitting check needs three things: the provider reports supply/return
                        ' fittings, the manifold has a stored fitting family, and a tube type was
                        ' resolved above.
                        If LoopCADAddOnBase.RadiantProvider.ComponentsData.HasSupplyReturnFittings Then
                            If manifold.SupplyReturnInfo.FittingSelectionInfo.FittingFamilyID <> String.Empty AndAlso tubeType IsNot Nothing Then
                                ' The preferred fitting family comes from the defaults, keyed by
                                ' the fitting group of the tube's family. It is passed in together
                                ' with the manifold settings and the OEM project settings.
                                Dim fittings As Collection(Of IFittingSelection) = LoopCADAddOnBase.RadiantProvider.GetSRFittingsSelections(manifold.ManifoldSettings, tubeType,
                                                                                                                                           supplyReturnDefaults.SRFittingFamilyPrefs.Item(tubeType.TubeTypeFamily.FittingGroup.ID).FittingFamilyID,
                                                                                                                                           App.AW.CurrentDocument.RadiantDesignDefaults.OEMProjectSettings)

                                ' When selections are available, the manifold counts as customized
                                ' only if its stored fitting family differs from the preferred
                                ' family for its group.
                                If fittings.Count > 0 Then
                                    If supplyReturnDefaults.SRFittingFamilyPrefs.Item(tubeType.TubeTypeFamily.FittingGroup.ID).FittingFamilyID <> manifold.SupplyReturnInfo.FittingSelectionInfo.FittingFamilyID Then
                                        Return True
                                    End If
                                Else
                                    ' When no selections are available, a stored fitting family
                                    ' set by the user counts as a customization. Otherwise,
                                    ' Continue For moves on to the next manifold.
                                    If manifold.SupplyReturnInfo.FittingSelectionInfo.IsUSerSelection Then
                                        Return True
                                    Else
                                        Continue For
                                    End If
                                End If
                            End If
                        End If
                    Next
                Next
            Else If App.AW.CurrentDocument.DocumentType = Document.DocumentType.QuickDesign Then
                ' This branch uses the same checks as the Design branch, applied to the quick
                ' design manifolds; the fitting lookup receives manifold.Settings rather than
                ' ManifoldSettings.
                For Each manifold In App.AW.CurrentDocument.QuickDesignSettings.Manifolds
                    tubeType = Nothing
                    If manifold.SupplyReturnInfo.TubeTypeID <> String.Empty Then
                        tubeType = LoopCADAddOnBase.RadiantProvider.SupplyReturnTubeTypesAll.Item(manifold.SupplyReturnInfo.TubeTypeID)

                        If tubeType.TubeTypeFamily.ID <> supplyReturnDefaults.SRTubeFamilyID Then
                            Return True
                        End If
                    End If

                    If LoopCADAddOnBase.RadiantProvider.ComponentsData.HasSupplyReturnFittings Then
                        If manifold.SupplyReturnInfo.FittingSelectionInfo.FittingFamilyID <> String.Empty AndAlso tubeType IsNot Nothing Then
                            Dim fittings As Collection(Of IFittingSelection) = LoopCADAddOnBase.RadiantProvider.GetSRFittingsSelections(manifold.Settings, tubeType,
                                                                                                                                        supplyReturnDefaults.SRFittingFamilyPrefs.Item(tubeType.TubeTypeFamily.FittingGroup.ID).FittingFamilyID,
                                                                                                                                        App.AW.CurrentDocument.RadiantDesignDefaults.OEMProjectSettings)

                            If fittings.Count > 0 Then
                                If supplyReturnDefaults.SRFittingFamilyPrefs.Item(tubeType.TubeTypeFamily.FittingGroup.ID).FittingFamilyID <> manifold.SupplyReturnInfo.FittingSelectionInfo.FittingFamilyID Then
                                    Return True
                                End If
                            Else
                                If manifold.SupplyReturnInfo.FittingSelectionInfo.IsUSerSelection Then
                                    Return True
                                Else
                                    Continue For
                                End If
                            End If
                        End If
                    End If
                Next
            End If
        End If

        ' Reached only after every manifold in scope passed both checks, or when no manifold was
        ' examined.
        Return False

    End Function


    ''' <summary>
    ''' The text description of this command
    ''' </summary>
    ''' <value>The text.</value>
    Public Overrides ReadOnly Property Text() As String
        Get
            ' This string is the command's display name.
            Return "Reset Supply/Return Settings"
        End Get
    End Property
End Class
