Imports System.Collections.ObjectModel
Imports System.ComponentModel
Imports Belderio.Library

Namespace Belderio.Duct.ManualD.FlexibleDucting

    ''' <summary>
    ''' How a flexible duct is installed: stretched or compressed, and how far apart its supports
    ''' are (sag grows with the spacing).
    ''' </summary>
    Public Enum FlexDuctSagCompressionScheme
        <Description("Fully stretched")> Stretched = 0
        <Description("Stretched, supported every 4 ft")> StretchedSupport4ft = 1
        <Description("Stretched, supported every 5 ft")> StretchedSupport5ft = 2
        <Description("Compressed, supported every 4 ft")> CompressedSupport4ft = 3
        <Description("Compressed, supported every 5 ft")> CompressedSupport5ft = 4
    End Enum

    ''' <summary>
    ''' A scheme as listed: its name and value.
    ''' </summary>
    Public Class FlexDuctSagCompressionSchemeItem
        Private ReadOnly m_SchemeType As FlexDuctSagCompressionScheme

        ''' <summary>The item of the scheme.</summary>
        Public Sub New(ByVal schemeType As FlexDuctSagCompressionScheme)
            m_SchemeType = schemeType
        End Sub

        ''' <summary>The scheme.</summary>
        Public ReadOnly Property SchemeType As FlexDuctSagCompressionScheme
            Get
                Return m_SchemeType
            End Get
        End Property

        ''' <summary>The scheme's description.</summary>
        Public ReadOnly Property Name As String
            Get
                Return Belderio.EnumHelper.EnumHelper.GetDescription(m_SchemeType)
            End Get
        End Property

        ''' <summary>The name.</summary>
        Public Overrides Function ToString() As String
            Return Name
        End Function
    End Class

    ''' <summary>
    ''' A list of schemes to choose from.
    ''' </summary>
    Public Class FlexDuctSagCompressionSchemeList
        Inherits Collection(Of FlexDuctSagCompressionSchemeItem)

        ''' <summary>
        ''' The item of the scheme, or Nothing when the list does not hold it.
        ''' </summary>
        Public Function GetByEnum(ByVal scheme As FlexDuctSagCompressionScheme) As FlexDuctSagCompressionSchemeItem
            Return Me.FirstOrDefault(Function(i) i.SchemeType = scheme)
        End Function
    End Class

    ''' <summary>
    ''' The schemes of stretched and of compressed flexible duct.
    ''' </summary>
    Public NotInheritable Class FlexDuctSagCompressionLists

        Private Sub New()
        End Sub

        ''' <summary>The schemes of stretched duct.</summary>
        Public Shared Function GetFlexDuctUncompressedValues() As FlexDuctSagCompressionSchemeList
            Dim l As New FlexDuctSagCompressionSchemeList
            l.Add(New FlexDuctSagCompressionSchemeItem(FlexDuctSagCompressionScheme.Stretched))
            l.Add(New FlexDuctSagCompressionSchemeItem(FlexDuctSagCompressionScheme.StretchedSupport4ft))
            l.Add(New FlexDuctSagCompressionSchemeItem(FlexDuctSagCompressionScheme.StretchedSupport5ft))
            Return l
        End Function

        ''' <summary>The schemes of compressed duct.</summary>
        Public Shared Function GetFlexDuctCompressedValues() As FlexDuctSagCompressionSchemeList
            Dim l As New FlexDuctSagCompressionSchemeList
            l.Add(New FlexDuctSagCompressionSchemeItem(FlexDuctSagCompressionScheme.CompressedSupport4ft))
            l.Add(New FlexDuctSagCompressionSchemeItem(FlexDuctSagCompressionScheme.CompressedSupport5ft))
            Return l
        End Function

    End Class

    ''' <summary>
    ''' How flexible duct is installed by default: its sag and compression scheme and, when
    ''' compressed, by how many percent of its length.
    ''' </summary>
    Public Class FlexDuctSettings
        Implements IObjectState, INotifyPropertyChanged

        Private m_SagCompressionScheme As FlexDuctSagCompressionScheme = FlexDuctSagCompressionScheme.Stretched
        Private m_CompressionPercent As Integer

        ''' <summary>Raised when a setting changes.</summary>
        Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

        ''' <summary>The sag and compression scheme.</summary>
        Public Property SagCompressionScheme As FlexDuctSagCompressionScheme
            Get
                Return m_SagCompressionScheme
            End Get
            Set(ByVal value As FlexDuctSagCompressionScheme)
                If m_SagCompressionScheme = value Then Return
                m_SagCompressionScheme = value
                RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(NameOf(SagCompressionScheme)))
            End Set
        End Property

        ''' <summary>How much the duct is compressed, percent of its stretched length (0 to 100).</summary>
        Public Property CompressionPercent As Integer
            Get
                Return m_CompressionPercent
            End Get
            Set(ByVal value As Integer)
                value = Math.Max(0, Math.Min(100, value))
                If m_CompressionPercent = value Then Return
                m_CompressionPercent = value
                RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(NameOf(CompressionPercent)))
            End Set
        End Property

        ''' <summary>The settings' state.</summary>
        Public Function SaveState() As Storage Implements IObjectState.SaveState
            Dim s As New Storage
            s.WriteValue("SagCompressionScheme", CInt(m_SagCompressionScheme))
            s.WriteValue("CompressionPercent", m_CompressionPercent)
            Return s
        End Function

        ''' <summary>Sets the settings from a saved state.</summary>
        Public Sub RestoreState(ByVal storage As Storage) Implements IObjectState.RestoreState
            SagCompressionScheme = CType(storage.ReadInteger("SagCompressionScheme", 0), FlexDuctSagCompressionScheme)
            CompressionPercent = storage.ReadInteger("CompressionPercent", 0)
        End Sub
    End Class

End Namespace
