''' <summary>
''' Holds one glazing summary row and returns each stored measure as display text, formatted when
''' read. Besides the code, description, R and U values, area and loads, it keeps an SHGC value and
''' an exposure enum that is turned into its description text. Unlike the construction summary, it
''' has a single constructor and always shows area, with no perimeter case.
''' </summary>
Public Class MJGlazingSummary
    Public Sub New(ByVal code As String, ByVal desc As String, ByVal rValue As Belderio.Units.Measure(Of Belderio.Units.UnitRValue), ByVal uValue As Belderio.Units.Measure(Of Belderio.Units.UnitUValue), ByVal SHGC As Double, ByVal area As Belderio.Units.Measure(Of Belderio.Units.UnitArea), ByVal heating As Belderio.Units.Measure(Of Belderio.Units.UnitPower), ByVal cooling As Belderio.Units.Measure(Of Belderio.Units.UnitPower), ByVal exposure As Belderio.HeatLoss.ManualJ.Fenestration.Exposure)
        mCode = code
        mDescription = desc
        mRValue = rValue
        mUValue = uValue
        mSHGC = SHGC
        mArea = area
        mHeating = heating
        mCooling = cooling
        mExposure = exposure
    End Sub

#Region "Private Properties"
    Private mCode As String
    Private mDescription As String
    Private mRValue As Belderio.Units.Measure(Of Belderio.Units.UnitRValue)
    Private mUValue As Belderio.Units.Measure(Of Belderio.Units.UnitUValue)
    ''' <summary>
    ''' Kept as a plain Double, so SHGC is the one property that reaches callers as a number rather
    ''' than formatted text.
    ''' </summary>
    Private mSHGC As Double
    Private mArea As Belderio.Units.Measure(Of Belderio.Units.UnitArea)

    Private mHeating As Belderio.Units.Measure(Of Belderio.Units.UnitPower)
    Private mCooling As Belderio.Units.Measure(Of Belderio.Units.UnitPower)
    Private mExposure As Belderio.HeatLoss.ManualJ.Fenestration.Exposure
    ''' <summary>
    ''' Initializers run before the constructor body, so every template is in place before any
    ''' property can be read.
    ''' </summary>
    Private mHeatingInputTemplate As Belderio.Units.MeasureInputTemplate(Of Belderio.Units.UnitPower) = LoopCADAddOnBase.MeasureInputTemplates.HeatLossTemplate
    Private mAreaInputTemplate As Belderio.Units.MeasureInputTemplate(Of Belderio.Units.UnitArea) = LoopCADAddOnBase.MeasureInputTemplates.RoomAreaInputTemplate
    ''' <summary>
    ''' R and U here use the suspended insulation templates rather than the ones the construction
    ''' summary uses, so the two row types may format these values differently.
    ''' </summary>
    Private mRValueInputTemplate As Belderio.Units.MeasureInputTemplate(Of Belderio.Units.UnitRValue) = LoopCADAddOnBase.MeasureInputTemplates.SuspendedInsulationInputTemplate
    Private mUValueInputTemplate As Belderio.Units.MeasureInputTemplate(Of Belderio.Units.UnitUValue) = LoopCADAddOnBase.MeasureInputTemplates.SuspendedInsulationInverseInputTemplate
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

    Public ReadOnly Property SHGC() As Double
        Get
            Return mSHGC
        End Get
    End Property

    Public ReadOnly Property Area() As String
        Get
            Return mAreaInputTemplate.ValueText(mArea)
        End Get
    End Property

    Public ReadOnly Property Heating() As String
        Get
            Return mHeatingInputTemplate.ValueText(mHeating)
        End Get
    End Property

    Public ReadOnly Property Cooling() As String
        Get
            ' Cooling shares the power template with Heating, so both loads appear in the same
            ' units.
            Return mHeatingInputTemplate.ValueText(mCooling)
        End Get
    End Property

    Public ReadOnly Property Exposure() As String
        Get
            ' Returns the enum's description text rather than its member name, via the enum
            ' helper.
            Return Belderio.EnumHelper.EnumHelper.GetDescription(mExposure)
        End Get
    End Property
#End Region

End Class
