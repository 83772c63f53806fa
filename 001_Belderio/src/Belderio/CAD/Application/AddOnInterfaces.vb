Imports Belderio.Units

Namespace Belderio.CAD.Application

    ''' <summary>
    ''' An add-on that prices a materials list from its own product components (parts, prices,
    ''' display groups and pricing terms of the current price file).
    ''' </summary>
    Public Interface IMaterialsList
        ''' <summary>The add-on's product component data (its catalogue of parts and prices).</summary>
        ReadOnly Property ComponentData As Object
        ''' <summary>Reads the component data again, such as after a newer price file was loaded.</summary>
        Sub ResetComponentData()
    End Interface

    ''' <summary>Shows a measure as text in a template's unit and number format.</summary>
    Public Interface IMeasureDisplayTemplate
        ''' <summary>The measure's value in the template's unit and format; empty for Nothing.</summary>
        Function ValueText(ByVal measure As MeasureBase) As String
    End Interface

    Partial Public Class ApplicationWorkspaceClass

        ''' <summary>
        ''' The product component data offered by the loaded add-on: the main add-on's when it
        ''' prices a materials list (IMaterialsList) and has some, else none.
        ''' </summary>
        Public ReadOnly Property AvailableComponentDatas As List(Of Object)
            Get
                Dim result As New List(Of Object)
                Dim materials = TryCast(m_MainAddOn, IMaterialsList)
                If materials IsNot Nothing AndAlso materials.ComponentData IsNot Nothing Then result.Add(materials.ComponentData)
                Return result
            End Get
        End Property

    End Class

End Namespace
