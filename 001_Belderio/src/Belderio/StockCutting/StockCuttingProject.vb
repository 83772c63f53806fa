Imports System.Collections.ObjectModel

Namespace Belderio.StockCutting

    ''' <summary>
    ''' The settings of a cutting calculation.
    ''' </summary>
    Public Class CuttingSettings

#Region "Fields"
        Private m_SafetyFactorPercent As Double
        Private m_MinOffCutLength As Double
        Private m_GroupingFactor As Double = 1
#End Region

#Region "Properties"
        ''' <summary>
        ''' The percentage added to every part's length before it is cut.
        ''' </summary>
        Public Property SafetyFactorPercent As Double
            Get
                Return m_SafetyFactorPercent
            End Get
            Set(ByVal value As Double)
                m_SafetyFactorPercent = Math.Max(0, value)
            End Set
        End Property

        ''' <summary>
        ''' The shortest leftover that is still cut from; a piece of stock with less left takes
        ''' no more parts.
        ''' </summary>
        Public Property MinOffCutLength As Double
            Get
                Return m_MinOffCutLength
            End Get
            Set(ByVal value As Double)
                m_MinOffCutLength = Math.Max(0, value)
            End Set
        End Property

        ''' <summary>
        ''' How much leftover is traded for keeping a group's parts on one piece of stock: a piece
        ''' already holding the part's group is taken instead of the tightest fit while its
        ''' leftover is at most this many times the tightest leftover. 1 or less always takes the
        ''' tightest fit.
        ''' </summary>
        Public Property GroupingFactor As Double
            Get
                Return m_GroupingFactor
            End Get
            Set(ByVal value As Double)
                m_GroupingFactor = value
            End Set
        End Property
#End Region

    End Class

    ''' <summary>
    ''' How hard a cutting calculation searches: FAST packs once opening the longest stock,
    ''' QUICK also tries opening each stock length and keeps the best, DETAILED also tries to
    ''' empty the least used pieces into the others' leftovers.
    ''' </summary>
    Public Class OptimizationLevel

#Region "Fields"
        Private ReadOnly m_Name As String
        Private ReadOnly m_TryEachStockLength As Boolean
        Private ReadOnly m_Consolidate As Boolean
#End Region

        ''' <summary>
        ''' A level by name and what it tries.
        ''' </summary>
        Public Sub New(ByVal name As String, ByVal tryEachStockLength As Boolean, ByVal consolidate As Boolean)
            m_Name = name
            m_TryEachStockLength = tryEachStockLength
            m_Consolidate = consolidate
        End Sub

#Region "Properties"
        ''' <summary>The level's name.</summary>
        Public ReadOnly Property Name As String
            Get
                Return m_Name
            End Get
        End Property

        ''' <summary>True when a packing is tried opening each stock length.</summary>
        Public ReadOnly Property TryEachStockLength As Boolean
            Get
                Return m_TryEachStockLength
            End Get
        End Property

        ''' <summary>True when the least used pieces are emptied into the others where they fit.</summary>
        Public ReadOnly Property Consolidate As Boolean
            Get
                Return m_Consolidate
            End Get
        End Property
#End Region

    End Class

    ''' <summary>
    ''' The optimization levels by name.
    ''' </summary>
    Public Class OptimizationLevelCollection
        Inherits KeyedCollection(Of String, OptimizationLevel)

        ''' <summary>
        ''' An empty collection, names compared ignoring case.
        ''' </summary>
        Public Sub New()
            MyBase.New(StringComparer.OrdinalIgnoreCase)
        End Sub

        Protected Overrides Function GetKeyForItem(ByVal item As OptimizationLevel) As String
            Return item.Name
        End Function
    End Class

    ''' <summary>
    ''' Cuts parts (circuit lengths) from stock (tubing coils): packs the parts, longest first,
    ''' into the piece of stock they fit tightest, opening new pieces as needed, then gives each
    ''' piece the shortest stock that holds its parts. Parts longer than any stock are left
    ''' unassigned. Preferred stock is used before other stock.
    ''' </summary>
    Public Class StockCuttingProject

#Region "Constants"
        Private Const Tolerance As Double = 0.000001
#End Region

#Region "Fields"
        Private ReadOnly m_Settings As New CuttingSettings
        Private ReadOnly m_OptimizationItems As New OptimizationLevelCollection
        Private m_OptimizationLevel As OptimizationLevel
        Private ReadOnly m_Stock As New StockList
        Private ReadOnly m_Lengths As New PartList
        Private m_Solution As Solution
#End Region

#Region "Constructors"
        ''' <summary>
        ''' An empty project at the QUICK level.
        ''' </summary>
        Public Sub New()
            m_OptimizationItems.Add(New OptimizationLevel("FAST", False, False))
            m_OptimizationItems.Add(New OptimizationLevel("QUICK", True, False))
            m_OptimizationItems.Add(New OptimizationLevel("DETAILED", True, True))
            m_OptimizationLevel = m_OptimizationItems("QUICK")
        End Sub
