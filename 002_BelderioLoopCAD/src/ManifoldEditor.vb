' An interactive editor for a manifold entity. It keeps a working copy of the manifold's placement
' vector, moves that copy during drags with optional snapping onto wall and snow-melt edge
' centerlines, and writes it back in Apply. Every drag step rebuilds the working copy from the
' last committed vector plus the total delta, so deltas count from the start of the drag, not from
' the previous step. Apply runs in one transaction: it either adds a new manifold to the current
' floorplan or opens an existing one for write, then re-pins its circuits. The editor also
' supplies a tooltip, a highlight, two grip points and a context menu.
Imports Belderio.CAD.Application
Imports Belderio.CAD.Document.DrawingEntities
Imports Belderio.CAD
Imports Belderio.CAD.Geometry
Imports Belderio.Units

Public Class ManifoldEditor
  Inherits EntityEditor
  Private _manifold As Manifold
  ''' <summary>
  ''' _originalVector is the placement at construction or at the last Apply. _editedVector is the
  ''' drag result, and each move rebuilds it from _originalVector.
  ''' </summary>
  Private _editedVector, _originalVector As Vector
  ''' <summary>
  ''' Snap targets for drags, refilled from the current floorplan by InitializeTabbedSnapItems.
  ''' </summary>
  Private autoSnapGeometry As New VectorCollection
  ''' <summary>
  ''' Grip points are cached lazily from the committed vector. Apply clears them so the next read
  ''' picks up the new position.
  ''' </summary>
  Private _gripPoints As New EditorThingCollection
#Region "Constructor"
  Private WithEvents m_AutoConnectButton As DevComponents.DotNetBar.ButtonItem
  Public Sub New(ByVal manifold As Manifold)
    _manifold = manifold
    ' Set the vector for the drag operations
    If _manifold.Floorplan Is Nothing Then
      ' A manifold not yet on a floorplan gets a default horizontal vector from (-12,0) to (12,0),
      ' so its midpoint is (0,0) and its angle is 0.
      _originalVector = New Vector(-12, 0, 12, 0)
    Else
      _originalVector = _manifold.Vector
    End If
    ' The clone lets drags change _editedVector without touching _originalVector.
    _editedVector = _originalVector.Clone
    InitializeTabbedSnapItems()
  End Sub
#End Region ' Constructor

#Region "IOpenEditor"
  Public Overrides Sub Apply()
    App.ApplicationWorkspace.BeginTransaction("Edit Manifold")
    If _manifold.Floorplan Is Nothing Then
      App.ApplicationWorkspace.CurrentDocument.CurrentFloorplan.Entities.Add(_manifold)
      _manifold.SetDefaultManifoldName()
    Else
      _manifold.OpenForWrite()
    End If
    ' The point is the midpoint of the edited vector. For example, the default vector translated
    ' by (100,50) spans (88,50) to (112,50), so the point becomes (100,50).
    _manifold.Point = _editedVector.GetMidPoint
    _manifold.Rotation = _editedVector.AngleRadians
    ' The vector is reread so later drags start from the committed placement.
    _originalVector = _manifold.Vector
    _gripPoints.Clear()
    ' Now all we have to do is move the circuit start/end points associated with this manifold
    If _manifold.NumberOfCircuits > 0 Then
      For Each circuit As Circuit In _manifold.Circuits
        If circuit.IsVirtualManifold Then Continue For
        ' Circuits with no points are skipped. For the others, both the first and last polyline
        ' points are set to the manifold point, so each loop starts and ends at the manifold.
        If circuit.Polyline.Points.Count > 0 Then
          circuit.OpenForWrite()
          circuit.Polyline.Points.FirstPoint.SetEqualTo(_manifold.Point)
          circuit.Polyline.Points.LastPoint.SetEqualTo(_manifold.Point)
          circuit.Regen()
        End If
      Next
    End If
    App.ApplicationWorkspace.CommitTransaction()
  End Sub

  Public Overrides ReadOnly Property StatusBarText() As String
    Get
      Return ""
    End Get
  End Property

  Public Overrides ReadOnly Property ToolTipData As Belderio.UI.ToolTipData
    Get
      Dim tipData As New Belderio.UI.ToolTipData
      Dim vs As Boolean = True
      ' In drawing-only mode vs is False, so the design values below show as "?".
      vs = Not _manifold.Document.DesignSettings.DrawingOnly
      With tipData
        .PropertyList.Add("Type", _manifold.ManifoldSettings.TypeName)
        .Title = _manifold.Name
        .PropertyList.Add("# Circuits", CStr(_manifold.NumberOfCircuits))
        If _manifold.Document.RadiantHeatingSystem.IsRadiantDesignValid And _manifold.NumberOfCircuits > 0 And vs Then
          Dim _sp As String = String.Empty
          ' When any supply has cooling enabled, both heating and cooling are shown. A manifold
          ' without radiant cooling then shows "-" for cooling.
          If _manifold.Document.RadiantHeatingSystem.WaterTempSupplies.HasAnyCoolingEnabled Then
            If _manifold.IsRadiantCooling Then
              _sp = "Heating: " + LoopCADAddOnBase.MeasureInputTemplates.WaterTemperatureTemplate.ValueUnitsText(_manifold.Heating_SupplyTemperature) + " / Cooling: " + LoopCADAddOnBase.MeasureInputTemplates.WaterTemperatureTemplate.ValueUnitsText(_manifold.Cooling_SupplyTemperature)
            Else
              _sp = "Heating: " + LoopCADAddOnBase.MeasureInputTemplates.WaterTemperatureTemplate.ValueUnitsText(_manifold.Heating_SupplyTemperature) + " / Cooling: " + "-"
            End If
          Else
            _sp = LoopCADAddOnBase.MeasureInputTemplates.WaterTemperatureTemplate.ValueUnitsText(_manifold.Heating_SupplyTemperature)
          End If
          .PropertyList.Add("SWT", _sp)
          .PropertyList.Add("Flow", LoopCADAddOnBase.MeasureInputTemplates.CircuitFlowTemplate.ValueUnitsText(_manifold.FlowRate))
          ' A Nothing head loss is shown as "unknown" instead of being formatted.
          If Not _manifold.MaxHeadloss Is Nothing Then
            .PropertyList.Add("Head Loss:", LoopCADAddOnBase.MeasureInputTemplates.PressureTemplate.ValueUnitsText(_manifold.MaxHeadloss))
          Else
            .PropertyList.Add("Head Loss:", "unknown")
          End If
          Dim _lp As String = String.Empty
          If _manifold.IsRadiantCooling Then
            _lp = "Heating: " + LoopCADAddOnBase.UnitTemplates.HeatlossTemplate.ValueUnitsText(_manifold.Heating_TotalLoad) + " / Cooling: " + LoopCADAddOnBase.MeasureInputTemplates.HeatLossTemplate.ValueUnitsText(_manifold.Cooling_TotalLoad)
          Else
            _lp = LoopCADAddOnBase.UnitTemplates.HeatlossTemplate.ValueUnitsText(_manifold.Heating_TotalLoad)
          End If
          .PropertyList.Add("Total Load", _lp)
        Else
          .PropertyList.Add("SWT", "?")
          .PropertyList.Add("Flow", "?")
          .PropertyList.Add("Head Loss", "?")
          .PropertyList.Add("Total Load", "?")
        End If
      End With
      Return tipData
    End Get
  End Property

  Public Overrides Sub Delete()
    _manifold.Delete()
  End Sub

  Public Overrides Sub Render(ByVal renderer As CAD.ViewRenderer)
    ' Only manifolds already on a floorplan are highlighted. The polygon comes from the committed
    ' vector, not the one being dragged.
    If _manifold.Floorplan Is Nothing Then Return
    renderer.SetFillColor(System.Drawing.Color.Red)
    renderer.SetPen(System.Drawing.Color.Blue, 4)
    renderer.FillPolygon(_manifold.Vector.BoundingPolygon(5))
    MyBase.Render(renderer)
  End Sub

  Private Sub RenderCircuitPerimeter(ByVal circuit As Circuit, ByVal viewRenderer As ViewRenderer)
    viewRenderer.SetPen(Color.Yellow, 1, Drawing2D.DashStyle.Dash)
    viewRenderer.SetFillBrush(Color.FromArgb(128, Color.LightBlue), 3)
    viewRenderer.FillPolygon(circuit.PermimeterPolygon)
    viewRenderer.DrawPolygon(circuit.PermimeterPolygon)
  End Sub

  Public Overrides Function GetDragEntities() As DragObjectsCollection
    ' The drag preview holds a copy of the edited vector plus the wall dimension vectors measured
    ' from its midpoint.
    Dim ea As New Application.DragObjectsCollection
    ea.AddVector(_editedVector.Clone())
    ea.Add(WallEditor.GetWallPointDimensionVectors(App.AW.CurrentDocument.CurrentFloorplan, _editedVector.GetMidPoint))
    Return ea
  End Function

  Public Overrides Function GetGripPointSnap(ByVal gripPoint As GripPoint, ByVal startPoint As PointG, ByVal newPoint As PointG) As CAD.Application.Snap.SnapResult
    ' A grip move is treated as a translation of the whole manifold by the grip's offset, with no
    ' Z change. Either grip therefore moves the manifold instead of stretching it.
    Return GetTranslateSnap((newPoint.X - gripPoint.X), (newPoint.Y - gripPoint.Y), 0, newPoint)
  End Function


  Public Overrides Function GetTranslateSnap(ByVal deltaX As Double, ByVal deltaY As Double, ByVal deltaZ As Double, ByVal dragPoint As PointG) As CAD.Application.Snap.SnapResult
    ' Start by "resetting" the control point positions
    _editedVector = _originalVector.Clone
    ' _editedVector keeps this translated position even when no snap is found.
    _editedVector.Translate(deltaX, deltaY, deltaZ)
    ' The snap calculator tries to snap the translated vector onto the wall and snow-melt
    ' centerlines gathered in autoSnapGeometry.
    Dim snapResult As CAD.Application.Snap.SnapResult = CAD.Application.Snap.SnapCalculator.SnapVectorOnToVectors(_editedVector, dragPoint, autoSnapGeometry)
    If snapResult Is Nothing Then Return Nothing
    Return snapResult
  End Function

  Private Sub InitializeTabbedSnapItems()
    ' The list is cleared first so repeated calls don't add the same centerlines twice.
    autoSnapGeometry.Clear()
    autoSnapGeometry.Add(App.ApplicationWorkspace.CurrentDocument.CurrentFloorplan.Walls.CenterlineVectors)
    autoSnapGeometry.Add(App.ApplicationWorkspace.CurrentDocument.CurrentFloorplan.SnowMeltEdges.CenterlineVectors)
  End Sub

  Public Overrides Sub StartDrag(ByVal startpoint As PointG)
    ' Snap targets are refreshed at every drag start, so walls or edges changed since construction
    ' are included.
    InitializeTabbedSnapItems()
    MyBase.StartDrag(startpoint)
  End Sub

  Public Overrides ReadOnly Property GripPoints() As EditorThingCollection
    Get
      If _gripPoints.Count = 0 Then
        ' Both grips share the "CENTER" tag and sit at the two ends of the committed vector.
        _gripPoints.Add(New GripPoint(_manifold.Vector.Point1, "CENTER"))
        _gripPoints.Add(New GripPoint(_manifold.Vector.Point2, "CENTER"))
      End If
      Return _gripPoints
    End Get
  End Property

  Public Overrides Sub MoveGripPoint(ByVal gripPoint As GripPoint, ByVal startPoint As PointG, ByVal newPoint As PointG, ByVal snapResult As CAD.Application.Snap.SnapResult)
    ' The delta runs from the grip to the new point. When snapResult is not Nothing, Translate
    ' ignores the delta and uses the snapped vector instead.
    Dim moveVector As New Vector(gripPoint, newPoint)
    Translate(moveVector.DeltaX, moveVector.DeltaY, 0, snapResult)
  End Sub

  Public Overrides Sub Rotate(ByVal basePoint As PointG, ByVal angleDegrees As Double)
  End Sub

  Public Overrides Sub Translate(ByVal deltaX As Double, ByVal deltaY As Double, ByVal deltaZ As Double, ByVal snapResult As CAD.Application.Snap.SnapResult)
    If Not snapResult Is Nothing Then
      ' A snap result replaces the edited vector outright. Otherwise the move is rebuilt from the
      ' original, so repeated calls within one drag don't accumulate.
      _editedVector = snapResult.SnappedVector
    Else
      ' Start by "resetting" the vector positions
      _editedVector = _originalVector.Clone
      _editedVector.Translate(deltaX, deltaY, deltaZ)
    End If
  End Sub

  Public Overrides Sub TranslateWithSnap(ByVal deltaX As Double, ByVal deltaY As Double, ByVal deltaZ As Double, ByVal dragPoint As PointG)
    Dim snapResult As CAD.Application.Snap.SnapResult = GetTranslateSnap(deltaX, deltaY, deltaZ, dragPoint)
    If Not snapResult Is Nothing Then
      ' A snap is accepted only when its offset is shorter than the current world snap size. For
      ' example, with a snap size of 6, an offset of 4 snaps, while an offset of 8 falls back to a
      ' plain translation that overwrites the position GetTranslateSnap set.
      If snapResult.SnapOffset.Length < CAD.Application.Snap.SnapCalculator.CurrentWorldSnapSize() Then
        _editedVector = snapResult.SnappedVector
      Else
        Translate(deltaX, deltaY, deltaZ, Nothing)
      End If
    Else
      Translate(deltaX, deltaY, deltaZ, Nothing)
    End If
  End Sub
#End Region ' IOpenEditor

#Region "Popup"
  Protected Overrides Function CreatePopup() As MenuItemCollection
    Dim menuItems As New MenuItemCollection
    ' The base menu replaces the new collection, and manifold items are appended after it.
    menuItems = MyBase.CreatePopup()
    ' Quick-design documents leave out auto connect, the drawing commands, reverse numbering and
    ' circuit selection.
    If Not App.AW.CurrentDocument.RadiantQuickDesign Then
      menuItems.Add(New ButtonCommand("Auto Connect", Nothing, AddressOf StartAutoConnectManifold))
      menuItems.Add(New SeparatorMenuItem)
      menuItems.Add(New FreehandDrawCommand(_manifold.Point))
      menuItems.Add(New DrawCircuitGroupCommand(_manifold.Point))
      menuItems.Add(New SeparatorMenuItem)
    End If
    ' The label item toggles according to the label's current visibility.
    If _manifold.Label.Visible Then
      menuItems.Add(New EntityHideLabelCommand)
    Else
      menuItems.Add(New EntityShowLabelCommand)
    End If
    menuItems.Add(New SeparatorMenuItem)
    menuItems.Add(New DrawingDeleteCommand)
    menuItems.Add(New SeparatorMenuItem)
    menuItems.Add(New ButtonCommand("Rotate", Nothing, AddressOf StartRotate))
    ' The reset item appears only when some circuit has customized actuators.
    If _manifold.Circuits.HasCustomizedActuators Then
      menuItems.Add(New ResetManifoldActuatorsCommand(_manifold))
    End If
    If Not App.AW.CurrentDocument.RadiantQuickDesign Then menuItems.Add(New ManifoldReverseCircuitNumbersCommand(_manifold))
    If Not App.AW.CurrentDocument.RadiantQuickDesign Then
      If _manifold.Circuits.Count > 0 Then
        menuItems.Add(New SelectRelatedCircuitsCommand("Select All Circuits"))
      End If
    End If
    menuItems.AddSeparator
    ' Supply and return properties are offered only when the add-on enables them.
    If LoopCADAddOnBase.Instance.IsSupplyReturnEnabled Then menuItems.Add(New ShowSupplyReturnPropertiesCommand(_manifold))
    Return menuItems
  End Function

  Protected Sub StartRotate()
    Dim drawingVectors As New VectorCollection
    drawingVectors.Add(_manifold.Vector)
    ' The rotation operation is anchored at the viewport's last mouse-down point and previews the
    ' manifold's current vector.
    App.AW.MainForm.StartDrawingOperation(New RotateEntitySingleClickOperation(_manifold, App.AW.CurrentDrawingViewport.LastMouseDownPoint, drawingVectors))
  End Sub

  Protected Overrides ReadOnly Property PropertiesCaption() As String
    Get
      Return "Manifold Properties..."
    End Get
  End Property

  Private Sub StartAutoConnectManifold()
    ' Auto connection runs as a separate drawing operation on the same manifold.
    App.AW.MainForm.StartDrawingOperation(New ManifoldAutoConnectOperation(_manifold))
  End Sub
#End Region ' Popup

End Class
