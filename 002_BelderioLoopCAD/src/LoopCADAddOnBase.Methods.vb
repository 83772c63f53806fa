Imports Belderio.CAD.Application
Imports Belderio.CAD.Document
Imports Belderio.CAD.Document.DesignValidation
Imports Belderio.Radiant
Imports Belderio.LoopCAD.Configuration
Imports Belderio.LoopCAD.PropertyControls

' The part of the add-on base that holds its heat loss and snow melt methods.
Partial Public MustInherit Class LoopCADAddOnBase

#Region "Fields"
    ''' <summary>The snow melt load methods the add-on offers, by ID.</summary>
    Protected ReadOnly m_SnowMeltMethods As New SnowMeltMethodCollection
#End Region

#Region "Methods"
    ''' <summary>The heat loss methods of the program (CSA F280-90 is the legacy one) and the snow melt methods.</summary>
    Private Sub AddMethods()
        m_HeatlossMethods.Add(New ManualHeatlossMethod)
        m_HeatlossMethods.Add(New ManualHeatlossWithBacklossMethod)
        m_HeatlossMethods.Add(New ASHRAEHeatloss)
        m_HeatlossMethods.Add(New CSAHeatloss)
        m_HeatlossMethods.Add(New CSA2012Heatloss)
        m_HeatlossMethods.Add(New ManualJHeatloss)
        m_SnowMeltMethods.Add(New ManualSnowMeltMethod)
        m_SnowMeltMethods.Add(New PipeSizingSnowMeltMethod)
        m_SnowMeltMethods.Add(New ASHRAESnowMeltMethod)
    End Sub

    ''' <summary>The snow melt load methods the add-on offers.</summary>
    Public ReadOnly Property SnowMeltMethods As SnowMeltMethodCollection
        Get
            Return m_SnowMeltMethods
        End Get
    End Property

    ''' <summary>
    ''' The snow melt method with methodID; for an ID the add-on does not offer, the pipe sizing
    ''' method, or the manual one when that is not offered either.
    ''' </summary>
    Public Function SafeGetSnowMeltMethod(methodID As String) As ISnowMeltMethod
        If methodID IsNot Nothing AndAlso m_SnowMeltMethods.Contains(methodID) Then Return m_SnowMeltMethods(methodID)
        If m_SnowMeltMethods.Contains(PipeSizingSnowMeltMethod.MethodID) Then Return m_SnowMeltMethods(PipeSizingSnowMeltMethod.MethodID)
        If m_SnowMeltMethods.Contains(ManualSnowMeltMethod.MethodID) Then Return m_SnowMeltMethods(ManualSnowMeltMethod.MethodID)
        Return New ManualSnowMeltMethod
    End Function

    ''' <summary>The snow melt method of document's radiant design defaults; as SafeGetSnowMeltMethod.</summary>
    Public Function SafeGetSnowMeltMethod(document As CADDocument) As ISnowMeltMethod
        Return SafeGetSnowMeltMethod(document.RadiantDesignDefaults.SnowMeltMethodID)
    End Function
#End Region

End Class
