' Builds a legacy heating system summary report and the row objects it displays. The report entry
' is offered only while a debugger is attached, and only for heat-loss design documents that are
' not snow-melt projects. When created, it runs the radiant calculation if the design is invalid,
' then assembles the report's disclaimer and note texts. CircuitSummary captures values either for
' one circuit or aggregated over a circuit collection for a totals row, and CircuitSummaryView
' formats those values into display strings. ConstructionCodeItemCollection gives each distinct
' building construction a short code and exposes its type, name, source and R-value text.
Imports System.Collections.ObjectModel
Imports Belderio.CAD
Imports Belderio.CAD.Application
Imports Belderio.CAD.Document
Imports Belderio.CAD.Document.DrawingEntities
Imports Belderio.HeatLoss
Imports Belderio.LoopCAD.Commercial
Imports Belderio.Radiant
Imports Belderio.Units

''' <summary>
''' Report used by R&D, and engineering to evaluate Heating System Designs
'''
''' Creation Date:9/19/2019, Copy was done on 11/25/2020 to add snow melt handling
''' </summary>
Public Class SpreadsheetHeatingSystemSummaryReportItem
    Implements IReport

#Region "Properties"

    ''' <summary>
    ''' Report category under which this entry is grouped.
    ''' </summary>
    Private ReadOnly Property Category As String Implements IReport.Category
        Get
            Return "Radiant Heating"
        End Get
    End Property


    ''' <summary>
    ''' Each read builds a new report for the current document, so its disclaimer and warning texts
    ''' reflect the document's settings at that moment.
    ''' </summary>
    Private ReadOnly Property CreateReport As DataDynamics.ActiveReports.ActiveReport Implements IReport.CreateReport
        Get

            'Initialize Radiant Calculations, this is to make sure that report message about short circuits is showing.
            If Not App.AW.CurrentDocument.RadiantHeatingSystem.IsRadiantDesignValid Then
                ' The full calculation runs before the report is constructed, so the report sees
                ' up-to-date circuit results.
                LoopCADAddOnBase.RadiantCalculations.FullCalculation()
            End If

            Dim oRep As New SpreadsheetHeatingSystemSummaryReport(Global.Belderio.CAD.Application.App.AW.CurrentDocument)
            oRep.PageSettings.Orientation = DataDynamics.ActiveReports.Document.PageOrientation.Portrait
            ' The report is named after this entry's display name.
            oRep.Name = Name

            'Temporary allow printing if they have a copy of acrobat distiller to convert from Trial mode print-out to PDF
            oRep.ShowWhenInTrialMode = False

            'fix for Idevice trial banner
            oRep.ShowWhenInTrialMode = False


            ' The document-specific disclaimer is read twice, once to test and once to assign.
            ' This first step uses plain assignment, while the later steps append, so the pieces
            ' appear in this order: document disclaimer, report disclaimer, then the commercial
            ' load message. Each piece is followed by a blank line.
            If LoopCADAddOnBase.Instance().Disclaimer(App.AW.CurrentDocument) <> String.Empty Then
                oRep.Disclaimer = LoopCADAddOnBase.Instance().Disclaimer(App.AW.CurrentDocument) & vbNewLine & vbNewLine
            End If

            ' The add-on's general report disclaimer is appended only when it is non-empty.
            If LoopCADAddOnBase.Instance.ReportDisclaimer <> String.Empty Then
                oRep.Disclaimer &= LoopCADAddOnBase.Instance().ReportDisclaimer & vbNewLine & vbNewLine
            End If

            'This is a commercial Project and they are not manual override. This disclaimer is not shown for Residential Loads
            If App.AW.CurrentDocument.DesignSettings.IsCommercialMode And Not App.AW.CurrentDocument.DesignSettings.IsManualHeatloss Then
                oRep.Disclaimer &= ResidentialCommercialConverter.ResidentialHeatLossReportMessage & vbNewLine & vbNewLine
            End If

            ' The general disclaimer comes from the project resources and is kept separate from
            ' the composed Disclaimer text.
            oRep.GeneralDisclaimer = My.Resources.BelderioDisclaimer
            ' The add-on supplies custom notes, given this report entry and the current document.
            oRep.WarningText = LoopCADAddOnBase.Instance().CustomReportNotes(Me, App.AW.CurrentDocument)

            Return oRep

        End Get
    End Property

    ''' <summary>
    ''' The result is True only if all of these hold: a debugger is attached, a document is open,
    ''' the project is not snow melt and the document type is heat-loss design. In VB, Not binds
    ''' tighter than And, so the test reads (not snow melt) And (is heat-loss design).
    ''' </summary>
    Private ReadOnly Property Enabled As String Implements IReport.Enabled
        Get
            If System.Diagnostics.Debugger.IsAttached Then
                If App.AW.CurrentDocument IsNot Nothing Then
                    Return Not App.AW.CurrentDocument.RadiantDesignDefaults.IsSnowMeltProject And App.AW.CurrentDocument.DocumentType = Document.DocumentType.HeatLossDesign
                Else
                    Return False
                End If
            Else
                'Hide this report in Alpha or at Customer Machines
                Return False
            End If
        End Get
    End Property

    ''' <summary>
    ''' Fixed identifier string for this report entry.
    ''' </summary>
    Private ReadOnly Property ID As String Implements IReport.ID
        Get
            Return "ID_SSHeatingSystemSummaryLegacy"
        End Get
    End Property

    ''' <summary>
    ''' Also used as the report's Name in CreateReport.
    ''' </summary>
    Private ReadOnly Property Name As String Implements IReport.Name
        Get
            Return "Heating System Summary(Legacy)"
        End Get
    End Property

    ''' <summary>
    ''' Returning Nothing means the entry supplies no options control.
    ''' </summary>
    Private ReadOnly Property OptionsControl As IReportOptionControl Implements IReport.OptionsControl
        Get
            Return Nothing
        End Get
    End Property

    ''' <summary>
    ''' Description text is identical to the display name.
    ''' </summary>
    Private ReadOnly Property Description As String Implements IReport.Description
        Get
            Return "Heating System Summary(Legacy)"
        End Get
    End Property


#End Region


End Class

''' <summary>
''' Holds the values for one row of the circuit table. A row covers either a single circuit or a
''' total over a collection of circuits. Both constructors go through UpdateSummary, so summed
''' quantities are computed the same way for both kinds of row.
''' </summary>
Public Class CircuitSummary

