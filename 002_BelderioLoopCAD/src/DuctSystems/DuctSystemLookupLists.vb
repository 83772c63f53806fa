' Supplies the option lists that the duct-system combo boxes bind to. The floorplan lists are
' built from the document floorplan collection given to the constructor. Without that collection,
' both floorplan methods return Nothing rather than an empty collection. The secondary list starts
' with the shared none entry and leaves out the floorplan whose ID is passed in. The other lists
' come from enum conversions, from fixed R-value and CFM values held here, or from static lists on
' the duct leakage and attic construction types.
Imports Belderio.LoopCAD.Layout
Imports Belderio.CAD.Document
Imports Belderio.HeatLoss.ManualJ
Imports Belderio.EnumHelper
Imports Belderio.Units
Imports Belderio.Units.Templates
Imports Belderio.HeatLoss.ManualJ.DuctLoads

Namespace DuctSystems
Public Class DuctSystemLookupLists

    'Lists for combo boxes in the app should be listed here
    Dim documentFloorplanCollection As DocumentFloorplanCollection = Nothing

    ''' <summary>
    ''' Target return flows are stored as CFM measures. GetTargetReturnCFMs converts each one back
    ''' to CFM as a whole number, giving 200, 400 and 1000 in that order.
    ''' </summary>
    Dim targetReturn_CFM_Summer_Low As Measure(Of UnitVolumetricFlowRate) = 200 * UnitVolumetricFlowRate.CFM
    Dim targetReturn_CFM_Summer_Medium As Measure(Of UnitVolumetricFlowRate) = 400 * UnitVolumetricFlowRate.CFM
    Dim targetReturn_CFM_Summer_High As Measure(Of UnitVolumetricFlowRate) = 1000 * UnitVolumetricFlowRate.CFM


    ''' <summary>
    ''' Offered duct insulation R-values, in display order. Each entry becomes one item in
    ''' GetDuctInsulations, so adding a number here adds a choice.
    ''' </summary>
    Private _constructedDuctInsulationList As Double() = {2.0, 4.0, 6.0, 8.0}

    ''' <summary>
    ''' Leaves the floorplan collection as Nothing, so GetPrimaryFloorplans and
    ''' GetSecondaryFloorplans both return Nothing for an instance made this way.
    ''' </summary>
    Public Sub New()
        'Do nothing
    End Sub

    Public Sub New(ByVal floorplans As DocumentFloorplanCollection)
        Me.documentFloorplanCollection = floorplans
    End Sub

    ''' <summary>
    ''' Wraps every floorplan in a reference, in collection order. An empty collection yields an
    ''' empty list, not Nothing.
    ''' </summary>
    Public Function GetPrimaryFloorplans() As MJFloorplanReferenceCollection

        Dim FloorplanRefs As MJFloorplanReferenceCollection = Nothing

        If (documentFloorplanCollection IsNot Nothing) Then
            FloorplanRefs = New MJFloorplanReferenceCollection
            For Each FPD As FloorplanDrawing In documentFloorplanCollection
                Dim AddedFloorplanRef As MJFloorplanReference = New MJFloorplanReference(FPD)
                FloorplanRefs.Add(AddedFloorplanRef)
            Next
        End If
        Return FloorplanRefs

    End Function

    ''' <summary>
    ''' This is the default property, so an instance can be indexed directly with a floorplan ID to
    ''' get every other floorplan, headed by the none choice.
    ''' </summary>
    Default Public ReadOnly Property GetSecondaryFloorplans(omitFloorplanID As Guid) As MJFloorplanReferenceCollection
        Get

            Dim FloorplanRefs As MJFloorplanReferenceCollection = Nothing

            If (documentFloorplanCollection IsNot Nothing) Then
                FloorplanRefs = New MJFloorplanReferenceCollection
                ' The none entry is added first, so it is the top choice. It is added even when no
                ' other floorplan remains.
                FloorplanRefs.Add(DuctSystems.DUMMY_NONE_FLOORPLAN)
                For Each FPD As FloorplanDrawing In documentFloorplanCollection
                    ' Only the floorplan whose ID matches is skipped, and all others follow in
                    ' collection order.
                    If FPD.ID <> omitFloorplanID Then
                        Dim AddedFloorplanRef As MJFloorplanReference = New MJFloorplanReference(FPD)
                        FloorplanRefs.Add(AddedFloorplanRef)
                    End If
                Next
            End If

            Return FloorplanRefs

        End Get
    End Property

    Public Function GetScenarios() As ArrayList
        Return (EnumHelper.EnumHelper.EnumToList(GetType(JFloorplanScenario)))
    End Function

    Public Function GetAtticDuctLocations() As ArrayList
        Return (EnumHelper.EnumHelper.EnumToList(GetType(DuctLocation)))
    End Function

    ''' <summary>
    ''' Creates a list of Duct Insulation Values
    ''' </summary>
    ''' <param name="unitTemplate">The current UI-Units for display</param>
    Public Function GetDuctInsulations(ByVal unitTemplate As Templates.UnitTemplates) As List(Of DuctInsulationListItem)

        Dim InsulationList As New List(Of DuctInsulationListItem)

        For Each rValue As Double In _constructedDuctInsulationList
            ' Multiplying by UnitRValue.R turns the plain number into an R-value measure. For
            ' example, 4.0 becomes an R-4 measure, and the item formats it with the given
            ' template.
            Dim item As DuctInsulationListItem = New DuctInsulationListItem(rValue * UnitRValue.R, unitTemplate)
            InsulationList.Add(item)
        Next

        Return InsulationList
    End Function

    ''' <summary>
    ''' Returns a list of all Duct Leakage Options
    ''' </summary>

    Public Function GetDuctLeakages() As List(Of JDuctLeakage)
        Return JDuctLeakage.LeakageCollection()
    End Function

    Public Function GetVentConfigurations() As ArrayList
        Return (EnumHelper.EnumHelper.EnumToList(GetType(VentConfiguration)))
    End Function


    ''' <summary>
    ''' Returns a List of all Attic or Roof systems depending  on the construction type
    ''' </summary>
    Public Function GetAtticOrRoofConstructions(construction As DuctLocation) As List(Of JDuctAtticConstruction)

        Dim AtticRoofList As List(Of JDuctAtticConstruction) = Nothing

        ' Only Attic and OnRoof have construction lists. Any other location returns Nothing, so
        ' callers must handle a null list.
        If (construction = DuctLocation.Attic) Then
            AtticRoofList = Me.GetAtticConstructions()
        ElseIf (construction = DuctLocation.OnRoof) Then
            AtticRoofList = Me.GetOnRoofConstructions()
        End If

        Return AtticRoofList

    End Function

    ''' <summary>
    ''' Returns a list of all Attic Duct Construction options
    ''' </summary>

    Public Function GetAtticConstructions() As List(Of JDuctAtticConstruction)

        Return JDuctAtticConstructions.AtticDuctConstructionList

    End Function

    ''' <summary>
    ''' Returns a list of all On-Roof Duct construciton options
    ''' </summary>

    Public Function GetOnRoofConstructions() As List(Of JDuctAtticConstruction)

        Return JDuctAtticConstructions.DuctOnRoofConstructionList

    End Function

    ''' <summary>
    ''' Returns a List of the target return CFM values
    ''' </summary>
    Public Function GetTargetReturnCFMs() As List(Of Integer)

        Dim TargetReturnCFMs As New List(Of Integer)

        With TargetReturnCFMs
            ' CType to Integer rounds the converted value. The stored values are whole CFM, so the
            ' results are exact.
            .Add(CType(targetReturn_CFM_Summer_Low.ConvertTo(UnitVolumetricFlowRate.CFM), Integer))
            .Add(CType(targetReturn_CFM_Summer_Medium.ConvertTo(UnitVolumetricFlowRate.CFM), Integer))
            .Add(CType(targetReturn_CFM_Summer_High.ConvertTo(UnitVolumetricFlowRate.CFM), Integer))
        End With

        Return TargetReturnCFMs

    End Function

    ''' <summary>
    ''' Returns a list of Supply Outlet Positions
    ''' </summary>

    Public Function GetSupplyOutletPositions() As ArrayList

        Return (EnumHelper.EnumHelper.EnumToList(GetType(SupplyVentLocation)))

    End Function


    ''' <summary>
    ''' Returns a list of Return Grille Positions
    ''' </summary>

    Public Function GetReturnGrillePositions() As ArrayList

        Return (EnumHelper.EnumHelper.EnumToList(GetType(ReturnVentLocation)))

    End Function

End Class
End Namespace
