Imports Belderio.Units

Namespace Belderio.Quotation

    Partial Public Class StockItem

        Partial Public Class StockItemCollection

            ''' <summary>The lengths of all the pieces of stock added up.</summary>
            Public ReadOnly Property TotalStockLength As Measure(Of UnitLength)
                Get
                    Return Me.Sum(Function(s) s.Length.ConvertTo(UnitLength.Inches)) * UnitLength.Inches
                End Get
            End Property

            ''' <summary>What is left over of all the pieces of stock after their parts are cut, added up.</summary>
            Public ReadOnly Property TotalWaste As Measure(Of UnitLength)
                Get
                    Return Me.Sum(Function(s) s.Waste.ConvertTo(UnitLength.Inches)) * UnitLength.Inches
                End Get
            End Property

        End Class

    End Class

End Namespace