#Region "Fields"

    ''' <summary>
    ''' Single-circuit row. The circuit is wrapped in a one-element collection, so the collection
    ''' totals in UpdateSummary give this circuit's own values, and the count of 1 lets the
    ''' temperature drop be recorded.
    ''' </summary>
    Public Sub New(ByVal circuit As Circuit)
        Dim circuits As New CircuitsCollection() From {circuit}

        m_circuitNumber = circuit.FullNumber
        m_servedRooms = circuit.RoomsServed
        m_averageSpacing = circuit.AverageSpacing
        ' The spacing label prefers the displayed design spacings joined by "/". For example, with
        ' design spacings that render as 6 and 12, the label reads "6/12". If neither design
        ' spacing is set, or spacing display is off, the label falls back to the average spacing
        ' text.
        m_spacing = String.Empty
        If circuit.ShowSpacing Then
            If circuit.DisplayDesignSpacing1 IsNot Nothing Then
                m_spacing = LoopCADAddOnBase.MeasureInputTemplates.GenericCircuitSpacingTemplate.ValueText(circuit.DisplayDesignSpacing1)
            End If
            If circuit.DisplayDesignSpacing2 IsNot Nothing Then
                If m_spacing <> String.Empty Then
                    m_spacing &= "/"
                End If
                m_spacing &= LoopCADAddOnBase.MeasureInputTemplates.GenericCircuitSpacingTemplate.ValueText(circuit.DisplayDesignSpacing2)
            End If
            If m_spacing = String.Empty Then m_spacing = LoopCADAddOnBase.MeasureInputTemplates.GenericCircuitSpacingTemplate.ValueText(circuit.AverageSpacing)
        Else
            m_spacing = LoopCADAddOnBase.MeasureInputTemplates.GenericCircuitSpacingTemplate.ValueText(circuit.AverageSpacing)
        End If
        m_tubeType = circuit.TubeTypeID
        m_hasActuator = circuit.HasActuator


        ' For a single circuit, HasActuatorText shows Yes/No whenever HasActuator carries a value,
        ' so this count appears only when it does not.
        m_NumActuators = 1

        'for better feedback
        m_ServerdRoomsText = circuit.RoomsServed.Names

        m_valveSetting = circuit.ValveSetting
        ' Highlighting is tied to the circuit using design-delta-T mode. FullTempDropText then
        ' adds the computed drop next to the design value.
        m_isHighLighted = circuit.DeltaTMode = CircuitDeltaTMode.DesignDeltaT
        UpdateSummary(circuits)
        m_designTemp = circuit.Heating_DesignDeltaT
    End Sub

    ''' <summary>
    ''' Totals row over many circuits. Per-circuit fields (number, spacing, tube, actuator flag) are
    ''' blanked, and the actuator column shows the collection's total actuator count instead.
    ''' m_designTemp stays Nothing, so FullTempDropText falls back to TemperatureDrop.
    ''' </summary>
    Public Sub New(ByVal circuits As CircuitsCollection)
        m_circuitNumber = Nothing
        m_servedRooms = New RadiantAreaCollection
        m_averageSpacing = Nothing
        m_spacing = ""
        m_tubeType = String.Empty
        m_hasActuator = Nothing
        m_NumActuators = circuits.TotalNumberOfActuators

        'Let's make sure that combo rooms names are not shown - they are not valid for Total entry.
        m_ServerdRoomsText = String.Empty
        ' The empty string, rather than Nothing, makes CircuitNumberText render this row as
        ' "Total".
        m_circuitNumber = ""
        UpdateSummary(circuits)
    End Sub

    ''' <summary>
    ''' Lengths, area, flow, radiant output and load are taken as collection totals, while head loss
    ''' takes the maximum over the circuits. The temperature drop is kept only when the collection
    ''' holds exactly one circuit; for larger collections it is set to Nothing.
    ''' </summary>
    Private Sub UpdateSummary(ByVal circuitsCollection As CircuitsCollection)
        Me.m_length = circuitsCollection.TotalLength
        Me.m_lengthInPanel = circuitsCollection.TotalLengthInPanel
        Me.m_areaCovered = circuitsCollection.TotalAreaCovered
        Me.m_flowrate = circuitsCollection.TotalFlow
        Me.m_headloss = circuitsCollection.MaxHeadloss
        If circuitsCollection.Count = 1 Then
            Me.m_deltaT = circuitsCollection.MaxDeltaT
        Else
            Me.m_deltaT = Nothing
        End If
        Me.m_roomAveragedHeatLoss = circuitsCollection.TotalRadiantOuputAtPeak
        Me.m_TotalLoad = circuitsCollection.TotalLoad
    End Sub

#End Region

#Region "Properties"

    Public ReadOnly Property CircuitNumber As String
        Get
            Return m_circuitNumber
        End Get
    End Property

    Public ReadOnly Property ServedRooms As RadiantAreaCollection
        Get
            Return m_servedRooms
        End Get
    End Property

    Public ReadOnly Property TotalLength As Measure(Of UnitLength)
        Get
            Return m_length
        End Get
    End Property

    Public ReadOnly Property LengthInPanel As Measure(Of UnitLength)
        Get
            Return m_lengthInPanel
        End Get
    End Property

    Public ReadOnly Property AverageSpacing As Measure(Of UnitLength)
        Get
            Return m_averageSpacing
        End Get
    End Property

    Public ReadOnly Property AreaCovered As Measure(Of UnitArea)
        Get
            Return m_areaCovered
        End Get
    End Property

    Public ReadOnly Property SpacingLabel As String
        Get
            Return m_spacing
        End Get
    End Property

    Public ReadOnly Property Tubing As String
        Get
            Return m_tubeType
        End Get
    End Property

    Public ReadOnly Property Flowrate As Measure(Of UnitVolumetricFlowRate)
        Get
            Return m_flowrate
        End Get
    End Property

    Public ReadOnly Property HeadLoss As Measure(Of UnitPressure)
        Get
            Return m_headloss
        End Get
    End Property

    Public ReadOnly Property TemperatureDrop As Measure(Of UnitTemperatureDiff)
        Get
            Return m_deltaT
        End Get
    End Property

    ''' <summary>
    ''' Formats the temperature drop column. If a design delta-T is set, it is shown on its own, or
    ''' followed by the computed drop in parentheses when the row is highlighted. For example,
    ''' design 20 and computed 18 give "20 (18)" in the template's units. Without a design value,
    ''' only the computed drop is shown.
    ''' </summary>
    Public ReadOnly Property FullTempDropText As String
        Get
            If m_designTemp IsNot Nothing Then
                If m_isHighLighted Then
                    Return LoopCADAddOnBase.MeasureInputTemplates.DesignDeltaTUnitTemplate.ValueText(m_designTemp) & " (" &
                    LoopCADAddOnBase.MeasureInputTemplates.DesignDeltaTUnitTemplate.ValueText(TemperatureDrop) & ")"
                Else
                    Return LoopCADAddOnBase.MeasureInputTemplates.DesignDeltaTUnitTemplate.ValueText(m_designTemp)
                End If
            Else
                Return LoopCADAddOnBase.MeasureInputTemplates.DesignDeltaTUnitTemplate.ValueText(TemperatureDrop)
            End If
        End Get
    End Property

    Public ReadOnly Property RadiantOutput As Measure(Of UnitPower)
        Get
            Return m_roomAveragedHeatLoss
        End Get
    End Property

    Public ReadOnly Property TotalLoad As Measure(Of UnitPower)
        Get
            Return m_TotalLoad
        End Get
    End Property

    Public ReadOnly Property HasActuator As System.Nullable(Of Boolean)
        Get
            Return m_hasActuator
        End Get
    End Property

    Public ReadOnly Property ValveSetting As String
        Get
            Return m_valveSetting
        End Get
    End Property

#End Region

#Region "Fields"

    ''' <summary>
    ''' Measure fields that start at zero meters or zero flow are overwritten by UpdateSummary in
    ''' both constructors. Average spacing is set to Nothing for totals rows.
    ''' </summary>
    Private m_circuitNumber As String
    Private m_servedRooms As RadiantAreaCollection
    Private m_length As Measure(Of UnitLength) = 0 * UnitLength.Meters
    Private m_lengthInPanel As Measure(Of UnitLength) = 0 * UnitLength.Meters
    Private m_averageSpacing As Measure(Of UnitLength) = 0 * UnitLength.Meters
    Private m_areaCovered As Measure(Of UnitArea) = 0 * UnitArea.Meters2
    Private m_spacing As String
    Private m_tubeType As String = String.Empty
    Private m_flowrate As Measure(Of UnitVolumetricFlowRate) = 0 * UnitVolumetricFlowRate.GallonsUS_Per_Minute
    Private m_headloss As Measure(Of UnitPressure)
    Private m_deltaT As Measure(Of UnitTemperatureDiff)
    Private m_designTemp As Measure(Of UnitTemperatureDiff)
    Private m_roomAveragedHeatLoss As Measure(Of UnitPower)
    Private m_TotalLoad As Measure(Of UnitPower)
    Private m_hasActuator As Boolean?
    ''' <summary>
    ''' Protected so CircuitSummaryView can render the served-rooms text and the actuator count.
    ''' </summary>
    Protected m_ServerdRoomsText As String = String.Empty
    Protected m_NumActuators As Integer = 0
    Private m_valveSetting As String = String.Empty
    Private m_isHighLighted As Boolean = False

