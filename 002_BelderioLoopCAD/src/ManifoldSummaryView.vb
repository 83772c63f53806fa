' Adds display text to ManifoldSummary for manifold summary tables, plus two comparers that sort
' manifolds by the number in their names. Each Text property reads a value from the base class and
' formats it through a template from LoopCADAddOnBase.MeasureInputTemplates, putting a placeholder
' in place of a missing value. The placeholder is usually "-", but "unknown" for the maximum head
' loss and an empty string for the supply-return and manifold body losses. The three constructors
' only forward to the matching base constructors, so all data comes from the base class.
' CompareManifoldsForSort and CompareManifoldForSort2 apply the same ordering, one to view objects
' and one to plain Manifold objects.
Imports Belderio.EnumHelper
Imports Belderio.LoopCAD.LoopLayout
Imports Belderio.CAD.Document
Imports Belderio.Units
Imports Belderio.CAD.Document.DrawingEntities
Imports System.Text.RegularExpressions


''' <summary>
''' Subclass some functionality of ManifoldSummary.
''' </summary>
Public Class ManifoldSummaryView : Inherits ManifoldSummary

    ''' <summary>
    ''' Templates are read from LoopCADAddOnBase.MeasureInputTemplates once per instance, at
    ''' construction.
    ''' </summary>
    Private _flowrateTemplate As MeasureInputTemplate(Of UnitVolumetricFlowRate) = LoopCADAddOnBase.MeasureInputTemplates.CircuitFlowTemplate
    Private _headlossTemplate As MeasureInputTemplate(Of UnitPressure) = LoopCADAddOnBase.MeasureInputTemplates.PressureTemplate
    Private _temperatureDropTemplate As MeasureInputTemplate(Of UnitTemperatureDiff) = LoopCADAddOnBase.MeasureInputTemplates.DesignDeltaTUnitTemplate
    Private _waterTemperatureTemplate As MeasureInputTemplate(Of UnitTemperature) = LoopCADAddOnBase.MeasureInputTemplates.WaterTemperatureTemplate

    ''' <summary>
    ''' Each constructor only forwards its arguments to the matching ManifoldSummary constructor and
    ''' adds no setup of its own.
    ''' </summary>
    Public Sub New(ByVal manifold As Manifold)
        MyBase.New(manifold)
    End Sub

    Public Sub New(ByVal document As CADDocument)
        MyBase.new(document)
    End Sub

    Public Sub New(ByVal manifoldID As String, ByVal quickPanels As QuickHeatedPanelCollection)
        MyBase.New(manifoldID, quickPanels)

    End Sub

    ''' <summary>
    ''' Orders manifolds by the number formed from all digits in the name, then by String.Compare of
    ''' the full names. Example: "M2" against "M10" gives -1 * 10 = -10 plus the name
    ''' comparison, so M2 sorts first although "M10" comes first as text. A name with no digits
    ''' counts as 0.
    ''' </summary>
    Public Shared Function CompareManifoldsForSort(ByVal manifold1 As ManifoldSummaryView, ByVal manifold2 As ManifoldSummaryView) As Integer

        ' Any exception makes the pair compare as equal instead of failing the sort, for example a
        ' Nothing name.
        Try

            Dim name1 As String = manifold1.Name
            Dim name2 As String = manifold2.Name
            ' \D strips every non-digit, so separate digit runs join: "A1-B2" becomes "12", which
            ' Val reads as 12, and a name with no digits gives an empty string, which Val reads as
            ' 0.
            Dim n1 As Double = Val(Regex.Replace(name1, "\D", ""))
            Dim n2 As Double = Val(Regex.Replace(name2, "\D", ""))
            Dim rval As Integer = n1.CompareTo(n2) * 10
            rval += String.Compare(name1, name2)

            CompareManifoldsForSort = rval

        Catch
            CompareManifoldsForSort = 0
        End Try

    End Function


    ''' <summary>
    ''' Same ordering as CompareManifoldsForSort but for Manifold objects; for example "M3" against
    ''' "M3" gives 0 * 10 + 0 = 0, and any exception, such as a Nothing manifold, also gives 0.
    ''' </summary>
    Public Shared Function CompareManifoldForSort2(ByVal man1 As Manifold, ByVal man2 As Manifold) As Integer
        Try

            Dim name1 As String = man1.Name
            Dim name2 As String = man2.Name
            ' Val returns a Double, so a long run of digits is still read as a number instead of
            ' overflowing an Integer.
            Dim n1 As Double = Val(Regex.Replace(name1, "\D", ""))
            Dim n2 As Double = Val(Regex.Replace(name2, "\D", ""))
            Dim rval As Integer = n1.CompareTo(n2) * 10
            rval += String.Compare(name1, name2)

            CompareManifoldForSort2 = rval

        Catch
            CompareManifoldForSort2 = 0
        End Try

    End Function

    ''' <summary>
    ''' These read-only accessors return the templates set at construction, and the Text properties
    ''' below format through them rather than through the fields.
    ''' </summary>
    Public ReadOnly Property FlowrateTemplate() As MeasureInputTemplate(Of UnitVolumetricFlowRate)
        Get
            Return _flowrateTemplate
        End Get
    End Property
    Public ReadOnly Property HeadlossTemplate() As MeasureInputTemplate(Of UnitPressure)
        Get
            Return _headlossTemplate
        End Get
    End Property
    Public ReadOnly Property TemperatureDropTemplate() As MeasureInputTemplate(Of UnitTemperatureDiff)
        Get
            Return _temperatureDropTemplate
        End Get
    End Property

    Public ReadOnly Property WaterTemperatureTemplate() As MeasureInputTemplate(Of UnitTemperature)
        Get
            Return _waterTemperatureTemplate

        End Get
    End Property


    Public ReadOnly Property TotalFlowrateText() As String
        Get
            If Me.TotalFlowrate Is Nothing Then
                Return "-"
            Else
                Return FlowrateTemplate.ValueText(Me.TotalFlowrate)
            End If
        End Get
    End Property

    Public ReadOnly Property ManifoldTypeText() As String
        Get
            ' VB string equality treats Nothing as equal to String.Empty, so a Nothing type name
            ' also shows "-".
            If Me.ManifoldTypeName = String.Empty Then
                Return "-"
            Else
                Return Me.ManifoldTypeName
            End If

        End Get
    End Property

    Public ReadOnly Property MaxHeadLossText() As String
        Get

            ' A missing maximum head loss shows "unknown" instead of the "-" used by the other
            ' properties.
            If Me.MaxHeadLoss Is Nothing Then
                Return "unknown"
            Else
                Return HeadlossTemplate.ValueText(Me.MaxHeadLoss)
            End If
        End Get
    End Property

    Public ReadOnly Property MinRequiredTempText() As String
        Get
            If Me.MinRequiredTemp Is Nothing Then
                Return "-"
            Else
                Return WaterTemperatureTemplate.ValueText(Me.MinRequiredTemp)
            End If
        End Get
    End Property

    Public ReadOnly Property MaxRequiredTempText() As String
        Get
            If Me.MaxRequiredTemp Is Nothing Then
                Return "-"
            Else
                Return WaterTemperatureTemplate.ValueText(Me.MaxRequiredTemp)
            End If
        End Get
    End Property

    Public ReadOnly Property SuppliedTempText() As String
        Get
            If Me.SuppliedTemp Is Nothing Then
                Return "-"
            Else
                Return WaterTemperatureTemplate.ValueText(Me.SuppliedTemp)
            End If
        End Get
    End Property

    Public ReadOnly Property MaxTempDropText() As String
        Get
            If Me.MaxTempDrop Is Nothing Then
                Return "-"
            Else
                Return TemperatureDropTemplate.ValueText(Me.MaxTempDrop)
            End If
        End Get
    End Property

    Public ReadOnly Property TempDropText() As String
        Get
            ' Both drops are required; if either is Nothing the column shows only "-".
            If Me.MinDesignTempDrop Is Nothing Or Me.MaxTempDrop Is Nothing Then
                Return "-"
            ElseIf Me.MinDesignTempDrop.ApproxEqualTo(Me.MaxTempDrop, 0.1 * UnitTemperatureDiff.Fahernheit) Or (AnyVariableDeltaT = False) Then
                Return TemperatureDropTemplate.ValueText(Me.MinDesignTempDrop)
            Else
                Return TemperatureDropTemplate.ValueText(Me.MinDesignTempDrop) & " (" & TemperatureDropTemplate.ValueText(Me.MaxTempDrop) & ")"
            End If

        End Get
    End Property

    Public ReadOnly Property SupplyReturnLengthText() As String
        Get
            ' AndAlso skips the comparison when the length is Nothing, and a zero length also
            ' shows "-", so only positive lengths are formatted.
            If Me.SupplyReturnLength IsNot Nothing AndAlso Me.SupplyReturnLength > UnitLength.Zero Then
                Return LoopCADAddOnBase.MeasureInputTemplates.CircuitLeaderLengthTemplate.ValueText(Me.SupplyReturnLength)
            Else
                Return "-"
            End If

        End Get
    End Property

    Public ReadOnly Property SupplyReturnHeadlossText() As String
        Get
            ' A missing value shows an empty string here, unlike the "-" used for most other
            ' columns.
            If Me.SupplyReturnHeadloss IsNot Nothing Then
                Return LoopCADAddOnBase.MeasureInputTemplates.PressureTemplate.ValueText(Me.SupplyReturnHeadloss)
            Else
                Return ""
            End If
        End Get
    End Property

    Public ReadOnly Property ManifoldBodylossText() As String
        Get
            ' Like the supply-return head loss, a missing body loss shows as an empty string.
            If Me.ManifoldBodyloss IsNot Nothing Then
                Return LoopCADAddOnBase.MeasureInputTemplates.PressureTemplate.ValueText(Me.ManifoldBodyloss)
            Else
                Return ""
            End If
        End Get
    End Property

    Public ReadOnly Property CircuitHeadlossText() As String
        Get
            Return LoopCADAddOnBase.MeasureInputTemplates.PressureTemplate.ValueText(Me.CircuitHeadLoss)
        End Get
    End Property


    Public ReadOnly Property FluidTypeText() As String
        Get
            ' Returned as it stands, with no template and no placeholder.
            Return Me.FluidType

        End Get
    End Property


End Class
