' Drives the duct system wizard's visibility rules and supplies shared duct system helpers.
' Turning on an encapsulated attic on the active duct system locks the primary and secondary area
' boxes and hides the crawlspace, basement and slab rows. The crawlspace warning is then
' recomputed, and a separate check decides whether the scenario table appears. The checkbox
' handler writes the auto-calculate setting straight to the active duct system unless
' _preventEvents is set. A module builds unique default system names and maps attic construction
' codes to a duct location, and a keyed collection indexes floorplan references by Guid.
Imports System.Collections.ObjectModel
Imports DevComponents.DotNetBar
Imports Belderio.CAD.Document
Imports Belderio.CAD.Viewer
Imports Belderio.HeatLoss.Manual_Calculations
Imports Belderio.HeatLoss.ManualJ
Imports Belderio.HeatLoss.ManualJ.DuctLoads
Imports Belderio.LoopCAD.DuctSystems
Imports Belderio.LoopCAD.DuctSystems.Calculations
Imports Belderio.LoopCAD.EvenSplitColumn
Imports MJFloorplan = Belderio.LoopCAD.DuctSystems.MJFloorplanReference

Namespace DuctSystems

    Partial Class DuctSystemWizard
        Inherits System.Windows.Forms.Form

        ''' <summary>
        ''' While True, the duct area checkbox handler returns at once and leaves the active duct
        ''' system unchanged.
        ''' </summary>
        Private _preventEvents As Boolean

        ''' <summary>
        ''' These labels' visibility follows the encapsulated attic flag, and for ScenarioLabel also
        ''' the secondary floorplan check.
        ''' </summary>
        Friend WithEvents ScenarioLabel As LabelX
        Friend WithEvents OpenCrawlspaceLabel As LabelX
        Friend WithEvents ClosedCrawlspaceLabel As LabelX
        Friend WithEvents SupplyUnderSlabLabel As LabelX


#Region "METHODS - UPDATE CONTROL VALUES"

        ''' <summary>
        ''' Reads the flag fresh from ActiveDuctSystem, so calling this after the flag changes
        ''' brings these controls back in step.
        ''' </summary>
        Private Sub UpdateEncapsulatedAtticControls()

            Dim encapsulatedAtticEnabled As Boolean = Me.ActiveDuctSystem.EncapsulatedAttic

            'ATTIC OPTION
            Me.EncapsulationNoteLocationLabel.Visible = encapsulatedAtticEnabled

            ' With an encapsulated attic these area boxes are locked against editing, while the
            ' crawlspace, basement and slab boxes below are hidden outright.
            Me.PrimaryAreaTextBox.Enabled = Not (encapsulatedAtticEnabled)
            Me.SecondaryAreaTextBox.Enabled = Not (encapsulatedAtticEnabled)

            'CRAWLSPACE OPTION
            Me.OpenCrawlspaceLabel.Visible = Not (encapsulatedAtticEnabled)

            Me.OpenCrawlspaceOnGradePrimaryAreaTextBox.Visible = Not (encapsulatedAtticEnabled)
            Me.OpenCrawlspaceOnGradeSecondaryAreaTextBox.Visible = Not (encapsulatedAtticEnabled)

            Me.ClosedCrawlspaceLabel.Visible = Not (encapsulatedAtticEnabled)

            Me.ClosedCrawlspacePrimaryAreaTextBox.Visible = Not (encapsulatedAtticEnabled)
            Me.ClosedCrawlspaceSecondaryAreaTextBox.Visible = Not (encapsulatedAtticEnabled)

            'BASEMENT OPTION
            Me.BasementLabel.Visible = Not (encapsulatedAtticEnabled)

            Me.BasementPrimaryAreaTextBox.Visible = Not (encapsulatedAtticEnabled)
            Me.BasementSecondaryAreaTextBox.Visible = Not (encapsulatedAtticEnabled)

            'SLAB OPTION
            Me.SupplyUnderSlabLabel.Visible = Not (encapsulatedAtticEnabled)

            Me.SlabPrimaryAreaTextBox.Visible = Not (encapsulatedAtticEnabled)
            Me.SlabSecondaryAreaTextBox.Visible = Not (encapsulatedAtticEnabled)

            ' Called last because the warning also depends on the encapsulated attic flag; with
            ' the flag on, the warning is hidden whatever the crawlspace areas hold.
            UpdateCrawlspaceWarning()

        End Sub

        ''' <summary>
        ''' This proc shows the crawlspace warning when a crawlspace on grade area is entered and the attic is not encapsulated
        ''' </summary>
        Private Sub UpdateCrawlspaceWarning()
            'get crawlspace on grade selection
            Dim anyCrawlspaceOnGradeSelected As Boolean = Me.OpenCrawlspaceOnGradePrimaryAreaTextBox.Value > 0 Or Me.OpenCrawlspaceOnGradeSecondaryAreaTextBox.Value > 0
            ' Only the open crawlspace on grade boxes are checked; closed crawlspace areas never
            ' raise this warning.
            Dim encapsulatedAtticEnabled As Boolean = Me.ActiveDuctSystem.EncapsulatedAttic
            ' Shown only when the primary or secondary crawlspace on grade area is above zero and the attic is not
            ' encapsulated.
            Me.CrawlspaceWarningReadOut.Visible = anyCrawlspaceOnGradeSelected And Not (encapsulatedAtticEnabled)
        End Sub

        ''' <summary>
        ''' The scenario table and label appear only when a secondary floorplan is set and the attic
        ''' is not encapsulated; if either test fails, both are hidden.
        ''' </summary>
        Private Sub UpdateScenarioControls()

            Dim secondFloorplanValid As Boolean = True
            If Me.ActiveDuctSystem.SecondaryFloorplan.Floorplan Is Nothing Then secondFloorplanValid = False

            Dim encapsulatedAtticEnabled As Boolean = Me.ActiveDuctSystem.EncapsulatedAttic
            If encapsulatedAtticEnabled Then secondFloorplanValid = False

            Me.ScenarioTable.Visible = secondFloorplanValid
            Me.ScenarioLabel.Visible = secondFloorplanValid

        End Sub

        ''' <summary>
        ''' Turns automatic calculation of areas on or off
        ''' </summary>
        Private Sub CalculateDuctsOnlyCheckBox_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs)

            If _preventEvents Then Exit Sub

            ' Copies the checkbox state to AutoCalculateDuctAreas and then refreshes the dependent
            ' controls.
            If Me.CalculateDuctAreasCheckBox.Checked Then
                Me.ActiveDuctSystem.AutoCalculateDuctAreas = True
            Else
                Me.ActiveDuctSystem.AutoCalculateDuctAreas = False
            End If

            UpdateCalculateDuctAreasControls()

        End Sub

