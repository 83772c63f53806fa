' Defines developer test commands that exercise the radiant calculations and product data, plus
' three design-error types raised by cooling and flow rules. The test commands read the shared
' LoopCADAddOnBase.RadiantProvider and RadiantCalculations and build tables of computed values.
' They show the results in a dialog, a message box, the clipboard or an HTML form. Each error
' class only fills the protected fields of DesignErrorSimpleTextSolution in its constructor and
' keeps the rule that created it.
Imports Belderio.CAD.Document.DesignValidation
Imports Belderio.LoopCAD.LoopLayout
Imports Belderio.CAD.Viewer
Imports Belderio.CAD.Document
Imports Belderio.CAD.Application
Imports Belderio.CAD
Imports Belderio.Heatloss
Imports Belderio.Heatloss.UI
Imports Belderio.Library
Imports Belderio.Quotation.Extensions
Imports Belderio.StockCutting
Imports Belderio.CAD.Document.DrawingEntities
Imports Belderio.Units
Imports Belderio.Radiant

Public Class TestPanelTempsCommand
    Inherits Belderio.CAD.Application.CommandBase

    Public Overrides Sub Execute()
        Dim dia As New PanelCalcTestDialog
        ' Init receives the radiant provider before Show, so the dialog has its data when it first
        ' appears. Show is modeless, so Execute returns right away.
        dia.Init(LoopCADAddOnBase.RadiantProvider)
        dia.Show()
    End Sub

    Public Overrides ReadOnly Property Text() As String
        Get
            Return "Test Panel Temperatures"
        End Get
    End Property
