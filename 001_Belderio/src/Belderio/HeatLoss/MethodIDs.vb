Imports Belderio.Units

Namespace Belderio.HeatLoss.CSAF28012
    ''' <summary>The CSA F280-12 heat loss and gain method: its identity.</summary>
    Public NotInheritable Class CSAF28012
        Private Sub New()
        End Sub

        ''' <summary>Key of the method (the source name its locations carry).</summary>
        Public Const MethodID As String = Belderio.HeatLoss.CSA2012.CSA2012Data.Source

        ''' <summary>The constructions a new CSA F280-12 project starts with (a fresh set each read).</summary>
        Public Shared ReadOnly Property DefaultConstructions As CSADefaultConstructions
            Get
                Return New CSADefaultConstructions
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Typical constructions of a new Canadian house, to start a project with (values in RSI, m²·K/W;
    ''' they are common code-level assemblies, not values from the standard's tables).
    ''' </summary>
    Public Class CSADefaultConstructions
        ''' <summary>Double glazed low-e window, USI 1.8 (RSI 0.56), SHGC 0.4.</summary>
        Public Property Window As BuildingConstruction = New WindowConstruction("Double glazed low-e", 0.56 * UnitRValue.RSI, 0.4) With {.StructureType = StructureConstructionTypes.Window}
        ''' <summary>Insulated steel door, RSI 0.7.</summary>
        Public Property Door As BuildingConstruction = New BuildingConstruction("Insulated steel door", 0.7 * UnitRValue.RSI) With {.StructureType = StructureConstructionTypes.Door}
        ''' <summary>2x6 wood frame with RSI 3.5 batts, RSI 3.08 effective.</summary>
        Public Property Wall As BuildingConstruction = New BuildingConstruction("2x6 wood frame, RSI 3.5 batt", 3.08 * UnitRValue.RSI) With {.StructureType = StructureConstructionTypes.Wall}
        ''' <summary>200 mm concrete basement wall with an RSI 2.1 framed interior, RSI 2.11 effective.</summary>
        Public Property BasementWall As BuildingConstruction = New BuildingConstruction("200 mm concrete, RSI 2.1 interior", 2.11 * UnitRValue.RSI) With {.StructureType = StructureConstructionTypes.BasementWall}
        ''' <summary>Ceiling under a vented attic, RSI 8.67.</summary>
        Public Property Roof As BuildingConstruction = New BuildingConstruction("Attic, RSI 8.8 insulation", 8.67 * UnitRValue.RSI) With {.StructureType = StructureConstructionTypes.Roof}
        ''' <summary>Double glazed skylight, USI 2.8 (RSI 0.36), SHGC 0.4.</summary>
        Public Property Skylight As BuildingConstruction = New BuildingGlazingConstruction("Double glazed skylight", 0.36 * UnitRValue.RSI, 0.4) With {.StructureType = StructureConstructionTypes.Skylight}
        ''' <summary>Wood floor over an unheated space with RSI 4.9 batts, RSI 4.67 effective.</summary>
        Public Property UnheatedFloor As BuildingConstruction = New BuildingConstruction("Wood floor, RSI 4.9 batt", 4.67 * UnitRValue.RSI) With {.StructureType = StructureConstructionTypes.UnheatedFloor}
    End Class
End Namespace

Namespace Belderio.HeatLoss.ManualJ
    ''' <summary>The Manual J heat loss method's key, as the method classes are known by.</summary>
    Public NotInheritable Class ManualJHeatloss
        Private Sub New()
        End Sub

        ''' <summary>Key of the method.</summary>
        Public Const MethodID As String = ManualJ.MethodID
    End Class
End Namespace

Namespace Belderio.HeatLoss.CSA2012
    ''' <summary>The CSA F280-12 heat loss method's key, as the method classes are known by.</summary>
    Public NotInheritable Class CSA2012Heatloss
        Private Sub New()
        End Sub

        ''' <summary>Key of the method.</summary>
        Public Const MethodID As String = Belderio.HeatLoss.CSAF28012.CSAF28012.MethodID
    End Class
End Namespace

Namespace Belderio.HeatLoss.CSA
    ''' <summary>The CSA F280-M90 heat loss method's key, as the method classes are known by.</summary>
    Public NotInheritable Class CSAHeatloss
        Private Sub New()
        End Sub

        ''' <summary>Key of the method.</summary>
        Public Const MethodID As String = CSAF280.MethodID
    End Class

    ''' <summary>The ASHRAE heat loss method's key, as the method classes are known by.</summary>
    Public NotInheritable Class ASHRAEHeatloss
        Private Sub New()
        End Sub

        ''' <summary>Key of the method.</summary>
        Public Const MethodID As String = Belderio.HeatLoss.ASHRAE.ASHRAE.MethodID
    End Class
End Namespace

Namespace Belderio.HeatLoss
    ''' <summary>The user entered (manual) heat loss method's key, as the method classes are known by.</summary>
    Public NotInheritable Class ManualHeatlossMethod
        Private Sub New()
        End Sub

        ''' <summary>Key of the method.</summary>
        Public Const MethodID As String = Manual.Manual.MethodID
    End Class
End Namespace
