Imports Belderio.Units

Namespace Belderio.CAD.Document

    ' Laying a quick panel's circuits out anew (equal shares of the area, at one or two spacings)
    ' and the lists of their lengths the circuit views show.
    Partial Public Class QuickCircuitsCollection

#Region "Layout"
        ''' <summary>
        ''' Replaces the circuits with numCircuits new ones, each covering an equal share of area at the
        ''' spacing, with the leader length given (to and from the manifold). The new layout is not
        ''' customized.
        ''' </summary>
        Public Sub SetupPanel(ByVal numCircuits As Integer, ByVal area As Measure(Of UnitArea), ByVal spacing As Measure(Of UnitLength), ByVal leaderLength As Measure(Of UnitLength))
            SetupPanel(numCircuits, area, area, spacing, spacing, leaderLength)
        End Sub

        ''' <summary>
        ''' Replaces the circuits with as many as the target length needs: the fewest whose tube in the
        ''' panel (area / spacing, shared equally) plus both leaders stays within targetLength; one when
        ''' no target is given or the leaders alone reach it.
        ''' </summary>
        Public Sub SetupPanel(ByVal targetLength As Measure(Of UnitLength), ByVal area As Measure(Of UnitArea), ByVal spacing As Measure(Of UnitLength), ByVal leaderLength As Measure(Of UnitLength))
            SetupPanel(CircuitsForTargetLength(targetLength, area, spacing, leaderLength), area, spacing, leaderLength)
        End Sub

        ''' <summary>
        ''' Replaces the circuits with numCircuits new ones laid at two spacings: each covers an equal
        ''' share of area1 at spacing1 and of the rest of totalArea at spacing2.
        ''' </summary>
        Public Sub SetupPanel(ByVal numCircuits As Integer, ByVal totalArea As Measure(Of UnitArea), ByVal area1 As Measure(Of UnitArea), ByVal spacing1 As Measure(Of UnitLength), ByVal spacing2 As Measure(Of UnitLength), ByVal leaderLength As Measure(Of UnitLength))
            Clear()
            IsCircuitsCustomized = False
            If numCircuits <= 0 OrElse totalArea Is Nothing Then Exit Sub
            If area1 Is Nothing OrElse area1 > totalArea Then area1 = totalArea
            Dim area2 As Measure(Of UnitArea) = totalArea - area1
            Dim leader As Double = If(leaderLength Is Nothing, 0, leaderLength.ConvertTo(UnitLength.Inches))
            For i As Integer = 1 To numCircuits
                Dim c As New QuickCircuit
                c.Area1 = area1 / numCircuits
                c.Spacing1 = spacing1
                c.Area2 = area2 / numCircuits
                c.Spacing2 = If(spacing2, spacing1)
                c.LeaderLength = leader
                Add(c)
            Next
        End Sub

        ''' <summary>
        ''' The fewest circuits whose share of the tube in the panel (area / spacing) plus both leaders
        ''' stays within targetLength: ceiling(tube / (target - 2 x leader)); one without a target or when
        ''' the leaders alone reach it; zero without tube.
        ''' </summary>
        Public Shared Function CircuitsForTargetLength(ByVal targetLength As Measure(Of UnitLength), ByVal area As Measure(Of UnitArea), ByVal spacing As Measure(Of UnitLength), ByVal leaderLength As Measure(Of UnitLength)) As Integer
            If area Is Nothing OrElse spacing Is Nothing OrElse spacing.RawValue <= 0 OrElse area.RawValue <= 0 Then Return 0
            Dim tube As Measure(Of UnitLength) = area / spacing
            If targetLength Is Nothing Then Return 1
            Dim perCircuit As Double = targetLength.RawValue - 2 * If(leaderLength Is Nothing, 0, leaderLength.RawValue)
            If perCircuit <= 0 Then Return 1
            Return Math.Max(1, CInt(Math.Ceiling(tube.RawValue / perCircuit - 0.000000001)))
        End Function

        ''' <summary>Gives every circuit the leader length (to and from the manifold).</summary>
        Public Sub SetLeaderLength(ByVal leaderLength As Measure(Of UnitLength))
            Dim leader As Double = If(leaderLength Is Nothing, 0, leaderLength.ConvertTo(UnitLength.Inches))
            For Each c In Me
                c.LeaderLength = leader
            Next
        End Sub
#End Region

#Region "Lists"
        ''' <summary>The longest circuit's whole tube (in the panel plus leaders); zero without circuits.</summary>
        Public ReadOnly Property MaxLength As Measure(Of UnitLength)
            Get
                Dim result As Measure(Of UnitLength) = UnitLength.Zero
                For Each c In Me
                    result = Measure(Of UnitLength).Max(result, c.TotalLength)
                Next
                Return result
            End Get
        End Property

        ''' <summary>The circuits' whole tube lengths, for their range.</summary>
        Public ReadOnly Property CircuitLengthList As LengthCollection
            Get
                Dim result As New LengthCollection
                For Each c In Me
                    result.Add(c.TotalLength)
                Next
                Return result
            End Get
        End Property

        ''' <summary>The circuits' leader lengths, for their range.</summary>
        Public ReadOnly Property LeaderLengthList As LengthCollection
            Get
                Dim result As New LengthCollection
                For Each c In Me
                    result.Add(c.LeaderLength * UnitLength.Inches)
                Next
                Return result
            End Get
        End Property

        ''' <summary>The spacings the circuits are laid at (each area that has tube), for their range.</summary>
        Public Function SpacingList() As LengthCollection
            Dim result As New LengthCollection
            For Each c In Me
                If c.Spacing1 IsNot Nothing AndAlso c.Area1.RawValue > 0 Then result.Add(c.Spacing1)
                If c.Spacing2 IsNot Nothing AndAlso c.Area2.RawValue > 0 Then result.Add(c.Spacing2)
            Next
            Return result
        End Function
#End Region

    End Class

End Namespace