#End Region

    End Class

    Module DuctSystems

        ''' <summary>
        ''' Created once when the module is first used, this floorplan reference wraps Nothing and
        ''' is shared by every caller.
        ''' </summary>
        Public ReadOnly Property DUMMY_NONE_FLOORPLAN As New MJFloorplan(Nothing)
        ''' <summary>
        ''' Creates a name for a duct system adding a code such as "System 4"
        ''' </summary>
        Public Function GetUniqueDuctSystemName(ductSystems As MJDuctSystemsCollection) As String

            'changed to align with the defaults when creating a new heating or cooling system
            Dim defaultNameAttempt As String = JDuctLossSettings.Defaults.SystemName
            ' Worked example: with three systems, numbering starts at 3 and the loop first tries
            ' the default name plus " 4". If a system already has that name it tries " 5", and so
            ' on until no existing name matches.
            Dim newName As String = defaultNameAttempt
            Dim newNumber As Integer = ductSystems.Count
            Dim isAvailableName As Boolean = False

            While Not isAvailableName

                If ductSystems.Count > 0 Then
                    newNumber = newNumber + 1
                    newName = defaultNameAttempt & " " & newNumber.ToString

                    isAvailableName = True

                    For Each system As MJDuctSystem In ductSystems
                        If system.Name = newName Then
                            isAvailableName = False
                            Exit For
                        End If
                    Next

                Else
                    ' With no systems, the first candidate, suffix " 1", is accepted without any
                    ' comparison.
                    newName = defaultNameAttempt & " " & (newNumber + 1).ToString
                    isAvailableName = True
                End If

            End While

            Return newName

        End Function

        ''' <summary>
        ''' Returns OnRoof when the construction's code matches an on-roof lookup entry, otherwise
        ''' Attic. Codes found in neither list also give Attic.
        ''' </summary>
        Public Function ConvertToDuctLocationFromAtticConstruction(atticConstruction As JDuctAtticConstruction) As DuctLocation

            Dim location As DuctLocation = DuctLocation.Attic

            'get lookup list

            Dim lookupLists = New DuctSystemLookupLists

            'get attic constructions
            For Each atticCon In lookupLists.GetAtticConstructions
                If atticCon.Code = atticConstruction.Code Then location = DuctLocation.Attic
            Next

            If location = DuctLocation.Attic Then
                'get rooftop constructions
                For Each atticCon In lookupLists.GetOnRoofConstructions
                    If atticCon.Code = atticConstruction.Code Then location = DuctLocation.OnRoof
                Next
            End If

            Return location

        End Function

    End Module

    Public Class MJFloorplanReferenceCollection
        Inherits KeyedCollection(Of Guid, MJFloorplan)

        ''' <summary>
        ''' Keys each item by its ID, so items can be fetched by Guid and adding a second item with
        ''' an existing ID throws.
        ''' </summary>
        Protected Overrides Function GetKeyForItem(item As MJFloorplan) As Guid
            Return item.ID
        End Function

    End Class

End Namespace
