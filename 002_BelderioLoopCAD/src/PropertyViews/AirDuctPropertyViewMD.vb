' Presents an air duct as read-only text for a property grid, each property reading the wrapped
' duct and formatting it through measure templates or enum descriptions. The duct arrives either
' through the constructor or through OnInit, and one of them must run before any property is read,
' since every getter dereferences it.
Imports Belderio.CAD.Application
Imports Belderio.CAD.Document
Imports Belderio.CAD.Document.DrawingEntities
Imports Belderio.CAD.Geometry
Imports Belderio.Duct

Namespace PropertyViews
Public Class AirDuctPropertyViewMD
    Inherits PropertyViewEntityBase

    Private airDuct As AirDuct

    Public Sub New(duct As AirDuct)
        airDuct = duct
    End Sub
    Public Sub New()

    End Sub

    Public Overrides Sub OnInit(entity As CADEntity)
        MyBase.OnInit(entity)
        ' The CADEntity is converted to AirDuct implicitly, so passing any other entity type
        ' raises an invalid-cast error here.
        airDuct = entity
    End Sub


    Public ReadOnly Property Name As String
        Get
            Return airDuct.Name
        End Get
    End Property


    Public ReadOnly Property FlowType As String
        Get
            ' Only Supply and Return get names; any other flow direction shows as n/a.
            Select Case airDuct.DuctFlow
                Case ConnectorFlowDirection.Supply
                    Return "Supply"
                Case ConnectorFlowDirection.Return
                    Return "Return"
                Case Else
                    Return "n/a"
            End Select
        End Get
    End Property

    Public ReadOnly Property System As String
        Get
            Return Belderio.EnumHelper.EnumHelper.GetDescription(airDuct.PathSystem)
        End Get
    End Property


    Public ReadOnly Property DuctType As String
        Get
            Return Nothing

        End Get
    End Property

    Public ReadOnly Property DesignFlow As String
        Get
            Return LoopCADAddOnBase.MeasureInputTemplates.BlowerCFMInputTemplate.ValueText(airDuct.DesignFlow)
        End Get
    End Property

    Public ReadOnly Property Velocity As String
        Get
            Return LoopCADAddOnBase.MeasureInputTemplates.AirVelocityTemplate.ValueText(airDuct.DesignVelocity)
        End Get
    End Property

    Public ReadOnly Property Path As String
        Get
            Return airDuct.Path.Text3D(True)
        End Get
    End Property

    Public ReadOnly Property Shape As String
        Get
            ' A duct with no size yet shows n/a for both shape and size.
            If airDuct.DuctSize IsNot Nothing Then
                Return Belderio.EnumHelper.EnumHelper.GetDescription(airDuct.DuctSize.Shape)
            End If

            Return "n/a"
        End Get
    End Property

    Public ReadOnly Property Size As String
        Get
            If airDuct.DuctSize IsNot Nothing Then
                ' For rectangular ducts the size is cast to MeasureRectangle and only its Width is
                ' shown; other shapes use the size's own text in inches with one decimal place
                ' (format "0.0").
                If airDuct.DuctSize.Shape = DuctShape.Rectangular Then
                    Return LoopCADAddOnBase.MeasureInputTemplates.SlabThicknessTemplate.ValueText(CType(airDuct.DuctSize, Belderio.Units.MeasureRectangle).Width)
                Else
                    Return airDuct.DuctSize.ToString(Belderio.Units.UnitLength.Inches, "0.0")
                End If
            End If

            Return "n/a"
        End Get
    End Property

    Public Overrides Function UndoText() As String
        Return "Edit Duct Settings"
    End Function
End Class
End Namespace
