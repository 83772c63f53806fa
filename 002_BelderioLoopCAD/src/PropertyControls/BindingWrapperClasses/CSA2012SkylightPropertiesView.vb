' Adapts one skylight's tab property values for data binding. Each property reads from or writes
' to the matching value holder in the wrapped SkylightTabProperties, converting wherever the
' display form differs from the stored form. Setters of Width, Length, Tilt and InternalShading
' raise PropertyChanged for the property derived from them (Area, Exposure,
' InternalShadingCoverage) so that bound controls re-read it. Exposure and the coverage text are
' masked by Tilt and InternalShading, and the two Is...Enabled flags test the same conditions. The
' nested collection applies HasChanged and DoUpdate across several such views.
Imports System.ComponentModel
Imports Belderio.CAD.Document
Imports Belderio.HeatLoss
Imports Belderio.HeatLoss.ManualJ.Fenestration
Imports System.Collections.ObjectModel

Namespace PropertyControls.BindingWrapperClasses
    Friend Class CSA2012SkylightPropertiesView
        Implements INotifyPropertyChanged

        ''' <summary>
        ''' All state lives here; the view keeps no copies, so every getter reflects the latest
        ''' value written through any holder of this object.
        ''' </summary>
        Private m_SkylightTabProperties As CSA2012SkylightPropertyValues.SkylightTabProperties

        Public Sub New(ByVal SkylightTabProperties As CSA2012SkylightPropertyValues.SkylightTabProperties)
            m_SkylightTabProperties = SkylightTabProperties
        End Sub

        Public Sub DoUpdate()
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
                ' Area is recomputed from Width and Length on every read, so a change to either
                ' must tell bindings to fetch Area again.
                m_SkylightTabProperties.Width.Value = value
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
                ' The Exposure getter depends on Tilt, so the Exposure binding is told to re-read
                ' after a tilt change.
                m_SkylightTabProperties.Tilt.Value = value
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
                ' Whether the coverage text is blank depends on the shading choice, so the
                ' coverage binding is refreshed.
                RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs("InternalShadingCoverage"))
            End Set
        End Property

        Public Property Exposure As Exposure
            Get
                ' A tilt of exactly 0 masks the stored exposure: the getter returns enum value 0,
                ' while the setter still stores what it is given, so that value shows again once
                ' Tilt is nonzero.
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
                ' Multiple values or shading set to None display as an empty string; otherwise the
                ' stored fraction is shown as a percent, e.g. 0.25 becomes "25%".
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
                ' Removes every % sign, lets Val read the leading number and divides by 100: "25%"
                ' gives 0.25, and text with no leading number, including an empty string, gives 0.
                m_SkylightTabProperties.InternalShadingCoverage.Value = Val(Replace(value, "%", "")) / 100
            End Set
        End Property

        Public ReadOnly Property Area As Units.Measure(Of Units.UnitArea)
            Get
                ' Derived from the current length and width on each read, never stored.
                Return m_SkylightTabProperties.Length.Value * m_SkylightTabProperties.Width.Value
            End Get
        End Property

        Public ReadOnly Property IsExposureEnabled As Boolean
            Get
                ' Uses the same zero-tilt test as the Exposure getter, so the control is disabled
                ' exactly when Exposure is masked.
                Return Tilt <> 0
            End Get
        End Property

        Public ReadOnly Property IsInternalShadingCoverageEnabled As Boolean
            Get
                Return InternalShading <> ManualJ.Fenestration.InternalShading.None
            End Get
        End Property

        Public Function HasChanged() As Boolean
            Return m_SkylightTabProperties.HasChanged()
        End Function

        Public Function IsHeatlossInvalidated() As Object
            Return m_SkylightTabProperties.IsHeatlossInvalidated()
        End Function

        Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

        Friend Class SkylightsPropertiesBinderCollection
            Inherits Collection(Of CSA2012SkylightPropertiesView)

            Public Function HasChanged() As Boolean
                ' Returns at the first changed item; an empty collection yields False.
                For Each item As CSA2012SkylightPropertiesView In Items
                    If (item.HasChanged()) Then
                        Return True
                    End If
                Next
                Return False
            End Function

            Public Sub DoUpdate()
                ' Updates every item in collection order, including those that report no change.
                For Each item As CSA2012SkylightPropertiesView In Items
                    item.DoUpdate()
                Next
            End Sub

        End Class

    End Class
End Namespace
