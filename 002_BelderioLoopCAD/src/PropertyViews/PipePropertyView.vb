' Presents a pipe as read-only text in a property grid, formatting length and flow through the
' add-on's circuit templates. A Points property lists the path's control points in a multiline
' editor, and IgnoreProperties removes it from the grid unless the application is in prototype
' mode. The pipe comes from the constructor or OnInit and must be set before any property is read.
Imports Belderio.CAD.Document
Imports Belderio.CAD.Document.DrawingEntities
Imports Belderio.CAD.Geometry
Imports Belderio.CAD.Application

Namespace PropertyViews
Public Class PipePropertyView
    Inherits PropertyViewEntityBase

    Private pipe As Pipe

    Public Sub New()


    End Sub

    Public Sub New(ByVal pipe As Pipe)
        Me.pipe = pipe
    End Sub

    Public Overrides Sub OnInit(entity As CADEntity)
        MyBase.OnInit(entity)
        ' Implicit conversion from CADEntity to Pipe; any other entity type fails here with an
        ' invalid-cast error.
        pipe = entity
    End Sub

    Public Overrides Function UndoText() As String
        Return "Edit Pipe"
    End Function

    Public ReadOnly Property Domain() As String
        Get
            Return pipe.Domain.ToString()
        End Get
    End Property
    Public ReadOnly Property SystemType() As String
        Get
            Return pipe.PathSystem.ToString()
        End Get
    End Property
    Public ReadOnly Property Layer() As String
        Get
            Return pipe.LayerName
        End Get
    End Property
    Public ReadOnly Property TubeFamilyID() As String
        Get
            Return pipe.TubeFamilyID
        End Get
    End Property
    Public ReadOnly Property TubeTypeID() As String
        Get
            Return pipe.TubeTypeID
        End Get
    End Property

    Public ReadOnly Property AutoSize() As Boolean
        Get
            Return pipe.AutoSize
        End Get
    End Property

    Public ReadOnly Property AutoHeight() As Boolean
        Get
            Return pipe.AutoHeight
        End Get
    End Property

    Public ReadOnly Property Length() As String
        Get
            Return LoopCADAddOnBase.MeasureInputTemplates.CircuitLengthTemplate.ValueText(pipe.Length)
        End Get
    End Property
    Public ReadOnly Property FlowRate() As String
        Get
            Return LoopCADAddOnBase.MeasureInputTemplates.CircuitFlowTemplate.ValueText(pipe.FlowRate)
        End Get
    End Property

    <ComponentModel.Editor(GetType(ComponentModel.Design.MultilineStringEditor), GetType(System.Drawing.Design.UITypeEditor))>
    Public Property Points() As String
        Get
            Dim pointsString As String = String.Empty
            For Each p In pipe.Path.ControlPoints
                ' Each point becomes one line ending in "; ", so a pipe with three control points
                ' yields three lines.
                pointsString &= p.Text3D & "; " & vbNewLine
            Next

            Return pointsString
        End Get
        Set(value As String)

        End Set
    End Property

    Public Overrides Function IgnoreProperties() As System.Collections.Specialized.StringCollection
        ' Starts from the base class's list so its exclusions are kept, then adds Points outside
        ' prototype mode.
        Dim ignore = MyBase.IgnoreProperties()
        If Not App.AW.PrototypeMode Then
            ignore.Add("Points")
        End If

        Return ignore
    End Function

End Class
End Namespace
