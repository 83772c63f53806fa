''' <summary>
''' Holds one construction's summary row (code, description, R and U values, size, and heating and
''' cooling loads) and hands each value back as display text. Both constructors store raw measures.
''' The general one leaves the perimeter at Nothing and the slab one leaves the area at Nothing.
''' Area later picks what to show by testing the area alone. Each text property formats its measure
''' through a unit template at the moment it is read, so the stored measures stay numeric.
''' </summary>
Public Class MJConstructionSummary

    ''' <summary>
    ''' General constructor for constructions sized by area; the perimeter stays Nothing, so Area
    ''' takes its area branch.
    ''' </summary>
    Public Sub New(ByVal code As String, ByVal desc As String, ByVal rValue As Belderio.Units.Measure(Of Belderio.Units.UnitRValue), ByVal uValue As Belderio.Units.Measure(Of Belderio.Units.UnitUValue), ByVal area As Belderio.Units.Measure(Of Belderio.Units.UnitArea), ByVal heating As Belderio.Units.Measure(Of Belderio.Units.UnitPower), ByVal cooling As Belderio.Units.Measure(Of Belderio.Units.UnitPower))
        mCode = code
        mDescription = desc
        mRValue = rValue
        mUValue = uValue
        mArea = area
        mPerimeter = Nothing
        mHeating = heating
        mCooling = cooling
    End Sub

    'This is for slab type
    Public Sub New(ByVal code As String, ByVal desc As String, ByVal rValue As Belderio.Units.Measure(Of Belderio.Units.UnitRValue), ByVal uValue As Belderio.Units.Measure(Of Belderio.Units.UnitUValue), ByVal perimeter As Belderio.Units.Measure(Of Belderio.Units.UnitLength), ByVal heating As Belderio.Units.Measure(Of Belderio.Units.UnitPower), ByVal cooling As Belderio.Units.Measure(Of Belderio.Units.UnitPower))
        mCode = code
        mDescription = desc
        mRValue = rValue
        mUValue = uValue
        mPerimeter = perimeter
        ' Leaving the area at Nothing is what sends Area to the perimeter branch for slab rows.
        mArea = Nothing
        mHeating = heating
        mCooling = cooling
    End Sub
    ''' <summary>
    ''' Field initializers run before either constructor body, so these templates are ready
    ''' whichever constructor builds the object.
    ''' </summary>
    Private mHeatingInputTemplate As Belderio.Units.MeasureInputTemplate(Of Belderio.Units.UnitPower) = LoopCADAddOnBase.MeasureInputTemplates.HeatLossTemplate
    Private mAreaInputTemplate As Belderio.Units.MeasureInputTemplate(Of Belderio.Units.UnitArea) = LoopCADAddOnBase.MeasureInputTemplates.RoomAreaInputTemplate
    ''' <summary>
    ''' Used only for the slab perimeter that Area shows when no area was given.
    ''' </summary>
    Private mLengthInputTemplate As Belderio.Units.MeasureInputTemplate(Of Belderio.Units.UnitLength) = LoopCADAddOnBase.MeasureInputTemplates.ExposedWallLengthInputTemplate
    Private mRValueInputTemplate As Belderio.Units.MeasureInputTemplate(Of Belderio.Units.UnitRValue) = LoopCADAddOnBase.MeasureInputTemplates.InsulationInputTemplate
    Private mUValueInputTemplate As Belderio.Units.MeasureInputTemplate(Of Belderio.Units.UnitUValue) = LoopCADAddOnBase.MeasureInputTemplates.InsulationInputTemplate_U

#Region "Private Properties"
    Private mCode As String
    Private mDescription As String
    Private mRValue As Belderio.Units.Measure(Of Belderio.Units.UnitRValue)
    Private mUValue As Belderio.Units.Measure(Of Belderio.Units.UnitUValue)
    Private mArea As Belderio.Units.Measure(Of Belderio.Units.UnitArea)
    Private mPerimeter As Belderio.Units.Measure(Of Belderio.Units.UnitLength)

    Private mHeating As Belderio.Units.Measure(Of Belderio.Units.UnitPower)
    Private mCooling As Belderio.Units.Measure(Of Belderio.Units.UnitPower)

#End Region

#Region "Public Properties"
    Public ReadOnly Property Code() As String
        Get
            Return mCode
        End Get
    End Property

    Public ReadOnly Property Description() As String
        Get
            Return mDescription
        End Get
    End Property

    ''' <summary>
    ''' Text is produced on every read from the stored measure, so nothing here caches formatted
    ''' values.
    ''' </summary>
    Public ReadOnly Property RValue() As String
        Get
            Return mRValueInputTemplate.ValueText(mRValue)
        End Get
    End Property

    Public ReadOnly Property UValue() As String
        Get
            Return mUValueInputTemplate.ValueText(mUValue)
        End Get
    End Property

    Public ReadOnly Property Area() As String
        Get
            ' The branch depends on the area alone. A slab row built with area Nothing shows its
            ' perimeter as the length template's text with " (P)" appended. Any row that has an
            ' area shows that area instead.
            If mArea Is Nothing Then
                Return mLengthInputTemplate.ValueText(mPerimeter) + " (P)"
            Else
                Return mAreaInputTemplate.ValueText(mArea)
            End If
        End Get
    End Property

    Public ReadOnly Property Heating() As String
        Get
            Return mHeatingInputTemplate.ValueText(mHeating)
        End Get
    End Property


    Public ReadOnly Property Cooling() As String
        Get
            ' Cooling is formatted with the same power template as Heating, so both loads appear
            ' in matching units.
            Return mHeatingInputTemplate.ValueText(mCooling)
        End Get
    End Property
#End Region


End Class