End Class
Public Class TestShowProductPicturesPath
    Implements ICommand

    ''' <summary>
    ''' Always enabled, with no open document needed.
    ''' </summary>
    Public Function CanExecute() As Boolean Implements ICommand.CanExecute
        Return True
    End Function

    Public Sub Execute() Implements ICommand.Execute
        ' Nothing is shown when no radiant provider is loaded. An exception from the provider, its
        ' component data or its media provider is caught by the bare Catch and replaced with a
        ' generic failure message.
        Try
            If LoopCADAddOnBase.RadiantProvider IsNot Nothing Then
                MessageBox.Show(LoopCADAddOnBase.RadiantProvider.ComponentsData.MediaProvider().GetPicPath(), "Show Picture Path", MessageBoxButtons.OK)
            End If
        Catch
            MessageBox.Show("Command Failed!", "Show Picture Path", MessageBoxButtons.OK)
        End Try


    End Sub

    Private ReadOnly Property LargeImage As System.Drawing.Image Implements ICommand.LargeImage
        Get
            Return Nothing
        End Get
    End Property

    Private ReadOnly Property Shortcut As DevComponents.DotNetBar.eShortcut Implements ICommand.Shortcut
        Get
            Return Nothing
        End Get
    End Property

    Private ReadOnly Property SmallImage As System.Drawing.Image Implements ICommand.SmallImage
        Get
            Return Nothing
        End Get
    End Property

    Private ReadOnly Property Text() As String Implements ICommand.Text
        Get
            Return "Show Product Pictures Path"
        End Get
    End Property

    Private ReadOnly Property ToolTipText() As String Implements ICommand.ToolTipText
        Get
            Return "Show Product Pictures Path"
        End Get
    End Property

End Class

Public Class TestKHValuesCommand
    Inherits Belderio.CAD.Application.CommandBase

    Public Overrides ReadOnly Property Text() As String
        Get
            Return "Test KH Values"
        End Get
    End Property

    Public Overrides Sub Execute()

        ' Uses the first tube type returned for the 5/8 inch nominal size, so every value in the
        ' table is for that tube.
        Dim objTubeDef As TubeType = LoopCADAddOnBase.RadiantProvider.TubeTypes.QueryBySize(NominalPipeSize.PipeSizes.FiveEighthsInch)(0)

        Dim myResult As String = String.Empty

        ' c is the tube offset in inches. It starts at 1 and grows by 0.5 after each row, and the
        ' loop exits after the row for 8, giving 15 rows.
        Dim c As Double = 1
        While True
            Dim tubeOffset As Measure(Of UnitLength) = c * UnitLength.Inches
            Dim slabThickness As Measure(Of UnitLength) = 8 * UnitLength.Inches
            myResult += tubeOffset.ToString(UnitLength.Inches, "0.0")
            ' Each row gets 13 values, for pitches 6 through 18 inches in 1 inch steps. The slab
            ' is rebuilt for each pitch but depends only on the offset and the fixed 8 inch
            ' thickness.
            For PitchInch = 6 To 18 Step 1
                Dim th As Measure(Of UnitLength) = PitchInch * UnitLength.Inches
                Dim sType As RadiantPanelStructure = MakeSlab(slabThickness, tubeOffset)
                Dim calc As New Belderio.Radiant.ISO11855.FloorCalculations
                ' KH_Cooling receives the slab, the tube definition, the pitch in th and a fixed
                ' 0.5 R-value, and each result is written in USI with three decimals.
                Dim Temps As Measure(Of UnitUValue) = calc.KH_Cooling(sType,
                                                     objTubeDef,
                                                     th,
                                                     (0.5 * UnitRValue.R))

                myResult += vbTab & Temps.ToString(UnitUValue.USI, "0.000")
            Next
            myResult += vbCrLf
            c += 0.5
            If c > 8 Then Exit While
        End While
        ' The table is tab-separated and goes to the clipboard before the message box appears, so
        ' it can be pasted even if the user picks Cancel.
        Clipboard.SetText(myResult)

        ' MsgBox takes the prompt first and the title third, so here the table text is passed
        ' as the prompt.
        MsgBox(myResult, MsgBoxStyle.OkCancel, "result")
    End Sub

    ''' <summary>
    ''' Builds a suspended embedded panel. Its assembly holds a concrete tubing layer, with a fixed
    ''' 150 mm spacing and the thickness and offset taken from the arguments, above a 30 mm
    ''' insulation layer of conductivity 0.04.
    ''' </summary>
    Private Function MakeSlab(slabThickness As Measure(Of UnitLength), tubeOffset As Measure(Of UnitLength)) As Radiant.RadiantPanelStructure
        Dim coolingPanel As New Radiant.RadiantPanelStructure
        Dim PanelAssembly As New Belderio.HeatLoss.BuildingCompositeLayer
        Dim InsulationBelow As New Belderio.HeatLoss.BuildingLayerSimple

        coolingPanel.Category = "Suspended"
        coolingPanel.Name = "Embedded Suspended Slab"
        coolingPanel.Description = "Embedded Suspended Slab"

        coolingPanel.AttachmentMethod = "ID_EMBEDDED"
        coolingPanel.MaxSpacingForWaterTempCalculation = 24 * Belderio.Units.UnitLength.Inches
        coolingPanel.PanelType = RadiantPanelStructure.RadiantPanelType.Suspended

        ' Add suspension cover
        Dim cover As New Belderio.HeatLoss.BuildingLayerSimple("Covering", 25 * Belderio.Units.UnitLength.mm, 0.1 * Belderio.Units.UnitRValue.RSI)

        ' Add the Tubing Layer
        Dim SlabLayer As New Radiant.TubingLayer
        With SlabLayer
            .Name = "Slab"
            .AllowEditThickness = True
            .AllowEditTubeOffset = True
            .AllowEdit = True

            .Spacing = 150 * Belderio.Units.UnitLength.mm

            .Thickness = slabThickness
            .TubeOffset = tubeOffset

            ' With the fromTop mode, the tubeOffset argument is measured from the top of the slab
            ' layer.
            .TubeOffSetMode = Radiant.TubingLayer.avTubeOffsetLocation.fromTop

            ' Create and set the material properties for the tube layer
            .Material = New Belderio.HeatLoss.BuildingMaterial("Lambda=1.44", 1.44 * Belderio.Units.UnitThermalConductivity.k_SI)

            ' Set the graphical properties of the tube layer
            .Color = System.Drawing.Color.Gray
            .TextureName = "CONCRETE"
        End With
        ' Create the Insulation below layer
        InsulationBelow = New Belderio.HeatLoss.BuildingLayerMaterial(New Belderio.HeatLoss.BuildingMaterial("Lambda=0.04", 0.04 * Belderio.Units.UnitThermalConductivity.k_SI), 30 * Belderio.Units.UnitLength.mm)
        ' The user may choose to change the thickness of this layer
        InsulationBelow.AllowEdit = True
        ' Electric element
        Dim ElectricElement As New Belderio.HeatLoss.BuildingLayerMaterial(New Belderio.HeatLoss.BuildingMaterial("Lambda=2.1", 2.1 * Belderio.Units.UnitThermalConductivity.k_SI), 180 * Belderio.Units.UnitLength.mm)
        ' Add all layers to the top level composite layer
        PanelAssembly.Layers.Add(SlabLayer)
        ' The assembly holds the slab layer first and the insulation layer second.
        PanelAssembly.Layers.Add(InsulationBelow)

        ' Set the type of composite assembly
        PanelAssembly.StructureType = Belderio.Heatloss.StructureConstructionTypes.CustomComposite

        ' Assign the assembly to the panel constuction
        coolingPanel.PanelAssembly = PanelAssembly
        Return coolingPanel

    End Function


