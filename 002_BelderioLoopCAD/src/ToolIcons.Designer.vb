'''<summary>
'''  A strongly-typed resource class, for looking up localized strings, etc.
'''</summary>
<Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "16.0.0.0"),  _
 Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
Friend Class ToolIcons

    Private Shared resourceMan As Global.System.Resources.ResourceManager

    Private Shared resourceCulture As Global.System.Globalization.CultureInfo

    Friend Sub New()
        MyBase.New()
    End Sub

    '''<summary>
    '''  Returns the cached ResourceManager instance used by this class.
    '''</summary>
    <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Friend Shared ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
        Get
            If Object.ReferenceEquals(resourceMan, Nothing) Then
                Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("Belderio.LoopCAD.ToolIcons", GetType(ToolIcons).Assembly)
                resourceMan = temp
            End If
            Return resourceMan
        End Get
    End Property

    '''<summary>
    '''  Overrides the current thread's CurrentUICulture property for all
    '''  resource lookups using this strongly typed resource class.
    '''</summary>
    <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Friend Shared Property Culture() As Global.System.Globalization.CultureInfo
        Get
            Return resourceCulture
        End Get
        Set
            resourceCulture = value
        End Set
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Shared ReadOnly Property _5Sided() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("_5Sided", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Shared ReadOnly Property _8Sided() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("_8Sided", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Shared ReadOnly Property _error() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("_error", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Shared ReadOnly Property AddCircuitReserve() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("AddCircuitReserve", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Shared ReadOnly Property AddDuctRiser() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("AddDuctRiser", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Shared ReadOnly Property ADDMANIFOLD() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("ADDMANIFOLD", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Shared ReadOnly Property AirGrill() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("AirGrill", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Shared ReadOnly Property AirHandler() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("AirHandler", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Shared ReadOnly Property Angle() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("Angle", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Shared ReadOnly Property AutoAirGrill() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("AutoAirGrill", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Shared ReadOnly Property AutoCorrectWall() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("AutoCorrectWall", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Shared ReadOnly Property AutoSetFlowDirection() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("AutoSetFlowDirection", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Shared ReadOnly Property base_checkmark_32() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("base_checkmark_32", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Shared ReadOnly Property Calculator() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("Calculator", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Shared ReadOnly Property CalculatorHS() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("CalculatorHS", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Shared ReadOnly Property CircuitSettings() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("CircuitSettings", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Shared ReadOnly Property CircuitsTitle() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("CircuitsTitle", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Shared ReadOnly Property ConnectToManifold() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("ConnectToManifold", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Shared ReadOnly Property CShape() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("CShape", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Shared ReadOnly Property CustomCoil() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("CustomCoil", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Shared ReadOnly Property CustomRoom() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("CustomRoom", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Shared ReadOnly Property DefineCircuitGroup() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("DefineCircuitGroup", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Shared ReadOnly Property DefineCounterflowCircuit() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("DefineCounterflowCircuit", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Shared ReadOnly Property defineroom() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("defineroom", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Shared ReadOnly Property DeleteAllCircuitAreas() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("DeleteAllCircuitAreas", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Shared ReadOnly Property DeleteAutomaticLoops() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("DeleteAutomaticLoops", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Shared ReadOnly Property DrawCircuit() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("DrawCircuit", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Shared ReadOnly Property DrawCircuitArea() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("DrawCircuitArea", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Shared ReadOnly Property DrawCircuitBelowFloor() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("DrawCircuitBelowFloor", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Shared ReadOnly Property DrawDuct() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("DrawDuct", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Shared ReadOnly Property DWGIcon() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("DWGIcon", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Shared ReadOnly Property Edit_Circuit_Areas_V2() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("Edit_Circuit_Areas_V2", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Shared ReadOnly Property ExitIcon() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("ExitIcon", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Shared ReadOnly Property gallery() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("gallery", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Shared ReadOnly Property id_defineentryvector() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("id_defineentryvector", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Shared ReadOnly Property InsertCircuitAreaJog() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("InsertCircuitAreaJog", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Shared ReadOnly Property InsertWallJog() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("InsertWallJog", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Shared ReadOnly Property loops() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("loops", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Shared ReadOnly Property loops_step() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("loops_step", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Shared ReadOnly Property loopsact() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("loopsact", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Shared ReadOnly Property LShape() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("LShape", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Shared ReadOnly Property ManifoldWithTemp() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("ManifoldWithTemp", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Shared ReadOnly Property MirrorButton() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("MirrorButton", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Shared ReadOnly Property NoIcon() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("NoIcon", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Shared ReadOnly Property NoneSpecManifold() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("NoneSpecManifold", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Shared ReadOnly Property PropertiesHH() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("PropertiesHH", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Shared ReadOnly Property Rect() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("Rect", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Shared ReadOnly Property Refresh() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("Refresh", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Shared ReadOnly Property ReturnAirGrill() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("ReturnAirGrill", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Shared ReadOnly Property RoomBoundary() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("RoomBoundary", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Shared ReadOnly Property RotateClockwise() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("RotateClockwise", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Shared ReadOnly Property RotateCounterClockwise() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("RotateCounterClockwise", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Shared ReadOnly Property SnowFlake() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("SnowFlake", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Shared ReadOnly Property SplitRoom() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("SplitRoom", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Shared ReadOnly Property SShape() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("SShape", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Shared ReadOnly Property SubRooms() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("SubRooms", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Shared ReadOnly Property SupplyAirGrill() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("SupplyAirGrill", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Shared ReadOnly Property Table_32() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("Table_32", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized string.
    '''</summary>
    Friend Shared ReadOnly Property gg() As String
        Get
            Return ResourceManager.GetString("ToolIcons", resourceCulture)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Shared ReadOnly Property Trapezoid() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("Trapezoid", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Shared ReadOnly Property TShape() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("TShape", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Shared ReadOnly Property WaterSource() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("WaterSource", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property
End Class