#End Region

End Class

''' <summary>
''' Adds display strings to CircuitSummary for report binding. Each measure is formatted through the
''' add-on's measure templates.
''' </summary>
Public Class CircuitSummaryView
    Inherits CircuitSummary

    Public Sub New(ByVal circuitForSummary As Circuit)
        MyBase.New(circuitForSummary)
    End Sub

    Public Sub New(ByVal circuits As CircuitsCollection)
        MyBase.New(circuits)
    End Sub



#Region "Fields"

    ''' <summary>
    ''' The templates are captured once per instance, when the field initializers run after the base
    ''' constructor.
    ''' </summary>
    Private m_lengthTemplate As MeasureInputTemplate(Of UnitLength) = LoopCADAddOnBase.MeasureInputTemplates.CircuitLengthTemplate
    Private m_spacingTemplate As MeasureInputTemplate(Of UnitLength) = LoopCADAddOnBase.MeasureInputTemplates.GenericCircuitSpacingTemplate
    Private m_areaTemplate As MeasureInputTemplate(Of UnitArea) = LoopCADAddOnBase.MeasureInputTemplates.RoomAreaInputTemplate
    Private m_flowTemplate As MeasureInputTemplate(Of UnitVolumetricFlowRate) = LoopCADAddOnBase.MeasureInputTemplates.CircuitFlowTemplate
    Private m_headlossTemplate As MeasureInputTemplate(Of UnitPressure) = LoopCADAddOnBase.MeasureInputTemplates.PressureTemplate
    Private m_tempDropTemplate As MeasureInputTemplate(Of UnitTemperatureDiff) = LoopCADAddOnBase.MeasureInputTemplates.DesignDeltaTUnitTemplate
    Private m_heatLoadTemplate As MeasureInputTemplate(Of UnitPower) = LoopCADAddOnBase.MeasureInputTemplates.HeatLossTemplate

