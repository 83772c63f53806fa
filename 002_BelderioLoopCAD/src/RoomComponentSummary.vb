' Holds one row of display text for a room component. Each constructor formats the given measures
' into strings through shared input templates, and the properties hand those strings back, with
' "-" standing in for any column left empty. Both constructors that take arguments send the shared
' columns through _init and then set the R-value text themselves: one formats a measure, the other
' stores a caller's string as is. The parameterless constructor leaves every column empty, so
' every property except Name reads "-" until it is assigned.
Imports Belderio.HeatLoss

Public Class RoomComponentSummary
    Sub New()

    End Sub
    ''' <summary>
    ''' A Nothing rValue leaves RV empty, so it reads back as "-"; any other value is formatted with
    ''' the insulation template.
    ''' </summary>
    Sub New(name As String, widthHeight As Units.Measure(Of Units.UnitLength), length As Units.Measure(Of Units.UnitLength), rValue As Units.Measure(Of Units.UnitRValue), constructionCode As String, area As Units.Measure(Of Units.UnitArea), heatloss As Units.Measure(Of Units.UnitPower), unitHeatloss As Units.Measure(Of Units.UnitPowerFlux))
        _init(name, widthHeight, length, constructionCode, area, heatloss, unitHeatloss)
        If rValue IsNot Nothing Then Me.RV = LoopCADAddOnBase.MeasureInputTemplates.InsulationInputTemplate.ValueText(rValue)
    End Sub
    ''' <summary>
    ''' RVString is stored without formatting, so the caller owns its layout; Nothing or "" reads
    ''' back as "-".
    ''' </summary>
    Sub New(name As String, widthHeight As Units.Measure(Of Units.UnitLength), length As Units.Measure(Of Units.UnitLength), RVString As String, constructionCode As String, area As Units.Measure(Of Units.UnitArea), heatloss As Units.Measure(Of Units.UnitPower), unitHeatloss As Units.Measure(Of Units.UnitPowerFlux))
        _init(name, widthHeight, length, constructionCode, area, heatloss, unitHeatloss)
        Me.RV = RVString
    End Sub
    ''' <summary>
    ''' Any measure argument may be Nothing, which leaves its column empty and shown as "-". Name
    ''' and constructionCode are stored without a check.
    ''' </summary>
    Private Sub _init(name As String, widthHeight As Units.Measure(Of Units.UnitLength), length As Units.Measure(Of Units.UnitLength), constructionCode As String, area As Units.Measure(Of Units.UnitArea), heatloss As Units.Measure(Of Units.UnitPower), unitHeatloss As Units.Measure(Of Units.UnitPowerFlux))
        Me.Name = name
        Me.ConstructionCode = constructionCode
        If area IsNot Nothing Then
            ' A zero area clears the construction code after it was set above, so that column
            ' shows "-" while Area still shows the formatted zero; moving the assignment above
            ' below this check would undo the clear.
            If area = Units.UnitArea.Zero Then Me.ConstructionCode = String.Empty
            Me.Area = LoopCADAddOnBase.MeasureInputTemplates.RoomAreaInputTemplate.ValueText(area)
        End If
        If length IsNot Nothing Then
            ' Length and WidthHeight both use the exposed-length template, so they share one unit
            ' and precision.
            Me.Length = LoopCADAddOnBase.MeasureInputTemplates.ExposedLengthInputTemplate.ValueText(length)
        End If
        If widthHeight IsNot Nothing Then
            Me.WidthHeight = LoopCADAddOnBase.MeasureInputTemplates.ExposedLengthInputTemplate.ValueText(widthHeight)
        End If

        If heatloss IsNot Nothing Then
            Me.Heatloss = LoopCADAddOnBase.MeasureInputTemplates.HeatLossTemplate.ValueText(heatloss)
        End If
        If unitHeatloss IsNot Nothing Then
            Me.UnitHeatloss = LoopCADAddOnBase.MeasureInputTemplates.UnitLoadTemplate.ValueText(unitHeatloss)
        End If

    End Sub

    Private _name As String = String.Empty                            'default name column 1
    Private _widthHeight As String = String.Empty                     'default width/height column 2
    Private _length As String = String.Empty                          'default length column 3
    Private _rV As String = String.Empty                              'not all components will show an RValue (default is nothing, what i mean is that this will only be populated by the user if it's needed
    Private _constructionCode As String = String.Empty                'not all components will show a construction code (default is nothing, what i mean is that this will only be populated by the user if it's needed
    ''' <summary>
    ''' Backing fields start as String.Empty, so each getter's placeholder applies until a value is
    ''' assigned.
    ''' </summary>
    Private _area As String = String.Empty
    Private _heatloss As String = String.Empty
    Private _unitHeatloss As String = String.Empty

    ''' <summary>
    ''' Name is the only property with no "-" placeholder; it returns whatever was stored, including
    ''' Nothing.
    ''' </summary>
    Public Property Name As String
        Get
            Return _name
        End Get
        Set(value As String)
            _name = value
        End Set

    End Property
    ''' <summary>
    ''' Each remaining getter treats both Nothing and "" as missing and returns "-", so a caller
    ''' can't tell an unset column from one assigned an empty string.
    ''' </summary>
    Public Property WidthHeight As String
        Get
            If String.IsNullOrEmpty(_widthHeight) Then Return "-" Else Return _widthHeight
        End Get
        Set(value As String)
            _widthHeight = value
        End Set
    End Property
    Public Property Length As String
        Get
            If String.IsNullOrEmpty(_length) Then Return "-" Else Return _length
        End Get
        Set(value As String)
            _length = value
        End Set
    End Property

    Public Property Area As String
        Get
            If String.IsNullOrEmpty(_area) Then Return "-" Else Return _area
        End Get
        Set(value As String)
            _area = value
        End Set
    End Property
    Public Property RV As String
        Get
            If String.IsNullOrEmpty(_rV) Then Return "-" Else Return _rV
        End Get
        Set(value As String)
            _rV = value
        End Set
    End Property
    Public Property ConstructionCode As String
        Get
            If String.IsNullOrEmpty(_constructionCode) Then Return "-" Else Return _constructionCode
        End Get
        Set(value As String)
            _constructionCode = value
        End Set
    End Property

    Public Property Heatloss As String
        Get
            If String.IsNullOrEmpty(_heatloss) Then Return "-" Else Return _heatloss
        End Get
        Set(value As String)
            _heatloss = value
        End Set
    End Property
    Public Property UnitHeatloss As String
        Get
            If String.IsNullOrEmpty(_unitHeatloss) Then Return "-" Else Return _unitHeatloss
        End Get
        Set(value As String)
            _unitHeatloss = value
        End Set
    End Property

End Class
