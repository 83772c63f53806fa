Imports System.Collections.ObjectModel
Imports Belderio.Units

Namespace Belderio.Duct

    ''' <summary>
    ''' An outlet or inlet at the end of a duct run (a supply or return grille) with the load of
    ''' the space it serves and the air flows the sizing gives it.
    ''' </summary>
    Public Class AirTerminal

#Region "Fields"
        Private m_ID As String
        Private m_HeatingLoad As Measure(Of UnitPower) = Measure(Of UnitPower).Zero
        Private m_CoolingLoad As Measure(Of UnitPower) = Measure(Of UnitPower).Zero
        Private m_HeatingFlow As Measure(Of UnitVolumetricFlowRate)
        Private m_CoolingFlow As Measure(Of UnitVolumetricFlowRate)
        Private m_AssociatedReturnID As String = String.Empty
#End Region

        ''' <summary>
        ''' A terminal with the ID.
        ''' </summary>
        Public Sub New(ByVal id As String)
            m_ID = id
        End Sub

#Region "Properties"
        ''' <summary>The ID of the grille the terminal stands for.</summary>
        Public Property ID As String
            Get
                Return m_ID
            End Get
            Set(ByVal value As String)
                m_ID = value
            End Set
        End Property

        ''' <summary>The heating load of the space served.</summary>
        Public Property HeatingLoad As Measure(Of UnitPower)
            Get
                Return m_HeatingLoad
            End Get
            Set(ByVal value As Measure(Of UnitPower))
                m_HeatingLoad = If(value, Measure(Of UnitPower).Zero)
            End Set
        End Property

        ''' <summary>The sensible cooling load of the space served.</summary>
        Public Property CoolingLoad As Measure(Of UnitPower)
            Get
                Return m_CoolingLoad
            End Get
            Set(ByVal value As Measure(Of UnitPower))
                m_CoolingLoad = If(value, Measure(Of UnitPower).Zero)
            End Set
        End Property

        ''' <summary>The heating air flow; Nothing until sized.</summary>
        Public Property HeatingFlow As Measure(Of UnitVolumetricFlowRate)
            Get
                Return m_HeatingFlow
            End Get
            Set(ByVal value As Measure(Of UnitVolumetricFlowRate))
                m_HeatingFlow = value
            End Set
        End Property

        ''' <summary>The cooling air flow; Nothing when there is no cooling load.</summary>
        Public Property CoolingFlow As Measure(Of UnitVolumetricFlowRate)
            Get
                Return m_CoolingFlow
            End Get
            Set(ByVal value As Measure(Of UnitVolumetricFlowRate))
                m_CoolingFlow = value
            End Set
        End Property

        ''' <summary>The ID of the return grille that takes this supply grille's air.</summary>
        Public Property AssociatedReturnID As String
            Get
                Return m_AssociatedReturnID
            End Get
            Set(ByVal value As String)
                m_AssociatedReturnID = value
            End Set
        End Property

        ''' <summary>The larger of the heating and cooling flows; zero until sized.</summary>
        Public ReadOnly Property DesignFlow As Measure(Of UnitVolumetricFlowRate)
            Get
                Dim h = If(m_HeatingFlow, Measure(Of UnitVolumetricFlowRate).Zero)
                Dim c = If(m_CoolingFlow, Measure(Of UnitVolumetricFlowRate).Zero)
                Return Measure(Of UnitVolumetricFlowRate).Max(h, c)
            End Get
        End Property
#End Region

    End Class

    ''' <summary>
    ''' Ducts of a duct model.
    ''' </summary>
    Public Class DuctModelCollection
        Inherits Collection(Of Duct)
    End Class

    ''' <summary>
    ''' A duct of a duct system model: its length, shape and material, the fittings' equivalent
    ''' length, the runouts branching off its end, the terminal at its end, and, once sized, its
    ''' air flow, size and velocity.
    ''' </summary>
    Public Class Duct

#Region "Fields"
        Private m_Name As String = String.Empty
        Private ReadOnly m_DuctType As DuctType
        Private m_Length As Measure(Of UnitLength)
        Private ReadOnly m_Shape As DuctShape
        Private ReadOnly m_Material As DuctMaterial
        Private m_FittingEquivalentLength As Measure(Of UnitLength) = Measure(Of UnitLength).Zero
        Private ReadOnly m_Runouts As New DuctModelCollection
        Private m_AirTerminal As AirTerminal
        Private m_Source As Object
        Private m_DesignFlow As Measure(Of UnitVolumetricFlowRate) = Measure(Of UnitVolumetricFlowRate).Zero
        Private m_FinalSize As DuctSize = New DuctSize
        Private m_Velocity As Measure(Of UnitVelocity) = Measure(Of UnitVelocity).Zero
