' Checks that GetServiceApplicationString names the LC2, HC2 and PC2 editions and gives an empty
' string otherwise, even for lowercase.
Imports Belderio.LoopCAD.WebServiceCalls

Public Class WebServiceCallsTests

    <Fact>
    Public Sub ServiceApplicationStringNamesEachEditionAndNothingElse()
        Assert.Equal("LoopCAD", GetServiceApplicationString("LC2"))
        Assert.Equal("HeatCAD", GetServiceApplicationString("HC2"))
        Assert.Equal("PlumbingCAD", GetServiceApplicationString("PC2"))
        Assert.Equal(String.Empty, GetServiceApplicationString("lc2"))
    End Sub

End Class