End Class

''' <summary>
''' Renders an HTML report of manifold body head loss for 1 to 16 circuits. The first table covers
''' each available manifold type at 1 gpm per circuit, and two tables per type follow: head loss and
''' equivalent Cv across several per-circuit flows.
''' </summary>
Public Class TestManifoldHeadlossCommand
    Inherits Belderio.CAD.Application.CommandBase


    Public Overrides Sub Execute()

        Dim result As String = String.Empty


        ' The row arrays run from 0 To 16, so index 0 holds the row label and indexes 1 to 16 hold
        ' the circuit counts.
        Dim manifoldGpmMaxCircuits As Double = 16

        Dim totalReport As New Belderio.Units.ReportGroup

        Dim ringFlowrates As Double() = {0.1, 0.2, 0.5, 1, 2, 5, 10}
        ' Every head loss is computed for water at 70 °F.
        Dim temp As Belderio.Units.Measure(Of Belderio.Units.UnitTemperature) = 70 * Belderio.Units.UnitTemperature.Fahernheit
        Dim pressureReportGroup As New Belderio.Units.ReportTableCollection
        Dim flowReportGroup As New Belderio.Units.ReportTableCollection


        Dim flowPartColumnGpm = 1.0

        ' The header string gives 17 columns: the manifold type name followed by circuit counts 1
        ' to 16.
        Dim margin = New Belderio.Units.ReportTable("Manifold Type,1,2,3,4,5,6,7,8,9,10,11,12,13,14,15,16")

        margin.Title = "Manifold DeltaP (ft water), 1 gpm per circuit"

        For Each item In LoopCADAddOnBase.RadiantProvider.ManifoldTypes

            ' Only available manifold types go into this first table, while the per-type tables
            ' below include every type.
            If item.IsAvailable = True Then

                Dim prevMinPressure As Belderio.Units.Measure(Of Belderio.Units.UnitPressure) = Nothing
                Dim row1(0 To manifoldGpmMaxCircuits) As Object : row1(0) = item.Name
                Dim row2(0 To manifoldGpmMaxCircuits) As Object : row2(0) = flowPartColumnGpm
                ' At 1 gpm per circuit the total flow equals the circuit count; for example, 5
                ' circuits give 5 gpm through the body.
                For i As Double = 1 To manifoldGpmMaxCircuits

                    Dim sectionGPM As Measure(Of UnitVolumetricFlowRate) = flowPartColumnGpm * Belderio.Units.UnitVolumetricFlowRate.GallonsUS_Per_Minute
                    Dim flow As Measure(Of UnitVolumetricFlowRate) = i * sectionGPM
                    Dim minPressure As Belderio.Units.Measure(Of Belderio.Units.UnitPressure) _
                        = LoopCADAddOnBase.RadiantCalculations.CalculateManifoldBodyHeadloss(item.ManifoldSettings, CInt(i), flow, sectionGPM, Radiant.Fluid.Water, temp)
                    row1(CInt(i)) = minPressure.ToString(Belderio.Units.UnitPressure.Ft_Water, "0.00")
                    ' A "**" suffix marks a circuit count whose head loss is lower than the one
                    ' for one fewer circuit. The 1-circuit column has no predecessor, so it is
                    ' never marked.
                    If prevMinPressure IsNot Nothing Then
                        If prevMinPressure > minPressure Then
                            row1(CInt(i)) = row1(CInt(i)) & "**"
                        End If
                    End If
                    prevMinPressure = minPressure
                Next
                margin.AddRow(row1)
            End If
        Next

        ' Sorts rows ascending on column 4, the four-circuit head loss, which is stored as
        ' formatted text.
        margin.SortRows(4, SortAlphaNum.SortOrder.Ascending)
        totalReport.Tables.Add(margin)

        For Each item In LoopCADAddOnBase.RadiantProvider.ManifoldTypes
            result += item.ManifoldSettings.TypeName & vbCrLf

            Dim pressureReport As New Belderio.Units.ReportTable
            Dim flowReport As New Belderio.Units.ReportTable

            flowReport.Header.Add("Flow Per Circ / # Circs")
            For i As Integer = 1 To manifoldGpmMaxCircuits
                flowReport.Header.Add(i.ToString)
            Next
            pressureReport.Header.Add("Flow Per Circ / # Circs")
            For i As Integer = 1 To manifoldGpmMaxCircuits
                pressureReport.Header.Add(i.ToString)
            Next
            ' Each per-type pressure and Cv table gets one row per rate in ringFlowrates, so seven
            ' rows each.
            For Each circuitFlowGpm As Double In ringFlowrates
                Dim row1(0 To manifoldGpmMaxCircuits) As Object : row1(0) = circuitFlowGpm
                Dim row2(0 To manifoldGpmMaxCircuits) As Object : row2(0) = circuitFlowGpm
                For i As Double = 1 To manifoldGpmMaxCircuits

                    Dim sectionGPM As Measure(Of UnitVolumetricFlowRate) = circuitFlowGpm * Belderio.Units.UnitVolumetricFlowRate.GallonsUS_Per_Minute
                    Dim flow As Measure(Of UnitVolumetricFlowRate) = i * sectionGPM
                    Dim minPressure As Belderio.Units.Measure(Of Belderio.Units.UnitPressure) _
                        = LoopCADAddOnBase.RadiantCalculations.CalculateManifoldBodyHeadloss(item.ManifoldSettings, CInt(i), flow, sectionGPM, Radiant.Fluid.Water, temp)
                    row1(CInt(i)) = minPressure.ToString(Belderio.Units.UnitPressure.Ft_Water, "0.00")
                    If minPressure.RawValue > 0 Then
                        ' Equivalent Cv is total flow divided by the square root of the pressure
                        ' drop in psi. For example, 0.5 gpm per circuit over 4 circuits is 2 gpm,
                        ' and a 4 psi drop gives 2 × √(1/4) = 1.00.
                        row2(CInt(i)) = (circuitFlowGpm * i * Math.Sqrt(1 / minPressure.ConvertTo(Belderio.Units.UnitPressure.Psi))).ToString("#0.00")
                    Else
                        ' A zero or negative head loss would break the division, so the cell is
                        ' set to 0 instead.
                        row2(CInt(i)) = 0
                    End If
                Next
                pressureReport.AddRow(row1)
                flowReport.AddRow(row2)
            Next
            pressureReport.Title = item.ManifoldSettings.TypeName & " (ft H2O)"
            pressureReportGroup.Add(pressureReport)

            flowReport.Title = item.ManifoldSettings.TypeName & " (Equivalent Manifold Cv)"
            flowReportGroup.Add(flowReport)
        Next
        totalReport.Tables.Add(pressureReportGroup)
        totalReport.Tables.Add(flowReportGroup)
        ' result is overwritten here with the rendered HTML of the first table and both table
        ' groups, and that HTML is what the form shows.
        result = Belderio.Units.HTMLReportRenderer.Render(totalReport)



        Using f As New HTMLForm
            f.ShowHTML(result, "Pressure Drop (ft. H2O)")
        End Using
    End Sub

    Public Overrides ReadOnly Property Text() As String
        Get
            Return "Test Manifold Body Headloss"
        End Get
    End Property
End Class

Namespace DesignValidation.DesignErrors


    ''' <summary>
    ''' Messaging-severity error attached to the room, raised when a cooling-only room is served by
    ''' a water supply that also heats.
    ''' </summary>
    Public Class CoolingOnlyRoomWithHeatingSuppliedError
        Inherits Belderio.CAD.Document.DesignValidation.DesignErrorSimpleTextSolution

        Dim waterTempRoomCoolingHeatingConflictsRule As Belderio.LoopCAD.DesignValidation.DesignRules.WaterTempRoomCoolingHeatingConflictsRule

        Public Sub New(Rule As Belderio.LoopCAD.DesignValidation.DesignRules.WaterTempRoomCoolingHeatingConflictsRule, LCRoom As Belderio.CAD.Document.DrawingEntities.Room)
            Me.waterTempRoomCoolingHeatingConflictsRule = Rule

            m_ErrorHelpContextID = 0
            m_Name = "Radiant Cooling-Only Room With Heating Water Supply"
            m_Description = "A radiant cooling-only room, " & LCRoom.Name & ", is being serviced by a Water supply that also provides heating."
            m_Severity = Belderio.Library.ErrorSeverity.Messaging
            m_SolutionDescription = "Correct by changing all circuits servicing this room to a cooled-only water temperature,"
            m_SolutionName = "Radiant Cooling-Only Room With Heating Water Supply"
            m_Entity = LCRoom
        End Sub
    End Class
    ''' <summary>
    ''' Messaging-severity error naming the water supply whose temperature is below the dew point.
    ''' Unlike the other two classes, it sets no m_Entity.
    ''' </summary>
    Public Class CoolingTempBelowDewPointError
        Inherits Belderio.CAD.Document.DesignValidation.DesignErrorSimpleTextSolution
        Dim coolingTempBelowDewPointRule As Belderio.LoopCAD.DesignValidation.DesignRules.CoolingTempBelowDewPointRule
        Public Sub New(Rule As Belderio.LoopCAD.DesignValidation.DesignRules.CoolingTempBelowDewPointRule, LCWaterTemperature As Belderio.CAD.Document.WaterTemperatureSupply)
            Me.coolingTempBelowDewPointRule = Rule

            m_ErrorHelpContextID = 0
            m_Name = "Cooling Temperature Below Dew Point"
            m_Description = "Water supply " & LCWaterTemperature.Name & " is set to a temperature below the dew point."
            m_Severity = Belderio.Library.ErrorSeverity.Messaging
            m_SolutionDescription = "Correct by changing increasing the required cooling water temperature above the dew point."
            m_SolutionName = "Cooling Temperature Below Dew Point"
        End Sub

    End Class

    ''' <summary>
    ''' Suggestion-severity error tied to the circuit. HaltDesign set to False lets the design
    ''' continue despite it.
    ''' </summary>
    Public Class TurbulentFlowCheckError
        Inherits Belderio.CAD.Document.DesignValidation.DesignErrorSimpleTextSolution
        Dim turbulentFlowCheckRule As Belderio.LoopCAD.DesignValidation.DesignRules.TurbulentFlowCheckRule
        Public Sub New(rule As Belderio.LoopCAD.DesignValidation.DesignRules.TurbulentFlowCheckRule, LCircuit As Belderio.CAD.Document.DrawingEntities.Circuit, isHeating As Boolean)
            Me.turbulentFlowCheckRule = rule
            m_ErrorHelpContextID = 0
            m_Name = "Turbulent Flow Check."
            m_Description = "This circuit does not meet the conditions  for turbulent flow. Heat transfer is compromised when turbulent flow conditions are not met."
            m_Severity = Belderio.Library.ErrorSeverity.Suggestion
            m_Entity = LCircuit
            m_SolutionDescription = "Either increase flowrates or decrease the tube diameter of the tubing."
            m_Location = Me.Location
            Me.HaltDesign = False
        End Sub
    End Class
End Namespace