#End Region

        ''' <summary>
        ''' A duct of the type, length, shape and material.
        ''' </summary>
        Public Sub New(ByVal ductType As DuctType, ByVal length As Measure(Of UnitLength), ByVal shape As DuctShape, ByVal material As DuctMaterial)
            m_DuctType = ductType
            m_Length = If(length, Measure(Of UnitLength).Zero)
            m_Shape = shape
            m_Material = material
        End Sub

#Region "Properties"
        ''' <summary>The duct's name.</summary>
        Public Property Name As String
            Get
                Return m_Name
            End Get
            Set(ByVal value As String)
                m_Name = value
            End Set
        End Property

        ''' <summary>How the duct is run.</summary>
        Public ReadOnly Property DuctType As DuctType
            Get
                Return m_DuctType
            End Get
        End Property

        ''' <summary>The duct's measured length.</summary>
        Public Property Length As Measure(Of UnitLength)
            Get
                Return m_Length
            End Get
            Set(ByVal value As Measure(Of UnitLength))
                m_Length = value
            End Set
        End Property

        ''' <summary>The duct's shape.</summary>
        Public ReadOnly Property Shape As DuctShape
            Get
                Return m_Shape
            End Get
        End Property

        ''' <summary>What the duct is made of.</summary>
        Public ReadOnly Property Material As DuctMaterial
            Get
                Return m_Material
            End Get
        End Property

        ''' <summary>The equivalent length of the duct's fittings.</summary>
        Public Property FittingEquivalentLength As Measure(Of UnitLength)
            Get
                Return m_FittingEquivalentLength
            End Get
            Set(ByVal value As Measure(Of UnitLength))
                m_FittingEquivalentLength = If(value, Measure(Of UnitLength).Zero)
            End Set
        End Property

        ''' <summary>The measured length plus the fittings' equivalent length.</summary>
        Public ReadOnly Property EffectiveLength As Measure(Of UnitLength)
            Get
                Return m_Length + m_FittingEquivalentLength
            End Get
        End Property

        ''' <summary>The ducts branching off the duct's end.</summary>
        Public ReadOnly Property Runouts As DuctModelCollection
            Get
                Return m_Runouts
            End Get
        End Property

        ''' <summary>The terminal at the duct's end, or Nothing.</summary>
        Public Property AirTerminal As AirTerminal
            Get
                Return m_AirTerminal
            End Get
            Set(ByVal value As AirTerminal)
                m_AirTerminal = value
            End Set
        End Property

        ''' <summary>The drawing object the duct stands for.</summary>
        Public Property Source As Object
            Get
                Return m_Source
            End Get
            Set(ByVal value As Object)
                m_Source = value
            End Set
        End Property

        ''' <summary>The air flow the duct carries: all the flows of the terminals downstream.</summary>
        Public Property DesignFlow As Measure(Of UnitVolumetricFlowRate)
            Get
                Return m_DesignFlow
            End Get
            Set(ByVal value As Measure(Of UnitVolumetricFlowRate))
                m_DesignFlow = value
            End Set
        End Property

        ''' <summary>The size chosen for the duct.</summary>
        Public Property FinalSize As DuctSize
            Get
                Return m_FinalSize
            End Get
            Set(ByVal value As DuctSize)
                m_FinalSize = value
            End Set
        End Property

        ''' <summary>The air velocity at the final size.</summary>
        Public Property Velocity As Measure(Of UnitVelocity)
            Get
                Return m_Velocity
            End Get
            Set(ByVal value As Measure(Of UnitVelocity))
                m_Velocity = value
            End Set
        End Property
#End Region

#Region "Methods"
        ''' <summary>
        ''' Adds a runout of the length branching off the duct's end, of the duct's type, shape and
        ''' material, and returns it.
        ''' </summary>
        Public Function AddRunout(ByVal name As String, ByVal length As Measure(Of UnitLength)) As Duct
            Dim runout As New Duct(m_DuctType, length, m_Shape, m_Material) With {.Name = name}
            m_Runouts.Add(runout)
            Return runout
        End Function

        ''' <summary>
        ''' The duct and every duct downstream of it, the duct first.
        ''' </summary>
        Public Function SelfAndDownstream() As DuctModelCollection
            Dim result As New DuctModelCollection
            result.Add(Me)
            For Each r In m_Runouts
                For Each d In r.SelfAndDownstream()
                    result.Add(d)
                Next
            Next
            Return result
        End Function
#End Region

    End Class

    ''' <summary>
    ''' An air handler and the supply and return duct runs it serves: its blower flows, external
    ''' static pressure and block loads in, and the total effective length and design friction
    ''' rate out (see <see cref="Calculations"/>).
    ''' </summary>
    Public Class AirHandler