#End Region

#Region "Properties"

    Public ReadOnly Property CircuitLengthTemplate As MeasureInputTemplate(Of UnitLength)
        Get
            Return m_lengthTemplate
        End Get
    End Property

    Public ReadOnly Property SpacingTemplate As MeasureInputTemplate(Of UnitLength)
        Get
            Return m_spacingTemplate
        End Get
    End Property

    Public ReadOnly Property AreaTemplate As MeasureInputTemplate(Of UnitArea)
        Get
            Return m_areaTemplate
        End Get
    End Property

    Public ReadOnly Property FlowrateTemplate As MeasureInputTemplate(Of UnitVolumetricFlowRate)
        Get
            Return m_flowTemplate
        End Get
    End Property

    Public ReadOnly Property HeadlossTemplate As MeasureInputTemplate(Of UnitPressure)
        Get
            Return m_headlossTemplate
        End Get
    End Property

    Public ReadOnly Property TemperatureDropTemplate As MeasureInputTemplate(Of UnitTemperatureDiff)
        Get
            Return m_tempDropTemplate
        End Get
    End Property

    Public ReadOnly Property HeatLoadTemplate As MeasureInputTemplate(Of UnitPower)
        Get
            Return m_heatLoadTemplate
        End Get
    End Property

    ''' <summary>
    ''' A totals row has an empty circuit number and is labelled "Total". In VB, a Nothing string
    ''' also compares equal to String.Empty, so it gets the same label.
    ''' </summary>
    Public ReadOnly Property CircuitNumberText As String
        Get
            If CircuitNumber <> String.Empty Then
                Return CircuitNumber.ToString
            Else
                Return "Total"
            End If
        End Get
    End Property

    ''' <summary>
    ''' A dash stands in for an empty served-rooms text. This includes every totals row, because the
    ''' totals constructor blanks that text.
    ''' </summary>
    Public ReadOnly Property ServedRoomsText As String
        Get
            If String.IsNullOrEmpty(m_ServerdRoomsText) Then

                Return "-"
            Else
                Return m_ServerdRoomsText
            End If
        End Get
    End Property

    ''' <summary>
    ''' The stored tube type ID is resolved against the provider's tube types. An empty ID (as on
    ''' totals rows) gives "-", and an ID not found among the tube types gives "N/A".
    ''' </summary>
    Public ReadOnly Property TubingText As String
        Get
            If Not String.IsNullOrEmpty(Me.Tubing) Then
                If LoopCADAddOnBase.RadiantProvider.TubeTypes.Contains(Me.Tubing) Then
                    Return LoopCADAddOnBase.RadiantProvider.TubeTypes(Me.Tubing).Text
                Else
                    Return "N/A"
                End If
            Else
                Return "-"
            End If
        End Get
    End Property

    Public ReadOnly Property TotalLengthText As String
        Get
            Return m_lengthTemplate.ValueText(TotalLength)
        End Get
    End Property

    Public ReadOnly Property LengthInPanelText As String
        Get
            Return m_lengthTemplate.ValueText(LengthInPanel)
        End Get
    End Property

    Public ReadOnly Property AverageSpacingText As String
        Get
            Return m_spacingTemplate.ValueText(AverageSpacing)
        End Get
    End Property

    Public ReadOnly Property AreaCoveredText As String
        Get
            Return m_areaTemplate.ValueText(AreaCovered)
        End Get
    End Property

    Public ReadOnly Property FlowrateText As String
        Get
            Return m_flowTemplate.ValueText(Flowrate)
        End Get
    End Property

    Public ReadOnly Property HeadLossText As String
        Get
            Return m_headlossTemplate.ValueText(HeadLoss)
        End Get
    End Property

    Public ReadOnly Property TemperatureDropText As String
        Get
            Return m_tempDropTemplate.ValueText(TemperatureDrop)
        End Get
    End Property

    Public ReadOnly Property RadiantOutputText As String
        Get
            Return m_heatLoadTemplate.ValueText(RadiantOutput)
        End Get
    End Property

    Public ReadOnly Property TotalLoadText As String
        Get
            Return Me.m_heatLoadTemplate.ValueText(Me.TotalLoad)
        End Get
    End Property

    ''' <summary>
    ''' A row whose HasActuator carries a value shows Yes or No. Otherwise the actuator count is
    ''' shown, which on totals rows is the collection's total.
    ''' </summary>
    Public ReadOnly Property HasActuatorText As String
        Get
            If Me.HasActuator.HasValue Then
                If Me.HasActuator Then
                    Return "Yes"
                Else
                    Return "No"
                End If
            Else
                Return m_NumActuators.ToString
            End If

        End Get
    End Property

