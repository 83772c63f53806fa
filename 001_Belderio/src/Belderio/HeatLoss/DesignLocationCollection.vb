Namespace Belderio.HeatLoss
    ''' <summary>
    ''' A list of design locations, found by ID or by city.
    ''' </summary>
    Public Class DesignLocationCollection
        Inherits System.Collections.ObjectModel.Collection(Of DesignLocation)

        ''' <summary>The location with this ID; throws where there is none.</summary>
        Default Public Overloads ReadOnly Property Item(id As String) As DesignLocation
            Get
                For Each l In Me
                    If String.Equals(l.ID, id, StringComparison.OrdinalIgnoreCase) Then Return l
                Next
                Throw New KeyNotFoundException("No design location with ID '" & id & "'.")
            End Get
        End Property

        ''' <summary>True where a location has this ID.</summary>
        Public Function ContainsID(id As String) As Boolean
            For Each l In Me
                If String.Equals(l.ID, id, StringComparison.OrdinalIgnoreCase) Then Return True
            Next
            Return False
        End Function

        ''' <summary>The locations whose name is this city (case ignored).</summary>
        Public Function FilterByCity(city As String) As DesignLocationCollection
            Dim result As New DesignLocationCollection
            For Each l In Me
                If String.Equals(l.Name.Trim, city.Trim, StringComparison.OrdinalIgnoreCase) Then result.Add(l)
            Next
            Return result
        End Function

        ''' <summary>The locations in this province or state (case ignored).</summary>
        Public Function FilterByProvState(provState As String) As DesignLocationCollection
            Dim result As New DesignLocationCollection
            For Each l In Me
                If String.Equals(l.ProvState.Trim, provState.Trim, StringComparison.OrdinalIgnoreCase) Then result.Add(l)
            Next
            Return result
        End Function

        ''' <summary>
        ''' The location of this list in the same city and province or state as
        ''' <paramref name="location"/> (or as the listed location a custom one started from); Nothing where there is none.
        ''' </summary>
        Public Function FindEquivalentLocation(location As DesignLocation) As DesignLocation
            If location Is Nothing Then Return Nothing
            Dim wanted = If(location.BaseLocation, location)
            For Each l In FilterByCity(wanted.Name)
                If String.Equals(l.ProvState, wanted.ProvState, StringComparison.OrdinalIgnoreCase) Then Return l
            Next
            Return Nothing
        End Function

        ''' <summary>
        ''' The location of this list that stands for <paramref name="location"/> (another source's
        ''' entry, or a custom one): same city and province or state, else same city, else the
        ''' first entry of <paramref name="fallbackCity"/>, else the first entry.
        ''' </summary>
        Public Function SafeFindEquivalentLocation(location As DesignLocation, fallbackCity As String) As DesignLocation
            If Count = 0 Then Throw New InvalidOperationException("The location list is empty.")
            If location IsNot Nothing Then
                Dim wanted = If(location.BaseLocation, location)
                Dim sameCity = FilterByCity(wanted.Name)
                For Each l In sameCity
                    If String.Equals(l.ProvState, wanted.ProvState, StringComparison.OrdinalIgnoreCase) Then Return l
                Next
                If sameCity.Count > 0 Then Return sameCity(0)
            End If
            Dim fallback = FilterByCity(fallbackCity)
            If fallback.Count > 0 Then Return fallback(0)
            Return Me(0)
        End Function

        ''' <summary>A new list holding the same locations.</summary>
        Public Function Clone() As DesignLocationCollection
            Dim c As New DesignLocationCollection
            For Each l In Me
                c.Add(l)
            Next
            Return c
        End Function
    End Class
End Namespace