#Region "Fields"
        Private m_BlockHeatingLoad As Measure(Of UnitPower) = Measure(Of UnitPower).Zero
        Private m_BlockCoolingLoad As Measure(Of UnitPower) = Measure(Of UnitPower).Zero
        Private m_ESP As Measure(Of UnitPressure) = Measure(Of UnitPressure).Zero
        Private m_HeatingFlow As Measure(Of UnitVolumetricFlowRate) = Measure(Of UnitVolumetricFlowRate).Zero
        Private m_CoolingFlow As Measure(Of UnitVolumetricFlowRate) = Measure(Of UnitVolumetricFlowRate).Zero
        Private ReadOnly m_SupplyDucts As New DuctModelCollection
        Private ReadOnly m_ReturnDucts As New DuctModelCollection
        Private m_TELTotal As Measure(Of UnitLength) = Measure(Of UnitLength).Zero
        Private m_FrictionRate As Measure(Of UnitFrictionRate) = Measure(Of UnitFrictionRate).Zero
#End Region

#Region "Properties"
        ''' <summary>The building's heating load.</summary>
        Public Property Block_HeatingLoad As Measure(Of UnitPower)
            Get
                Return m_BlockHeatingLoad
            End Get
            Set(ByVal value As Measure(Of UnitPower))
                m_BlockHeatingLoad = value
            End Set
        End Property

        ''' <summary>The building's sensible cooling load.</summary>
        Public Property Block_CoolingLoad As Measure(Of UnitPower)
            Get
                Return m_BlockCoolingLoad
            End Get
            Set(ByVal value As Measure(Of UnitPower))
                m_BlockCoolingLoad = value
            End Set
        End Property

        ''' <summary>The external static pressure the blower gives the ducts.</summary>
        Public Property ESP As Measure(Of UnitPressure)
            Get
                Return m_ESP
            End Get
            Set(ByVal value As Measure(Of UnitPressure))
                m_ESP = If(value, Measure(Of UnitPressure).Zero)
            End Set
        End Property

        ''' <summary>The blower's heating air flow.</summary>
        Public Property HeatingFlow As Measure(Of UnitVolumetricFlowRate)
            Get
                Return m_HeatingFlow
            End Get
            Set(ByVal value As Measure(Of UnitVolumetricFlowRate))
                m_HeatingFlow = If(value, Measure(Of UnitVolumetricFlowRate).Zero)
            End Set
        End Property

        ''' <summary>The blower's cooling air flow.</summary>
        Public Property CoolingFlow As Measure(Of UnitVolumetricFlowRate)
            Get
                Return m_CoolingFlow
            End Get
            Set(ByVal value As Measure(Of UnitVolumetricFlowRate))
                m_CoolingFlow = If(value, Measure(Of UnitVolumetricFlowRate).Zero)
            End Set
        End Property

        ''' <summary>The supply runs leaving the air handler.</summary>
        Public ReadOnly Property SupplyDucts As DuctModelCollection
            Get
                Return m_SupplyDucts
            End Get
        End Property

        ''' <summary>The return runs entering the air handler.</summary>
        Public ReadOnly Property ReturnDucts As DuctModelCollection
            Get
                Return m_ReturnDucts
            End Get
        End Property

        ''' <summary>Every supply duct, runs and runouts.</summary>
        Public ReadOnly Property AllDownstreamSupplyDucts As DuctModelCollection
            Get
                Return Flatten(m_SupplyDucts)
            End Get
        End Property

        ''' <summary>Every return duct, runs and runouts.</summary>
        Public ReadOnly Property AllDownstreamReturnDucts As DuctModelCollection
            Get
                Return Flatten(m_ReturnDucts)
            End Get
        End Property

        ''' <summary>The total effective length: the longest supply path plus the longest return path.</summary>
        Public Property TELTotal As Measure(Of UnitLength)
            Get
                Return m_TELTotal
            End Get
            Set(ByVal value As Measure(Of UnitLength))
                m_TELTotal = value
            End Set
        End Property

        ''' <summary>The design friction rate the ducts are sized at.</summary>
        Public Property FrictionRate As Measure(Of UnitFrictionRate)
            Get
                Return m_FrictionRate
            End Get
            Set(ByVal value As Measure(Of UnitFrictionRate))
                m_FrictionRate = value
            End Set
        End Property
#End Region

        Private Shared Function Flatten(ByVal runs As DuctModelCollection) As DuctModelCollection
            Dim result As New DuctModelCollection
            For Each run In runs
                For Each d In run.SelfAndDownstream()
                    result.Add(d)
                Next
            Next
            Return result
        End Function

    End Class

End Namespace
