' Exposes a radiant circuit, and the label attached to it, to a property grid as categorized and
' mostly read-only text values. CircuitPropertyView is bound to a circuit either by its
' constructor or by OnInit, which also accepts a circuit vector and climbs to its parent circuit.
' Every property then reads that circuit and formats its measures through the shared display
' templates. IgnoreCategories hides the heating and cooling categories according to document
' settings, and GetPropertyValueList supplies the tube-type drop-down that the TubeType setter
' matches back by text. Editable properties open their entity for write before changing it, and
' UndoText names the undo step; LabelPropertyView applies the same pattern to a leader entity's
' colors and font.
Imports System.ComponentModel
Imports Belderio.CAD.Document
Imports Belderio.CAD.Document.DrawingEntities
Imports Belderio.CAD.Geometry
Imports Belderio.CAD.Application
Imports Belderio.Radiant
Imports Belderio.Units

Namespace PropertyViews
  ''' <summary>
  ''' The parameterless constructor leaves circuit unset, so OnInit or the Circuit constructor must
  ''' run before IgnoreCategories or any property other than the validity-guarded ones is read, or
  ''' the circuit access throws a NullReferenceException.
  ''' </summary>
  Public Class CircuitPropertyView
    Inherits PropertyViewEntityBase

    ''' <summary>
    ''' These constants serve both as Category attribute arguments and as the names returned by
    ''' IgnoreCategories, so every property tagged with a hidden category disappears together with
    ''' it.
    ''' </summary>
    Public Const APPEARANCECATEGORY As String = "Appearance"
    Public Const CIRCUITCATEGORY As String = "Circuit"
    Public Const RADIANTHEATINGCATEGORY As String = "Heating"
    Public Const RADIANTCOOLINGCATEGORY As String = "Radiant Cooling"
    Public Const RADIANTAPPLICATIONCATEGORY As String = "Radiant Application"

    Private circuit As Circuit

    Private circuitRow As CircuitRow

    ''' <summary>
    ''' Created with the view so that OnInit can bind it to the circuit's label without first
    ''' checking it for Nothing.
    ''' </summary>
    Private labelPropertyView As LabelPropertyView = New LabelPropertyView()

    ''' <summary>
    ''' Assigned only when the view is initialized from a CircuitVector; after initialization from a
    ''' plain circuit it remains Nothing.
    ''' </summary>
    Private selectedVector As Vector

    Public Sub New(ByVal circ As Circuit)
      circuit = circ
      circuitRow = New CircuitRow(circuit)
    End Sub

    Public Sub New()
    End Sub

    ''' <summary>
    ''' Names of the categories the grid should hide. Example: a drawing-only document with cooling
    ''' disabled returns "Heating" and "Radiant Cooling", with the cooling name added a second time;
    ''' a design document with cooling enabled returns an empty collection.
    ''' </summary>
    Public Overrides Function IgnoreCategories() As System.Collections.Specialized.StringCollection

      Dim ignores As New System.Collections.Specialized.StringCollection()

      If circuit.Document.DesignSettings.DrawingOnly Then
        ignores.Add(RADIANTHEATINGCATEGORY)
        ignores.Add(RADIANTCOOLINGCATEGORY)
      End If

      If Not circuit.Document.RadiantDesignDefaults.IsCoolingEnabled Then
        ignores.Add(RADIANTCOOLINGCATEGORY)
      End If

      Return ignores

    End Function

    ''' <summary>
    ''' Initialization
    ''' </summary>
    ''' <param name="entity"></param>
    Public Overrides Sub OnInit(ByVal entity As CADEntity)

      ' Callers must pass a Circuit or a CircuitVector. For any other entity, circuit keeps the
      ' value it already held, which for a parameterless view is Nothing.
      MyBase.OnInit(entity)

      ' We may have a circuit, or a circuit vector
      '
      If TypeOf entity Is Circuit Then
        circuit = DirectCast(entity, Circuit)
      ElseIf TypeOf entity Is CircuitVector Then
        ' A circuit vector's parent entity must be a Circuit, because DirectCast throws
        ' InvalidCastException for any other type.
        circuit = DirectCast(entity.ParentEntity, Circuit)
        Dim circuitVector As CircuitVector = DirectCast(entity, CircuitVector)
        Me.selectedVector = circuitVector.Vector
      End If

      Me.labelPropertyView.OnInit(circuit.Label)
    End Sub

    ''' <summary>
    ''' True only when the document's radiant design is valid and the circuit is connected to a
    ''' manifold. Because And does not short-circuit, both checks always run. Any exception, such as
    ''' a missing document or heating system, counts as invalid, so the computed properties show a
    ''' blank or "n/a" instead of raising an error inside the grid.
    ''' </summary>
    Private Function IsCircuitSystemValid() As Boolean
      Try
        If circuit.Document.RadiantHeatingSystem.IsRadiantDesignValid And circuit.IsManifoldConnected Then
          Return True
        Else
          Return False
        End If
      Catch
        Return False
      End Try
    End Function

    <MergableProperty(False)>
    <Category(APPEARANCECATEGORY)>
    Public ReadOnly Property Name() As String
      Get
        Name = circuit.Name
      End Get
    End Property

    <MergableProperty(False)>
    <Category(APPEARANCECATEGORY)>
    Public Property Number() As String
      Get
        Number = circuit.FullNumber
      End Get
      Set(value As String)

        ' Keeps only the first run of digits typed into the cell. Example: "C-12a" matches "12",
        ' and Val turns it into 12. Text with no digits leaves the number unchanged and never
        ' opens the circuit for write. A Nothing value makes Match throw, and that case falls back
        ' to the empty string.
        Dim numberExp As New System.Text.RegularExpressions.Regex("\d+")
        Dim match As String

        Try
          match = numberExp.Match(value).Value
        Catch
          match = String.Empty
        End Try

        If match.Trim <> String.Empty Then
          circuit.OpenForWrite()
          circuit.Number = Val(match)
        End If

      End Set
    End Property

    <Category(CIRCUITCATEGORY)>
    Public ReadOnly Property Length() As String
      Get
        ' Shown without any validity check, unlike Area and the hydraulic values.
        Return MeasureInputTemplates.CircuitLengthTemplate.ValueText(circuit.Length)
      End Get
    End Property

    <Category(CIRCUITCATEGORY)>
    Public ReadOnly Property Area() As String
      Get
        ' Area, together with the flow, head-loss, valve and load values below, depends on a
        ' solved design, so the same validity check guards each of them.
        If IsCircuitSystemValid() Then
          Return MeasureInputTemplates.AreaInputTemplateAllowZero.ValueText(circuit.TubingAreas.TotalArea)
        Else
          Return String.Empty
        End If
      End Get
    End Property

    <Category(CIRCUITCATEGORY)>
    <DisplayName("Tube Type")>
    Public Property TubeType() As String
      Get
        ' The getter resolves the stored ID to a tube type, while the setter works from display
        ' text, so the two sides meet only through the Text values listed by GetPropertyValueList.
        Return RadiantProvider.SafeGetTubeType(circuit.TubeTypeID).Text
      End Get
      Set(value As String)
        ' Every tube type is compared. If several share the same text, the last match's ID wins;
        ' if none matches, the ID stays as it was and the circuit is not opened for write.
        For Each t As TubeType In RadiantProvider.TubeTypes
          If t.Text = value Then
            circuit.OpenForWrite()
            circuit.TubeTypeID = t.ID
          End If
        Next
      End Set
    End Property

    <Category(CIRCUITCATEGORY)>
    <DisplayName("Tube Size")>
    Public ReadOnly Property TubeSize() As String
      Get
        Return RadiantProvider.SafeGetTubeType(circuit.TubeTypeID).NominalSize.Text
      End Get
    End Property

    <Category(RADIANTHEATINGCATEGORY)>
    <DisplayName("Design ΔT")>
    Public ReadOnly Property DesignDeltaT() As String
      Get
        ' The heating ΔT is shown unconditionally, whereas its cooling counterpart is blank unless
        ' the circuit is in radiant cooling mode.
        Return MeasureInputTemplates.DesignDeltaTUnitTemplate.ValueText(circuit.Heating_DesignDeltaT)
      End Get
    End Property

    <Category(RADIANTCOOLINGCATEGORY)>
    <DisplayName("Design ΔT")>
    Public ReadOnly Property DesignDeltaT_Cooling() As String
      Get
        If circuit.IsRadiantCooling Then
          Return MeasureInputTemplates.DesignDeltaTUnitTemplate.ValueText(circuit.Cooling_DesignDeltaT)
        Else
          Return String.Empty
        End If
      End Get
    End Property


    <Category(RADIANTHEATINGCATEGORY)>
    Public ReadOnly Property Velocity() As String
      Get
        Dim tube As TubeType = RadiantProvider.SafeGetTubeType(circuit.TubeTypeID)
        ' Velocity is derived from the tube type's average velocity for the current flow rate, and
        ' it stays blank until a flow rate has been computed.
        If circuit.FlowRate IsNot Nothing Then
          Return MeasureInputTemplates.CircuitVelocityTemplate.ValueUnitsText(tube.AverageVelocity(circuit.FlowRate))
        End If
        Return String.Empty
      End Get
    End Property


    <Category(CIRCUITCATEGORY)>
    Public ReadOnly Property Manifold() As String
      Get
        ' Unattached circuits read "n/a" here, while the Zone property uses a blank for the same
        ' situation.
        If circuit.Manifold IsNot Nothing Then
          Return circuit.Manifold.Name
        Else
          Return "n/a"
        End If
      End Get
    End Property

    <Category(CIRCUITCATEGORY)>
    Public ReadOnly Property Rooms() As String
      Get
        ' Joins the names of the served areas with ", ". Example: two areas named A and B give "A,
        ' B"; a circuit serving no areas gives an empty string. The result is "n/a" while the
        ' circuit segments are invalid.
        If circuit.Document.RadiantHeatingSystem.IsCircuitSegmentsValid Then
          Dim returnString As String = String.Empty
          For Each r As IRadiantArea In circuit.RoomsServed
            If Not returnString = String.Empty Then
              returnString = returnString + ", "
            End If
            returnString = returnString + r.AreaName
          Next
          Return returnString
        Else
          Return "n/a"
        End If
      End Get
    End Property

    <Category(CIRCUITCATEGORY)>
    Public ReadOnly Property Zone() As String
      Get
        If circuit.Zone IsNot Nothing Then
          Return circuit.Zone.Name
        Else
          Return String.Empty
        End If

      End Get
    End Property

    <DisplayName("Flow")>
    <Category(RADIANTAPPLICATIONCATEGORY)>
    Public ReadOnly Property FlowRate() As String
      Get
        ' The hydraulic values in this category show "n/a" when the system is invalid, while Area
        ' and the load properties show an empty string.
        If IsCircuitSystemValid() Then
          Return MeasureInputTemplates.CircuitFlowTemplate.ValueText(circuit.FlowRate)
        Else
          Return "n/a"
        End If
      End Get
    End Property

    <DisplayName("Head Loss")>
    <Category(RADIANTAPPLICATIONCATEGORY)>
    Public ReadOnly Property Headloss() As String
      Get
        If IsCircuitSystemValid() Then
          Return MeasureInputTemplates.PressureTemplate.ValueText(circuit.Headloss)
        Else
          Return "n/a"
        End If
      End Get
    End Property

    <Category(RADIANTAPPLICATIONCATEGORY)>
    <DisplayName("Valve Setting")>
    Public ReadOnly Property ValveSetting() As String
      Get
        If IsCircuitSystemValid() Then
          Return circuit.ValveSetting
        Else
          Return "n/a"
        End If
      End Get
    End Property

    <Category(RADIANTAPPLICATIONCATEGORY)>
    <DisplayName("Floor Cover R")>
    Public ReadOnly Property FloorCoverRValue() As String
      Get
        ' Collects the floor-covering R-value of each served area that is a Room and skips any
        ' other kind of radiant area. Snow-melt projects add nothing. RangeText then formats
        ' whatever was collected using the R-value display template.
        Dim values As New MeasureCollection(Of UnitRValue)
        If Not circuit.Document.RadiantDesignDefaults.IsSnowMeltProject Then
          For Each room As IRadiantArea In circuit.RoomsServed
            If TypeOf (room) Is Room Then
              Dim roomClass As Room = DirectCast(room, Room)
              values.Add(roomClass.FloorCovering.Rv)
            End If
          Next
        End If
        Return values.RangeText(App.AW.MeasureDisplayTemplates.RValueTemplate)
      End Get
    End Property

    <Category(RADIANTHEATINGCATEGORY)>
    <DisplayName("Total Load")>
    Public ReadOnly Property TotalLoad() As String
      Get
        If IsCircuitSystemValid() Then
          Return App.AW.MeasureDisplayTemplates.HeatlossTemplate.ValueText(circuit.Heating_TotalActualDesignPower)
        End If
        Return ""
      End Get
    End Property

    <Category(RADIANTCOOLINGCATEGORY)>
    <DisplayName("Total Load")>
    Public ReadOnly Property TotalLoad_Cooling() As String
      Get
        If IsCircuitSystemValid() Then
          Return App.AW.MeasureDisplayTemplates.HeatlossTemplate.ValueText(circuit.Cooling_TotalActualDesignPower)
        End If
        Return ""
      End Get
    End Property

    <Category(RADIANTHEATINGCATEGORY)>
    <DisplayName("Total Unit Load")>
    Public ReadOnly Property TotalUnitLoad() As String
      Get
        If IsCircuitSystemValid() Then
          ' Unit load equals the design power divided by the circuit's total tubing area. Example:
          ' 1200 of power over an area of 60 gives 20 per unit of area.
          Return App.AW.MeasureDisplayTemplates.UnitHeatLossTemplate.ValueText(circuit.Heating_TotalActualDesignPower / circuit.TubingAreas.TotalArea)
        End If
        Return ""
      End Get
    End Property

    <Category(RADIANTCOOLINGCATEGORY)>
    <DisplayName("Total Unit Load")>
    Public ReadOnly Property TotalUnitLoad_Cooling() As String
      Get
        If IsCircuitSystemValid() Then
          Return App.AW.MeasureDisplayTemplates.UnitHeatLossTemplate.ValueText(circuit.Cooling_TotalActualDesignPower / circuit.TubingAreas.TotalArea)
        End If
        Return ""
      End Get
    End Property

    <Category(CIRCUITCATEGORY)>
    Public ReadOnly Property Spacing() As String
      Get

        ' When spacing display is on and at least one design spacing is set, both spacings go into
        ' the collection, even if one of them is Nothing, and are formatted as a range. In every
        ' other case the average spacing is shown.
        If circuit.ShowSpacing Then
          If (circuit.DisplayDesignSpacing1 IsNot Nothing) Or (circuit.DisplayDesignSpacing2 IsNot Nothing) Then
            Dim spaces As New MeasureCollection(Of UnitLength)
            spaces.Add(circuit.DisplayDesignSpacing1)
            spaces.Add(circuit.DisplayDesignSpacing2)
            Return spaces.RangeText(MeasureInputTemplates.GenericCircuitSpacingTemplate)
          Else
            Return MeasureInputTemplates.GenericCircuitSpacingTemplate.ValueText(circuit.AverageSpacing)
          End If
        Else
          Return MeasureInputTemplates.GenericCircuitSpacingTemplate.ValueText(circuit.AverageSpacing)
        End If

      End Get
    End Property

    <DisplayName("Supply Temp")>
    <Category(RADIANTHEATINGCATEGORY)>
    Public ReadOnly Property SupplyTemperature() As String
      Get
        ' The supply temperature is shown only for a manifold-connected circuit in heating mode;
        ' the cooling version applies the same rule with cooling mode.
        If circuit.IsManifoldConnected AndAlso circuit.IsRadiantHeating Then
          Return MeasureInputTemplates.WaterTemperatureTemplate.ValueText(circuit.Heating_SupplyTemperature)
        Else
          Return String.Empty
        End If
      End Get
    End Property

    <Category(RADIANTCOOLINGCATEGORY)>
    <DisplayName("Supply Temp")>
    Public ReadOnly Property SupplyTemperature_Cooling() As String
      Get
        If circuit.IsManifoldConnected AndAlso circuit.IsRadiantCooling Then
          Return MeasureInputTemplates.WaterTemperatureTemplate.ValueText(circuit.Cooling_SupplyTemperature)
        Else
          Return String.Empty
        End If
      End Get
    End Property

    <DisplayName("Required Supply Temp")>
    <Category(RADIANTHEATINGCATEGORY)>
    Public ReadOnly Property RequiredSupplyTemperature() As String
      Get
        ' Required supply temperature needs heating mode but not a manifold connection, and it
        ' shows "-" rather than a blank when it does not apply.
        If circuit.IsRadiantHeating Then
          Return MeasureInputTemplates.SurfaceTemperatureTemplate.ValueText(circuit.Heating_SupplyTempRequired)
        Else
          Return "-"
        End If
      End Get
    End Property

    <Category(RADIANTCOOLINGCATEGORY)>
    <DisplayName("Required Supply Temp")>
    Public ReadOnly Property RequiredSupplyTemperature_Cooling() As String
      Get
        If circuit.IsRadiantCooling Then
          Return MeasureInputTemplates.SurfaceTemperatureTemplate.ValueText(circuit.Cooling_SupplyTempRequired)
        Else
          Return "-"
        End If
      End Get
    End Property

    <Category(APPEARANCECATEGORY)>
    Public Property Color() As Drawing.Color
      Get
        Return circuit.Color
      End Get
      Set(value As Drawing.Color)
        ' The circuit must be opened for write before it is changed, and Regen redraws it so the
        ' new color appears in the drawing.
        circuit.OpenForWrite()
        circuit.Color = value
        circuit.Regen()
      End Set
    End Property

    <DisplayName("Max ΔT")>
    <Category(RADIANTHEATINGCATEGORY)>
    Public ReadOnly Property ActualDeltaT() As String
      Get
        Return MeasureInputTemplates.DesignDeltaTUnitTemplate.ValueText(circuit.Heating_ActualDeltaT)
      End Get
    End Property

    <DisplayName("Max ΔT")>
    <Category(RADIANTCOOLINGCATEGORY)>
    Public ReadOnly Property ActualDeltaT_Cooling() As String
      Get
        If circuit.IsRadiantCooling Then
          Return MeasureInputTemplates.DesignDeltaTUnitTemplate.ValueText(circuit.Cooling_ActualDeltaT)
        Else
          Return String.Empty
        End If
      End Get
    End Property

    <Category(CIRCUITCATEGORY)>
    Public ReadOnly Property Fluid() As String
      Get
        ' Blank unless the circuit is connected to a manifold and has a fluid assigned.
        If circuit.IsManifoldConnected Then
          If circuit.Fluid IsNot Nothing Then
            Return circuit.Fluid.Name
          End If
        End If
        Return String.Empty
      End Get

    End Property

    <Category(CIRCUITCATEGORY)>
    Public ReadOnly Property Actuator() As Boolean
      Get
        Return circuit.HasActuator
      End Get
    End Property

    Public Overrides Function UndoText() As String
      Return "Edit Circuit"
    End Function

    ''' <summary>
    ''' The "TubeType" key matches the property name and lists the same Text values that the
    ''' TubeType setter compares against. Every other property name defers to the base list.
    ''' </summary>
    Public Overrides Function GetPropertyValueList(ByVal propertyName As String) As IList(Of String)

      Dim list As New List(Of String)

      Select Case propertyName

        Case "TubeType"
          For Each tube As TubeType In RadiantProvider.TubeTypes
            list.Add(tube.Text)
          Next

        Case Else
          Return MyBase.GetPropertyValueList(propertyName)

      End Select

      Return list

    End Function

    <Category(CIRCUITCATEGORY)>
    Public ReadOnly Property Coil() As String
      Get
        ' Looks up the stock item mapped to this circuit's ID string. The result is an empty
        ' string when there is no document, no mapping result, the mapping is not OK, no stock
        ' item matches, or any step throws.
        Dim str As String = ""

        Try

          ' try to get the current document
          '
          If circuit.Document IsNot Nothing Then
            Dim doc As CADDocument = circuit.Document

            ' if we do have a method and we do have stock that is obtained thourgh a method, output this.
            '
            If doc.Quotation.StockMappingResult IsNot Nothing Then
              If doc.RadiantHeatingSystem.IsStockMappingOK Then
                Dim obj As Quotation.StockMapping = doc.Quotation.StockMappingResult
                Dim stk As Quotation.StockItem = obj.GetStockForPart(circuit.ID.ToString)
                If stk IsNot Nothing Then
                  str = stk.DisplayID
                End If
              End If
            End If

          End If

        Catch
        End Try

        Return str
      End Get
    End Property

    <Category(CIRCUITCATEGORY)>
    <DisplayName("Coil-Length")>
    Public ReadOnly Property CoilAndLength() As String
      Get
        Dim str As String = ""

        Try

          ' try to get the current document
          '
          If circuit.Document IsNot Nothing Then
            Dim doc As CADDocument = circuit.Document

            ' if we do have a method and we do have stock that is obtained thourgh a method, output this.
            '
            If doc.Quotation.StockMappingResult IsNot Nothing Then
              If doc.RadiantHeatingSystem.IsStockMappingOK Then
                Dim obj As Quotation.StockMapping = doc.Quotation.StockMappingResult
                Dim stk As Quotation.StockItem = obj.GetStockForPart(circuit.ID.ToString)
                If stk IsNot Nothing Then
                  ' Uses the same lookup as Coil, then appends the stock item's length, with
                  ' units, after " - ".
                  str = stk.DisplayID + " - " + MeasureInputTemplates.CircuitLengthTemplate.ValueUnitsText(stk.Length)
                End If
              End If
            End If

          End If

        Catch
        End Try

        Return str
      End Get
    End Property

    <Category(RADIANTAPPLICATIONCATEGORY)>
    <DisplayName("Reynolds #")>
    Public ReadOnly Property ReynoldsNumber() As Integer
      Get
        ' Reynolds number is density × velocity × diameter ÷ viscosity. Velocity comes from flow
        ' rate ÷ the tube's cross-sectional area, the diameter comes from the tube's SizeID, and
        ' density and viscosity are the fluid's values at the design temperature.
        Dim circuitFluid As Fluid
        Dim velocity As Measure(Of UnitVelocity)
        Dim returnValue As Double

        Try

          circuitFluid = circuit.Fluid
          Dim designTemp As Measure(Of UnitTemperature)
          If circuit.PrimaryDesignMode = RadiantDesignMode.Cooling And circuit.Cooling_SupplyTemperature IsNot Nothing Then
            designTemp = circuit.Cooling_ActualAverageTemperature
          Else
            designTemp = circuit.Heating_ActualAverageTemperature
          End If
          ' The fluid properties below are evaluated at the circuit's head-loss calculation
          ' temperature.
          designTemp = circuit.HeadLossCalculationTemp

          ' Because And does not short-circuit, the validity check runs even when there is no
          ' temperature. Either failure gives 0, and so does any exception inside the calculation,
          ' such as a circuit with no fluid.
          If (designTemp IsNot Nothing) And IsCircuitSystemValid() Then
            Dim tube As TubeType = RadiantProvider.SafeGetTubeType(circuit.TubeTypeID)
            Dim diameter As Measure(Of UnitLength) = tube.SizeID
            Dim density As Measure(Of UnitDensity) = circuitFluid.Density(designTemp)
            Dim viscosity As Measure(Of UnitViscosity) = circuitFluid.Viscosity(designTemp)
            velocity = circuit.FlowRate / tube.CrossSectionalArea
            returnValue = (((density * velocity) * diameter) / viscosity).DimensionlessValue
          Else
            returnValue = 0.0
          End If

        Catch
          returnValue = 0.0
        End Try

        Dim reynolds As Integer
        Try
          ' Int drops the fraction, so 2345.9 becomes 2345. A value outside the Integer range
          ' makes CInt overflow, and that case returns -1, which lets callers tell an overflow
          ' apart from the 0 used for "not computed".
          reynolds = CInt(Int(returnValue))
        Catch
          reynolds = -1
        End Try

        Return reynolds
      End Get
    End Property


  End Class

  ''' <summary>
  ''' Converter for label property views
  ''' </summary>
  Public Class LabelPropertyViewConverter
    Inherits ExpandableObjectConverter

    ''' <summary>
    ''' Allow the conversion to a label property view
    ''' </summary>
    Public Overrides Function CanConvertTo(context As ITypeDescriptorContext, destinationType As System.Type) As Boolean
      ' Declaring this conversion lets the grid treat a LabelPropertyView as an expandable object;
      ' other destination types defer to ExpandableObjectConverter.
      If destinationType Is GetType(LabelPropertyView) Then
        Return True
      Else
        Return MyBase.CanConvertTo(context, destinationType)
      End If
    End Function

    ''' <summary>
    ''' Convert the string to display in the grid
    ''' </summary>
    Public Overrides Function ConvertTo(context As ITypeDescriptorContext, culture As System.Globalization.CultureInfo, value As Object, destinationType As System.Type) As Object
      If destinationType Is GetType(System.String) AndAlso TypeOf (value) Is LabelPropertyView Then
        Return "test"
      End If
      Return MyBase.ConvertTo(context, culture, value, destinationType)
    End Function

  End Class

  ''' <summary>
  ''' Every property dereferences leaderEntity, so OnInit must receive a LeaderEntity before the
  ''' grid reads any value.
  ''' </summary>
  Public Class LabelPropertyView
    Inherits PropertyViewerBase

    ''' <summary>
    ''' The entity being edited 
    ''' </summary>
    Private leaderEntity As LeaderEntity

    Private Const APPEARANCECATEGORY As String = "Appearance"

    Public Sub New()
    End Sub

    Public Overrides Sub OnInit(ByVal entity As CADEntity)
      ' The TypeOf test guards the implicit conversion to LeaderEntity; any other entity leaves
      ' the field unchanged.
      If TypeOf entity Is LeaderEntity Then leaderEntity = entity
    End Sub

    Public Overrides Function UndoText() As String
      Return "Edit Label"
    End Function

    Public Property BackColor() As Drawing.Color
      Get
        Return leaderEntity.FillColor
      End Get
      Set(value As Drawing.Color)
        leaderEntity.OpenForWrite()
        leaderEntity.FillColor = value
        ' The fill rectangle follows the back color: Transparent or Empty turns filling off, and
        ' any other color turns it on.
        If value = Drawing.Color.Transparent Or value = Drawing.Color.Empty Then
          leaderEntity.FillRectangle = False
        Else
          leaderEntity.FillRectangle = True
        End If
      End Set
    End Property

    Public Property BorderColor() As Drawing.Color
      Get
        Return leaderEntity.OutlineColor
      End Get
      Set(value As Drawing.Color)
        leaderEntity.OpenForWrite()
        leaderEntity.OutlineColor = value
        If value = Drawing.Color.Transparent Or value = Drawing.Color.Empty Then
          leaderEntity.FillRectangle = False
        Else
          leaderEntity.FillRectangle = True
        End If
      End Set
    End Property

    Public Property TextColor() As Drawing.Color
      Get
        Return leaderEntity.EntityTextStyle.FontColor
      End Get
      Set(value As Drawing.Color)
        leaderEntity.OpenForWrite()
        leaderEntity.EntityTextStyle.FontColor = value
      End Set
    End Property

    Public Property FontName() As String
      Get
        Return leaderEntity.EntityTextStyle.FontName
      End Get
      Set(value As String)
        leaderEntity.OpenForWrite()
        leaderEntity.EntityTextStyle.FontName = value

      End Set
    End Property

    ''' <summary>
    ''' FontName offers the installed font family names. FontSize returns an empty list, so it has
    ''' no predefined choices. Any other property name defers to the base list.
    ''' </summary>
    Public Overrides Function GetPropertyValueList(ByVal propertyName As String) As IList(Of String)

      Select Case propertyName

        Case "FontName"
          Dim list As New List(Of String)
          For Each fam As System.Drawing.FontFamily In System.Drawing.FontFamily.Families
            list.Add(fam.Name)
          Next
          Return list

        Case "FontSize"
          Dim list As New List(Of String)
          Return list

      End Select
      Return MyBase.GetPropertyValueList(propertyName)
    End Function

    Public Property FontSize() As Double
      Get
        Return leaderEntity.EntityTextStyle.FontSize
      End Get
      Set(value As Double)
        leaderEntity.OpenForWrite()
        ' Sizes at or below 0.1 are ignored, although the entity has already been opened for write
        ' by that point.
        If value > 0.1 Then
          leaderEntity.EntityTextStyle.FontSize = value
        End If
      End Set
    End Property

  End Class

End Namespace