#End Region

End Class

''' <summary>
''' Read-only list of building constructions, each paired with a generated code. Membership and
''' lookup compare constructions with IsEqualTo rather than by reference.
''' </summary>
Public Class ConstructionCodeItemCollection
    Inherits ReadOnlyCollection(Of ConstructionCodeItemCollection.ConstructionCodeItem)

    ''' <summary>
    ''' Codes are numbered in input order, and only constructions not already present get a code.
    ''' For example, inputs A, B, A2, C, where A2 IsEqualTo A, yield C1 for A, C2 for B and C3 for
    ''' C. Contains checks the items added so far, which is what skips the duplicates.
    ''' </summary>
    Public Sub New(ByVal constructions As Belderio.HeatLoss.IBuildingConstructionCollection)
        MyBase.New(New List(Of ConstructionCodeItem))
        Dim num As Integer = 0
        Dim code As String = "a"
        For Each construction In constructions
            If Not Me.Contains(construction) Then
                num += 1
                code = "C" & num.ToString
                Dim codeItem As New ConstructionCodeItem(code, construction)
                MyBase.Items.Add(codeItem)
            End If
        Next
    End Sub

    ''' <summary>
    ''' Empty collection, filled through the protected Items list, as ExcludeCSAFoundations does.
    ''' </summary>
    Public Sub New()
        MyBase.New(New List(Of ConstructionCodeItem))
    End Sub

    ''' <summary>
    ''' Returns a copy without the CSA basement and CSA slab adapters. Codes are copied unchanged
    ''' rather than renumbered, so removing the C2 item leaves C1 and C3.
    ''' </summary>
    Public Function ExcludeCSAFoundations() As ConstructionCodeItemCollection
        Dim newItems As New ConstructionCodeItemCollection
        For Each codeItem In Me
            If Not TypeOf codeItem.Construction Is CSABasementConstructionAdapter And Not TypeOf codeItem.Construction Is CSASlabConstructionAdapter Then
                newItems.Items.Add(New ConstructionCodeItem(codeItem.ConstructionCode, codeItem.Construction))
            End If
        Next
        Return newItems
    End Function

    ''' <summary>
    ''' Linear search by IsEqualTo that returns Nothing when no match exists. Because it is declared
    ''' Shadows, accessing Item through this type hides the base class's integer indexer.
    ''' </summary>
    Default Public Shadows ReadOnly Property Item(ByVal construction As Belderio.HeatLoss.IBuildingConstruction) As ConstructionCodeItem
        Get
            For Each codeItem In Me
                If codeItem.Construction.IsEqualTo(construction) Then
                    Return codeItem
                End If
            Next
            Return Nothing
        End Get
    End Property

    ''' <summary>
    ''' Same equality rule as the construction indexer, so the two always agree about membership.
    ''' </summary>
    Public Function Contains(ByVal construction As Belderio.HeatLoss.IBuildingConstruction) As Boolean
        For Each codeItem In Me
            If codeItem.Construction.IsEqualTo(construction) Then
                Return True
            End If
        Next
        Return False
    End Function

    ''' <summary>
    ''' Pairs one construction with its code and derives the report's display columns from the
    ''' construction's concrete type.
    ''' </summary>
    Public Class ConstructionCodeItem

        Public Sub New(ByVal constructionCode As String, ByVal construction As Belderio.HeatLoss.IBuildingConstruction)
            m_constructionCode = constructionCode
            m_construction = construction
        End Sub

        Public ReadOnly Property ConstructionCode As String
            Get
                Return m_constructionCode
            End Get
        End Property

        Public ReadOnly Property ComponentType As String
            Get
                Return m_construction.StructureTypeText
            End Get
        End Property

        ''' <summary>
        ''' A Nothing name compares equal to String.Empty in VB, so it comes back as an empty string
        ''' rather than Nothing.
        ''' </summary>
        Public ReadOnly Property Description As String
            Get
                If m_construction.Name = String.Empty Then
                    Return String.Empty
                Else
                    Return m_construction.Name
                End If
            End Get
        End Property

        ''' <summary>
        ''' Adapter and construction types report their own source. Radiant panel structures, and
        ''' any type not matched here, are labelled "User Specified".
        ''' </summary>
        Public ReadOnly Property Source As String
            Get
                If TypeOf m_construction Is BuildingConstruction Then
                    Dim buildingConstruction = DirectCast(m_construction, BuildingConstruction)
                    Return buildingConstruction.Source
                ElseIf TypeOf m_construction Is BasementConstructionAdapter Then
                    Dim basement As BasementConstructionAdapter = DirectCast(m_construction, BasementConstructionAdapter)
                    Return basement.Source
                ElseIf TypeOf m_construction Is SlabConstructionAdapter Then
                    Dim slab As SlabConstructionAdapter = DirectCast(m_construction, SlabConstructionAdapter)
                    Return slab.Source

                ElseIf TypeOf m_construction Is RadiantPanelStructure Then

                    Return "User Specified"
                ElseIf TypeOf m_construction Is CSABasementConstructionAdapter Then
                    Dim csaBasement As CSABasementConstructionAdapter = DirectCast(m_construction, CSABasementConstructionAdapter)
                    Return csaBasement.Source
                ElseIf TypeOf m_construction Is CSASlabConstructionAdapter Then
                    Dim csaSlab As CSASlabConstructionAdapter = DirectCast(m_construction, CSASlabConstructionAdapter)
                    Return csaSlab.Source
                Else
                    'Below-Grade Structures - Wall or Floor, Slab Floor, Masonry walls due to being above grade.
                    Return "User Specified"
                End If

            End Get
        End Property

        ''' <summary>
        ''' Formats insulation values through the insulation template. Basements list both floor and
        ''' wall values and slabs give one value. A panel shows its primary insulation layer, or
        ''' nothing when it has none. The CSA adapters build their own text from a template that
        ''' accepts zero plus an exposed-length template, and other types return an empty string.
        ''' </summary>
        Public ReadOnly Property RV As String
            Get
                If TypeOf m_construction Is BuildingConstruction Then
                    Dim buildingConstruction = DirectCast(m_construction, BuildingConstruction)
                    Return LoopCADAddOnBase.MeasureInputTemplates.InsulationInputTemplate.ValueText(buildingConstruction.Rv)
                ElseIf TypeOf m_construction Is BasementConstructionAdapter Then
                    Dim basement As BasementConstructionAdapter = DirectCast(m_construction, BasementConstructionAdapter)
                    Return LoopCADAddOnBase.MeasureInputTemplates.InsulationInputTemplate.ValueText(basement.FloorInsulationRv) &
                           " (floor insulation), " &
                           LoopCADAddOnBase.MeasureInputTemplates.InsulationInputTemplate.ValueText(basement.WallInsulationRv) &
                           " (wall insulation)"
                ElseIf TypeOf m_construction Is SlabConstructionAdapter Then
                    Dim slab As SlabConstructionAdapter = DirectCast(m_construction, SlabConstructionAdapter)
                    Return LoopCADAddOnBase.MeasureInputTemplates.InsulationInputTemplate.ValueText(slab.InsulationRv) &
                           " (insulation)"
                ElseIf TypeOf m_construction Is RadiantPanelStructure Then
                    Dim panel As RadiantPanelStructure = DirectCast(m_construction, RadiantPanelStructure)
                    If panel.PrimaryInsulationLayer IsNot Nothing Then
                        Return LoopCADAddOnBase.MeasureInputTemplates.InsulationInputTemplate.ValueText(panel.PrimaryInsulationLayer.Rv) &
                    " (panel Insulation)"
                    Else
                        Return String.Empty
                    End If
                ElseIf TypeOf m_construction Is CSABasementConstructionAdapter Then
                    Dim csaBasement As CSABasementConstructionAdapter = DirectCast(m_construction, CSABasementConstructionAdapter)
                    Return csaBasement.Options(App.AW.MeasureInputTemplates.InsulationInputTemplateAllowZero, App.AW.MeasureInputTemplates.ExposedLengthInputTemplate)
                ElseIf TypeOf m_construction Is CSASlabConstructionAdapter Then
                    Dim csaSlab As CSASlabConstructionAdapter = DirectCast(m_construction, CSASlabConstructionAdapter)
                    Return csaSlab.Options(App.AW.MeasureInputTemplates.InsulationInputTemplateAllowZero, App.AW.MeasureInputTemplates.ExposedLengthInputTemplate)
                Else
                    'Below-Grade Structures - Wall or Floor
                    Return String.Empty
                End If
            End Get
        End Property

        Public ReadOnly Property Construction As Belderio.HeatLoss.IBuildingConstruction
            Get
                Return m_construction
            End Get
        End Property

        Private m_constructionCode As String = String.Empty
        Private m_construction As Belderio.HeatLoss.IBuildingConstruction

    End Class

End Class
