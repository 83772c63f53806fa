' Presents a Manifold entity in a property grid. Each public property reads one value from the
' manifold and turns it into display text through the add-on's measure templates, and its Category
' attribute places it in a group. The manifold comes from the constructor or from OnInit, and the
' getters and IgnoreCategories read it, so one of those must run first. Many values read QDPanels
' when the document uses RadiantQuickDesign and Circuits otherwise, and values that depend on the
' design show "?" or empty text when IsValidDesign fails.
Imports Belderio.CAD.Application
Imports Belderio.CAD.Document
Imports Belderio.CAD.Document.DrawingEntities
Imports Belderio.Radiant
Imports Belderio.Units
Imports Belderio.Utility
Imports Belderio.LoopCAD.LoopLayout
Imports Belderio.Utility.CADUtilities
Imports System.Collections.Specialized
Imports System.ComponentModel

Namespace PropertyViews
Public Class ManifoldPropertyView : Inherits PropertyViewEntityBase


    ''' <summary>
    ''' These are the group names used in the Category attributes below, and IgnoreCategories
    ''' returns the cooling one, so the strings must match exactly for that grouping to line up.
    ''' </summary>
    Public Const APPEARANCECATEGORY As String = "Appearance"
    Public Const MANIFOLDCATEGORY As String = "Manifold"
    Public Const RADIANTHEATINGCATEGORY As String = "Radiant Heating"
    Public Const RADIANTCOOLINGCATEGORY As String = "Radiant Cooling"

    ''' <summary>
    ''' The parameterless constructor below leaves Manifold as Nothing, so that path relies on
    ''' OnInit to supply the entity.
    ''' </summary>
    Public Sub New(ByVal man As Manifold)
        Manifold = man
    End Sub
    Public Sub New()
    End Sub

    ''' <summary>
    ''' The manifold whose values are shown. Most members dereference it without a Nothing check, so
    ''' reading a property before it is set raises a NullReferenceException.
    ''' </summary>
    Private Manifold As Manifold
    Private labelView As New LabelPropertyView

    ''' <summary>
    ''' Returns the category names to leave out. For example, a drawing-only document with cooling
    ''' disabled yields "Design" and "Radiant Cooling", and the result is empty when neither
    ''' condition holds.
    ''' </summary>
    Public Overrides Function IgnoreCategories() As StringCollection
        Dim sc As New StringCollection

        If Manifold.Document.DesignSettings.DrawingOnly Then
            sc.Add("Design")
        End If

        If Not Manifold.Document.RadiantDesignDefaults.IsCoolingEnabled Then
            sc.Add(RADIANTCOOLINGCATEGORY)
        End If


        Return sc

    End Function
    
    ''' <summary>
    ''' The base class is initialised first, then the entity is cast. DirectCast throws
    ''' InvalidCastException when the entity is not a Manifold.
    ''' </summary>
    Public Overrides Sub OnInit(ByVal entity As CADEntity)

        MyBase.OnInit(entity)

        Manifold = DirectCast(entity, Manifold)

    End Sub

    ''' <summary>
    ''' Any exception raised while checking the heating system counts as an invalid design. Callers
    ''' then show "?" or empty text instead of letting the property grid fail.
    ''' </summary>
    Private Function IsValidDesign() As Boolean
        Try
            If Manifold.Document.RadiantHeatingSystem.IsRadiantDesignValid Then
                Return True
            End If
            Return False
        Catch
            Return False
        End Try
    End Function

    Public Overrides Function UndoText() As String
        Return "Edit Manifold"
    End Function

    ''' <summary>
    ''' Each setter in this class calls OpenForWrite before it changes the manifold. It appears that
    ''' the edit can only be recorded under the UndoText label once the entity has been opened.
    ''' </summary>
    <Category(MANIFOLDCATEGORY)>
    Public Property Name As String
        Set(ByVal value As String)
            Manifold.OpenForWrite()
            Manifold.Name = value
        End Set
        Get
            Return Manifold.Name
        End Get
    End Property

    <Category(MANIFOLDCATEGORY)>
    Public Property HeightAboveFloor As String
        Get
            ' Read and write both use ManifoldHeightTemplate, so text shown here parses back to
            ' the same height when the user edits it.
            Return LoopCADAddOnBase.MeasureInputTemplates.ManifoldHeightTemplate.ValueText(Manifold.HeightAboveFloor)
        End Get
        Set(value As String)
            Manifold.OpenForWrite()
            Manifold.HeightAboveFloor = LoopCADAddOnBase.MeasureInputTemplates.ManifoldHeightTemplate.Parse(value)
        End Set
    End Property


    <Category(MANIFOLDCATEGORY), DisplayName("# Circuits")>
    Public ReadOnly Property NumCircuits As String
        Get
            Return Manifold.NumberOfCircuits.ToString
        End Get
    End Property

    ''' <summary>
    ''' In quick design the average comes from the drawn panels, otherwise from the laid-out
    ''' circuits. CircuitLength below uses the same split and shows the range as text.
    ''' </summary>
    <Category(MANIFOLDCATEGORY), DisplayName("Avg Length")>
    Public ReadOnly Property AverageCircuitLength As String
        Get
            If Manifold.Document.RadiantQuickDesign Then
                Return LoopCADAddOnBase.MeasureInputTemplates.CircuitLengthTemplate.ValueText(Manifold.QDPanels.AverageCircuitLength)
            Else
                Return LoopCADAddOnBase.MeasureInputTemplates.CircuitLengthTemplate.ValueText(Manifold.Circuits.AverageLength)
            End If

        End Get
    End Property

    <Category(MANIFOLDCATEGORY), DisplayName("Circuit Length")>
    Public ReadOnly Property CircuitLength As String
        Get
            If Manifold.Document.RadiantQuickDesign Then
                Return Manifold.QDPanels.CircuitLengths.RangeText(LoopCADAddOnBase.MeasureInputTemplates.CircuitLengthTemplate)
            Else
                Return Manifold.Circuits.CircuitLengths.rangeText(LoopCADAddOnBase.MeasureInputTemplates.CircuitLengthTemplate)
            End If

        End Get
    End Property


    <Category(MANIFOLDCATEGORY)>
    Public ReadOnly Property ManifoldType As String
        Get
            Return Manifold.ManifoldSettings.TypeName
        End Get
    End Property

    <Category(MANIFOLDCATEGORY)>
    Public ReadOnly Property Rooms As String
        Get
            Return Manifold.RoomsServed.Names
        End Get
    End Property

    ''' <summary>
    ''' In the circuit path ZonesServed is called with False. The names come from the zones the
    ''' circuits serve, not from the rooms listed above.
    ''' </summary>
    <Category(MANIFOLDCATEGORY)>
    Public ReadOnly Property Zones As String
        Get
            If Manifold.Document.RadiantQuickDesign Then
                Return Manifold.QDPanels.Zones.NameList
            Else
                Return Manifold.Circuits.ZonesServed(False).NameList
            End If
        End Get
    End Property

    ''' <summary>
    ''' All three S/R properties wrap their reads in Try. A missing SupplyReturnInfo and any
    ''' exception both produce empty text.
    ''' </summary>
    <DisplayName("S/R Length"), Category(MANIFOLDCATEGORY), Footnote("Supply/Return length is one-way distance.")>
    Public ReadOnly Property SupplyReturnLength As String
        Get
            Try
                If Not Manifold.SupplyReturnInfo Is Nothing Then
                    Return LoopCADAddOnBase.MeasureInputTemplates.CircuitLeaderLengthTemplate.Format(Manifold.SupplyReturnInfo.Length)
                Else
                    Return String.Empty
                End If
            Catch
                Return String.Empty
            End Try
        End Get
    End Property

    <DisplayName("S/R Head Loss"), Category(MANIFOLDCATEGORY)>
    Public ReadOnly Property SupplyReturnHeadloss As String
        Get
            Try
                If Not Manifold.SupplyReturnInfo Is Nothing Then
                    Return LoopCADAddOnBase.MeasureInputTemplates.PressureTemplate.ValueText(Manifold.SupplyReturnInfo.TotalHeadloss)
                Else
                    Return String.Empty
                End If
            Catch
                Return String.Empty
            End Try
        End Get
    End Property

    <DisplayName("S/R Type"), Category(MANIFOLDCATEGORY)>
    Public ReadOnly Property SupplyReturnTubeType As String
        Get
            Try
                ' A type is shown only when supply/return info exists and its length is above
                ' zero. A zero-length run gives empty text even if a tube type ID is stored.
                If Not Manifold.SupplyReturnInfo Is Nothing AndAlso Not Manifold.SupplyReturnInfo.Length <= UnitLength.Zero Then
                    Dim tubeType As TubeType = Nothing
                    Dim tubeTypeName = Manifold.SupplyReturnInfo.TubeTypeID
                    ' The tube type is looked up by ID in the collection the provider returns for
                    ' this manifold's settings. An ID missing from that collection gives empty
                    ' text instead of an exception.
                    If LoopCADAddOnBase.RadiantProvider.SupplyReturnTubeTypes(Manifold.ManifoldSettings).Contains(tubeTypeName) Then
                        tubeType = LoopCADAddOnBase.RadiantProvider.SupplyReturnTubeTypes(Manifold.ManifoldSettings)(tubeTypeName)
                        ' A pipe-network supply/return shows the tube family name, and any other
                        ' run shows the specific tube type's text.
                        If Manifold.SupplyReturnInfo.IsPipeNetworkSR Then
                            Return tubeType.TubeTypeFamily.Name
                        Else
                            Return tubeType.Text
                        End If
                    Else
                        Return String.Empty
                    End If
                Else
                    Return String.Empty
                End If
            Catch
                Return String.Empty
            End Try
        End Get
    End Property

    <Category(MANIFOLDCATEGORY)>
    Public ReadOnly Property Area As String
        Get
            ' An invalid design gives empty text for Area, whereas TotalFlow below shows "?" in
            ' the same case.
            If IsValidDesign() Then
                If Manifold.Document.RadiantQuickDesign Then
                    Return App.AW.MeasureDisplayTemplates.AreaTemplate.Format(Manifold.qdPanels.TotalArea)
                Else
                    Return App.AW.MeasureDisplayTemplates.AreaTemplate.Format(Manifold.Circuits.TotalAreaCovered)
                End If
            Else
                Return String.Empty
            End If
        End Get
    End Property

    <Category(MANIFOLDCATEGORY)>
    Public ReadOnly Property TotalFlow As String
        Get
            If IsValidDesign() Then
                Return LoopCADAddOnBase.MeasureInputTemplates.CircuitFlowTemplate.Format(Manifold.FlowRate)

            Else
                Return "?"
            End If

        End Get
    End Property

    ''' <summary>
    ''' This property has no Category attribute, unlike its neighbours.
    ''' </summary>
    Public Property UserFlow As String
        Get
            If Not Manifold.UserFlowRate Is Nothing Then
                Return LoopCADAddOnBase.MeasureInputTemplates.CircuitFlowTemplate.Format(Manifold.UserFlowRate)
            Else
                Return String.Empty
            End If
        End Get
        Set(value As String)
            Manifold.OpenForWrite()
            ' An empty string clears the override by setting UserFlowRate to Nothing, and the
            ' getter then shows empty text again. Any other text is parsed as a flow and may throw
            ' if it does not parse.
            If value <> String.Empty Then
                Manifold.UserFlowRate = LoopCADAddOnBase.MeasureInputTemplates.CircuitFlowTemplate.Parse(value)
            Else
                Manifold.UserFlowRate = Nothing
            End If
        End Set
    End Property

    <DisplayName("Supply Temp"), Category(RADIANTHEATINGCATEGORY)>
    Public ReadOnly Property SupplyTemp As String
        Get
            ' Validity is checked before the heating flag. So an invalid design shows "?" even for
            ' a manifold that is not radiant heating, and a valid non-heating manifold shows empty
            ' text.
            If IsValidDesign() Then
                If Manifold.IsRadiantHeating Then
                    Return LoopCADAddOnBase.MeasureInputTemplates.WaterTemperatureTemplate.Format(Manifold.Heating_SupplyTemperature)

                Else
                    Return String.Empty
                End If
            Else
                Return "?"
            End If

        End Get
    End Property
    <DisplayName("Supply Temp"), Category(RADIANTCOOLINGCATEGORY)>
    Public ReadOnly Property SupplyTemp_Cooling As String
        Get
            ' The check order is the reverse of the heating version. A manifold without radiant
            ' cooling always shows empty text, and "?" appears only for cooling manifolds in an
            ' invalid design.
            If Manifold.IsRadiantCooling Then
                If IsValidDesign() Then
                    Return LoopCADAddOnBase.MeasureInputTemplates.WaterTemperatureTemplate.Format(Manifold.Cooling_SupplyTemperature)
                Else
                    Return "?"
                End If
            Else
                Return String.Empty
            End If

        End Get
    End Property
    <DisplayName("Total Load"), Category(RADIANTHEATINGCATEGORY)>
    Public ReadOnly Property TotalLoad As String
        Get
            ' Unlike the cooling total below, this does not check IsRadiantHeating, so a valid
            ' design always shows a heating load.
            If IsValidDesign() Then
                Return App.AW.MeasureDisplayTemplates.HeatlossTemplate.Format(Manifold.Heating_TotalLoad)
            Else
                Return "?"
            End If
        End Get
    End Property

    <DisplayName("Total Load"), Category(RADIANTCOOLINGCATEGORY)>
    Public ReadOnly Property TotalLoad_Cooling As String
        Get
            If Manifold.IsRadiantCooling Then
                If IsValidDesign() Then
                    Return App.AW.MeasureDisplayTemplates.HeatlossTemplate.Format(Manifold.Cooling_TotalLoad)
                Else
                    Return "?"
                End If
            Else
                Return String.Empty
            End If
        End Get
    End Property


    <Category(MANIFOLDCATEGORY), DisplayName("Tubing Size")>
    Public ReadOnly Property TubingSizes As String
        Get
            ' Gathers the distinct tube types feeding this manifold. In quick design, panels can
            ' share a type, so Contains prevents duplicates. The circuit path adds each entry from
            ' UniqueTubeTypes without a Contains check.
            Dim collection As New TubeTypeCollection

            If Manifold.Document.RadiantQuickDesign Then

                For Each panel As IQuickDrawingDesignPanelInfo In Manifold.QDPanels
                    Dim tubetype As TubeType = LoopCADAddOnBase.RadiantProvider.SafeGetTubeType(panel.TubeTypeID)
                    If Not collection.Contains(tubetype) Then collection.Add(tubetype)
                Next

            Else
                For Each entry As String In Manifold.Circuits.UniqueTubeTypes
                    collection.Add(LoopCADAddOnBase.RadiantProvider.SafeGetTubeType(entry))
                Next
            End If
            ' Only the size list is returned here. TubingTypes below builds the same collection
            ' and returns the names instead.
            Return collection.SizeListText

        End Get
    End Property


    <Category(MANIFOLDCATEGORY), DisplayName("Tubing Type")>
    Public ReadOnly Property TubingTypes As String
        Get
            ' The collection is built the same way as in TubingSizes, so any change to how types
            ' are gathered should be made in both places.
            Dim collection As New TubeTypeCollection

            If Manifold.Document.RadiantQuickDesign Then

                For Each panel As IQuickDrawingDesignPanelInfo In Manifold.QDPanels
                    Dim tubetype As TubeType = LoopCADAddOnBase.RadiantProvider.SafeGetTubeType(panel.TubeTypeID)
                    If Not collection.Contains(tubetype) Then collection.Add(tubetype)
                Next

            Else
                For Each entry As String In Manifold.Circuits.UniqueTubeTypes
                    collection.Add(LoopCADAddOnBase.RadiantProvider.SafeGetTubeType(entry))
                Next
            End If

            Return collection.NameList

        End Get
    End Property
    <Category(MANIFOLDCATEGORY), DisplayName("Total Tubing")>
    Public ReadOnly Property TotalTubingLength As String
        Get
            ' Total length is read directly from the manifold, with no quick-design branch, unlike
            ' the average and range properties.
            Return LoopCADAddOnBase.MeasureInputTemplates.CircuitLengthTemplate.ValueText(Manifold.TotalLengthOfCircuits)
        End Get
    End Property

    <Category(MANIFOLDCATEGORY)>
    Public ReadOnly Property Fluid As String
        Get
            ' The fluid comes from the supply temperature setting. Without one, the field stays
            ' empty.
            If Not Manifold.WaterTemperatureSupply Is Nothing Then
                Return Manifold.WaterTemperatureSupply.Fluid.Name
            End If
            Return String.Empty
        End Get
    End Property

    <Category(MANIFOLDCATEGORY), DisplayName("Head Loss")>
    Public ReadOnly Property Headloss As String
        Get
            ' Only the maximum head loss is shown, as a single value rather than a range.
            Return LoopCADAddOnBase.MeasureInputTemplates.PressureTemplate.ValueText(Manifold.MaxHeadloss)
        End Get
    End Property

    <Category(RADIANTHEATINGCATEGORY), DisplayName("Req'd Temp")>
    Public ReadOnly Property RequiredTemp As String
        Get
            ' The required temperature is shown without an IsValidDesign check. Only the heating
            ' flag decides between a value and empty text.
            If Manifold.IsRadiantHeating Then
                Return LoopCADAddOnBase.MeasureInputTemplates.WaterTemperatureTemplate.ValueText(Manifold.Heating_SupplyTempRequired)
            Else
                Return String.Empty
            End If
        End Get
    End Property

    <Category(RADIANTCOOLINGCATEGORY), DisplayName("Req'd Temp")>
    Public ReadOnly Property RequiredTemp_Cooling As String
        Get
            If Manifold.IsRadiantCooling Then
                Return LoopCADAddOnBase.MeasureInputTemplates.WaterTemperatureTemplate.ValueText(Manifold.Cooling_SupplyTempRequired)
            Else
                Return String.Empty
            End If
        End Get
    End Property

    <Category(MANIFOLDCATEGORY)> Public ReadOnly Property FloorTypes As String

        Get
            ' The text comes from the rooms this manifold serves, so it can differ from what the
            ' manifold's own settings would suggest.
            Return Manifold.RoomsServed.PanelTypesText


        End Get
    End Property

    ''' <summary>
    ''' This is the only property in the class that returns an Integer rather than formatted text.
    ''' </summary>
    <Category(MANIFOLDCATEGORY), DisplayName("# Actuators")>
    Public ReadOnly Property NumActuators As Integer

        Get
            Return Manifold.TotalNumberOfActuators

        End Get
    End Property

End Class
End Namespace
