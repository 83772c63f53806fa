' Shows a wall's thickness as editable text in a property view, formatting it with the
' wall-thickness input template and writing back only input that parses to a positive length.
Imports Belderio.CAD.Document
Imports Belderio.CAD.Application
Imports Belderio.CAD.Document.DrawingEntities
Imports Belderio.LoopCAD.Document
Imports Belderio.Units

Namespace PropertyViews
Public Class WallPropertyViewer
    Inherits PropertyViewEntityBase

    Private Wall As Wall

    Sub New()   'For form Designer
        MyBase.New
    End Sub
    Overrides Sub OnInit(entity As CADEntity)
        MyBase.OnInit(entity)
        ' The wall is kept from initialisation so the Width getter and setter can reach it.
        Wall = entity
    End Sub

    Public Overrides Function UndoText() As String
        Return "Undo Wall Edit"
    End Function

    Public Property Width As String
        Get
            Return App.AW.MeasureInputTemplates.WallThicknessInputTemplate.Format(Wall.Thickness)
        End Get
        Set
            Dim L As Measure(Of UnitLength)
            ' Text that fails to parse, or is zero or negative, is silently ignored and the
            ' thickness stays as it was.
            If App.AW.MeasureInputTemplates.WallThicknessInputTemplate.TryParse(Value,L) andalso L > Measure(Of UnitLength).Zero Then
                Wall.OpenForWrite
                Wall.Thickness = L
            End If
        End Set
    End Property
    
End Class
End Namespace