#End Region

#Region "Properties"
        ''' <summary>The calculation's settings.</summary>
        Public ReadOnly Property Settings As CuttingSettings
            Get
                Return m_Settings
            End Get
        End Property

        ''' <summary>The levels available: FAST, QUICK and DETAILED.</summary>
        Public ReadOnly Property OptimizationItems As OptimizationLevelCollection
            Get
                Return m_OptimizationItems
            End Get
        End Property

        ''' <summary>The level the calculation runs at.</summary>
        Public Property OptimizationLevel As OptimizationLevel
            Get
                Return m_OptimizationLevel
            End Get
            Set(ByVal value As OptimizationLevel)
                m_OptimizationLevel = value
            End Set
        End Property

        ''' <summary>The stock to cut from.</summary>
        Public ReadOnly Property Stock As StockList
            Get
                Return m_Stock
            End Get
        End Property

        ''' <summary>The parts to cut.</summary>
        Public ReadOnly Property Lengths As PartList
            Get
                Return m_Lengths
            End Get
        End Property

        ''' <summary>The result of the last Calculate, or Nothing.</summary>
        Public ReadOnly Property Solution As Solution
            Get
                Return m_Solution
            End Get
        End Property
#End Region

#Region "Calculate"
        ''' <summary>
        ''' Cuts the parts from the stock and sets Solution. Of the packings the level tries, the
        ''' one leaving fewest parts unassigned, then using least stock length, then fewest pieces
        ''' is kept.
        ''' </summary>
        Public Sub Calculate()
            Dim factor = 1 + m_Settings.SafetyFactorPercent / 100.0
            Dim pieces As New List(Of PartLength)
            For Each p In m_Lengths
                For i = 1 To Math.Max(0, p.Quantity)
                    pieces.Add(New PartLength(p, p.Length * factor))
                Next
            Next
            ' Longest first; ties kept together by group, then part number, so runs repeat.
            pieces = pieces.OrderByDescending(Function(p) p.Length).ThenBy(Function(p) p.Part.Info, StringComparer.Ordinal).ThenBy(Function(p) p.PartNumber, StringComparer.Ordinal).ToList()

            Dim stock = m_Stock.Where(Function(s) s.Length > 0 AndAlso s.Quantity <> 0).ToList()
            Dim openings As New List(Of Double?) From {Nothing}
            If m_OptimizationLevel Is Nothing OrElse m_OptimizationLevel.TryEachStockLength Then
                For Each l In stock.Select(Function(s) s.Length).Distinct()
                    openings.Add(l)
                Next
            End If

            Dim best As Solution = Nothing
            For Each opening In openings
                Dim candidate = Pack(pieces, stock, opening)
                If m_OptimizationLevel IsNot Nothing AndAlso m_OptimizationLevel.Consolidate Then Consolidate(candidate, stock)
                If best Is Nothing OrElse IsBetter(candidate, best) Then best = candidate
            Next
            m_Solution = best
        End Sub

        Private Shared Function IsBetter(ByVal a As Solution, ByVal b As Solution) As Boolean
            If a.UnAssignedParts.Count <> b.UnAssignedParts.Count Then Return a.UnAssignedParts.Count < b.UnAssignedParts.Count
            If Math.Abs(a.TotalStockLength - b.TotalStockLength) > Tolerance Then Return a.TotalStockLength < b.TotalStockLength
            Return a.CutPatterns.Count < b.CutPatterns.Count
        End Function

        ''' <summary>
        ''' One packing: each piece goes onto the open stock it fits (see PatternFor); when none
        ''' takes it a new piece of stock is opened, of the opening length when given and it fits,
        ''' else the longest available; at the end every piece of stock is cut down to the shortest
        ''' that holds its parts.
        ''' </summary>
        Private Function Pack(ByVal pieces As List(Of PartLength), ByVal stock As List(Of StockListItem), ByVal opening As Double?) As Solution
            Dim result As New Solution
            Dim used As New Dictionary(Of StockListItem, Integer)
            For Each s In stock
                used(s) = 0
            Next
            For Each piece In pieces
                Dim pattern = PatternFor(result.CutPatterns, piece)
                If pattern Is Nothing Then
                    Dim s = OpeningStock(stock, used, piece.Length, opening)
                    If s Is Nothing Then
                        result.UnAssignedParts.Add(piece)
                        Continue For
                    End If
                    used(s) += 1
                    pattern = New CutPattern(s)
                    result.CutPatterns.Add(pattern)
                End If
                pattern.Parts.Add(piece)
            Next
            CutDown(result, stock, used)
            Return result
        End Function

        ''' <summary>
        ''' The open piece the part fits tightest; a piece already holding the part's group wins
        ''' while its leftover is at most GroupingFactor times the tightest. Nothing when none fits.
        ''' </summary>
        Private Function PatternFor(ByVal patterns As IEnumerable(Of CutPattern), ByVal piece As PartLength) As CutPattern
            Dim fits = patterns.Where(Function(c) c.Remaining >= m_Settings.MinOffCutLength - Tolerance AndAlso c.Remaining - piece.Length >= -Tolerance).ToList()
            If fits.Count = 0 Then Return Nothing
            Dim tightest = fits.OrderBy(Function(c) c.Remaining).First()
            If m_Settings.GroupingFactor > 1 Then
                Dim limit = (tightest.Remaining - piece.Length) * m_Settings.GroupingFactor + Tolerance
                Dim grouped = fits.Where(Function(c) c.Parts.Any(Function(p) p.Part.Info = piece.Part.Info) AndAlso c.Remaining - piece.Length <= limit).OrderBy(Function(c) c.Remaining).FirstOrDefault()
                If grouped IsNot Nothing Then Return grouped
            End If
            Return tightest
        End Function

        Private Shared Function Available(ByVal s As StockListItem, ByVal used As Dictionary(Of StockListItem, Integer)) As Boolean
            Return s.Quantity < 0 OrElse used(s) < s.Quantity
        End Function

        ''' <summary>
        ''' The stock to open for a piece of the length: preferred stock when any preferred fits;
        ''' the opening length when given and available, else the longest.
        ''' </summary>
        Private Shared Function OpeningStock(ByVal stock As List(Of StockListItem), ByVal used As Dictionary(Of StockListItem, Integer), ByVal length As Double, ByVal opening As Double?) As StockListItem
            Dim fits = stock.Where(Function(s) Available(s, used) AndAlso s.Length >= length - Tolerance).ToList()
            If fits.Any(Function(s) s.Preferred) Then fits = fits.Where(Function(s) s.Preferred).ToList()
            If fits.Count = 0 Then Return Nothing
            If opening.HasValue Then
                Dim chosen = fits.FirstOrDefault(Function(s) Math.Abs(s.Length - opening.Value) <= Tolerance)
                If chosen IsNot Nothing Then Return chosen
            End If
            Return fits.OrderByDescending(Function(s) s.Length).First()
        End Function

        ''' <summary>
        ''' Gives each piece the shortest available stock that holds its parts, preferred stock
        ''' first.
        ''' </summary>
        Private Shared Sub CutDown(ByVal solution As Solution, ByVal stock As List(Of StockListItem), ByVal used As Dictionary(Of StockListItem, Integer))
            For Each pattern In solution.CutPatterns.OrderBy(Function(c) c.UsedLength).ToList()
                used(pattern.Stock) -= 1
                Dim need = pattern.UsedLength
                Dim fits = stock.Where(Function(s) Available(s, used) AndAlso s.Length >= need - Tolerance).ToList()
                If fits.Any(Function(s) s.Preferred) Then fits = fits.Where(Function(s) s.Preferred).ToList()
                If fits.Count > 0 Then pattern.Stock = fits.OrderBy(Function(s) s.Length).First()
                used(pattern.Stock) += 1
            Next
        End Sub

        ''' <summary>
        ''' Empties the least used pieces, one at a time, into the others when all their parts fit
        ''' there, then cuts the stock down again. A piece may grow to the longest stock that is
        ''' not limited in number.
        ''' </summary>
        Private Sub Consolidate(ByVal solution As Solution, ByVal stock As List(Of StockListItem))
            Dim unlimited = stock.Where(Function(s) s.Quantity < 0).Select(Function(s) s.Length).DefaultIfEmpty(0).Max()
            Dim changed = True
            While changed
                changed = False
                For Each victim In solution.CutPatterns.OrderBy(Function(c) c.UsedLength).ToList()
                    Dim others = solution.CutPatterns.Where(Function(c) c IsNot victim).ToList()
                    Dim spare = others.ToDictionary(Function(c) c, Function(c) Math.Max(c.Stock.Length, unlimited) - c.UsedLength)
                    Dim moves As New List(Of KeyValuePair(Of PartLength, CutPattern))
                    For Each piece In victim.Parts.OrderByDescending(Function(p) p.Length)
                        Dim target = others.Where(Function(c) spare(c) - piece.Length >= -Tolerance).OrderBy(Function(c) spare(c)).FirstOrDefault()
                        If target Is Nothing Then
                            moves = Nothing
                            Exit For
                        End If
                        spare(target) -= piece.Length
                        moves.Add(New KeyValuePair(Of PartLength, CutPattern)(piece, target))
                    Next
                    If moves IsNot Nothing Then
                        For Each m In moves
                            m.Value.Parts.Add(m.Key)
                        Next
                        solution.CutPatterns.Remove(victim)
                        changed = True
                        Exit For
                    End If
                Next
            End While
            Dim used As New Dictionary(Of StockListItem, Integer)
            For Each s In stock
                used(s) = solution.CutPatterns.Where(Function(c) c.Stock Is s).Count()
            Next
            CutDown(solution, stock, used)
        End Sub
#End Region

    End Class

End Namespace
