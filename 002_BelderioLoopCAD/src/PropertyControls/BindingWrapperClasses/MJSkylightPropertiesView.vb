' Exposes one skylight's tab property values for data binding as a view of type MJRoomDlgViewBase,
' overriding DoUpdate, HasChanged and IsHeatlossInvalidated by forwarding each to the wrapped
' SkylightTabProperties. Every bindable property reads or writes a value holder on that object,
' converting where the display form differs from storage, as with the percent text for internal
' shading coverage. Setters that feed a derived property raise PropertyChanged under that derived
' name: Width and Length for Area, Tilt for Exposure, InternalShading for InternalShadingCoverage.
' A nested collection applies HasChanged and DoUpdate across several such views.
Imports System.ComponentModel
Imports Belderio.CAD.Document
Imports Belderio.HeatLoss
Imports Belderio.HeatLoss.ManualJ.Fenestration
Imports System.Collections.ObjectModel

Namespace PropertyControls.BindingWrapperClasses
    Friend Class MJSkylightPropertiesView
        Inherits MJRoomDlgViewBase
        Implements INotifyPropertyChanged

        Private m_MJRoomDlgPropertyValues As MJRoomDlgPropertyValues
        ''' <summary>
        ''' Every bindable property reads and writes through this object, so edits made elsewhere to
        ''' it show up here on the next read.
        ''' </summary>
        Private m_SkylightTabProperties As MJRoomDlgPropertyValues.SkylightTabProperties


        Public Sub New(ByVal SkylightTabProperties As MJRoomDlgPropertyValues.SkylightTabProperties,
                       ByVal MJRoomDlgPropertyValues As MJRoomDlgPropertyValues)
            m_MJRoomDlgPropertyValues = MJRoomDlgPropertyValues
            m_SkylightTabProperties = SkylightTabProperties
        End Sub

        ''' <summary>
        ''' Overrides the base view so that a caller holding only the base type still commits this
        ''' skylight's values.
        ''' </summary>
        Public Overrides Sub DoUpdate()
            m_SkylightTabProperties.DoUpdate()
        End Sub

        Public ReadOnly Property Skylight As Skylight
            Get
                Return m_SkylightTabProperties.Skylight
            End Get
        End Property

        Public ReadOnly Property Name As String
            Get
                Return m_SkylightTabProperties.Skylight.Name
            End Get
        End Property

        Public Property Width As Units.Measure(Of Units.UnitLength)
            Get
                Return m_SkylightTabProperties.Width.Value
            End Get
            Set(value As Units.Measure(Of Units.UnitLength))
                m_SkylightTabProperties.Width.Value = value
                ' Area is the product of Width and Length, so bindings are told to re-read it.
                RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs("Area"))
            End Set
        End Property

        Public Property Length As Units.Measure(Of Units.UnitLength)
            Get
                Return m_SkylightTabProperties.Length.Value
            End Get
            Set(value As Units.Measure(Of Units.UnitLength))
                m_SkylightTabProperties.Length.Value = value
                RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs("Area"))
            End Set
        End Property

        Public Property Tilt As Double
            Get
                Return m_SkylightTabProperties.Tilt.Value
            End Get
            Set(value As Double)
                m_SkylightTabProperties.Tilt.Value = value
                ' A change in tilt can switch Exposure between its masked value 0 and the stored
                ' value.
                RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs("Exposure"))
            End Set
        End Property

        Public Property SkylightConstruction As BuildingConstruction
            Get
                Return m_SkylightTabProperties.SkylightConstruction.Value
            End Get
            Set(value As BuildingConstruction)
                m_SkylightTabProperties.SkylightConstruction.Value = value
            End Set
        End Property

        Public Property InternalShading As InternalShading
            Get
                Return m_SkylightTabProperties.InternalShading.Value
            End Get
            Set(value As InternalShading)
                m_SkylightTabProperties.InternalShading.Value = value
                RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs("InternalShadingCoverage"))
            End Set
        End Property

        Public Property Exposure As Exposure
            Get
                ' At zero tilt the stored exposure is hidden but kept; setting it still writes
                ' through.
                If (m_SkylightTabProperties.Tilt.Value = 0) Then
                    Return 0 ' Skylight always oriented towards sky hence there is no exposure property
                Else
                    Return m_SkylightTabProperties.Exposure.Value
                End If
            End Get
            Set(value As Exposure)
                m_SkylightTabProperties.Exposure.Value = value
            End Set
        End Property

        Public Property InternalShadingCoverage As String
            Get
                ' Blank for multiple values or no shading; otherwise, for example, a stored 0.5
                ' displays as "50%".
                If (m_SkylightTabProperties.InternalShadingCoverage.HasMultipleValues = False) Then
                    If (m_SkylightTabProperties.InternalShading.Value = ManualJ.Fenestration.InternalShading.None) Then
                        Return String.Empty
                    End If
                    Return (m_SkylightTabProperties.InternalShadingCoverage.Value * 100).ToString() & "%"
                Else
                    Return String.Empty
                End If
            End Get
            Set(value As String)
                ' "50%" becomes 50 through Val and then 0.5; text with no leading number gives 0.
                m_SkylightTabProperties.InternalShadingCoverage.Value = Val(Replace(value, "%", "")) / 100
            End Set
        End Property

        Public ReadOnly Property Area As Units.Measure(Of Units.UnitArea)
            Get
                ' Computed on each read from the two stored measures.
                Return m_SkylightTabProperties.Length.Value * m_SkylightTabProperties.Width.Value
            End Get
        End Property

        Public ReadOnly Property IsExposureEnabled As Boolean
            Get
                ' Same condition as the Exposure getter's zero-tilt test.
                Return Tilt <> 0
            End Get
        End Property

        Public ReadOnly Property IsInternalShadingCoverageEnabled As Boolean
            Get
                Return InternalShading <> ManualJ.Fenestration.InternalShading.None
            End Get
        End Property

        Public Overrides Function HasChanged() As Boolean
            Return m_SkylightTabProperties.HasChanged()
        End Function

        Public Overrides Function IsHeatlossInvalidated() As Object
            Return m_SkylightTabProperties.IsHeatlossInvalidated()
        End Function

        Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

        Friend Class SkylightsPropertiesBinderCollection
            Inherits Collection(Of MJSkylightPropertiesView)

            Public Function HasChanged() As Boolean
                ' Short-circuits on the first changed view; empty gives False.
                For Each item As MJSkylightPropertiesView In Items
                    If (item.HasChanged()) Then
                        Return True
                    End If
                Next
                Return False
            End Function

            Public Sub DoUpdate()
                ' Calls DoUpdate on every view, changed or not.
                For Each item As MJSkylightPropertiesView In Items
                    item.DoUpdate()
                Next
            End Sub

        End Class

    End Class
End Namespace
