Imports LORVAVEX.MINETRA.CoreFoundation.Welravia.DataLayer
Imports Xunit

Public Class WelraviaLayerTests
    <Fact>
    Public Sub NewMenuItemTakesTheNextFreeKeyOfItsLevel()
        ' Keys of other levels ("02", "010301") and gaps do not count; the highest sibling does.
        Assert.Equal("0104", CLS_NIVMEN00.NextChildCode("01", {"0101", "0103", "02", "010301", Nothing}))
        ' With an empty parent and no siblings, the first key is "01", one two-digit step.
        Assert.Equal("01", CLS_NIVMEN00.NextChildCode(String.Empty, New String() {}))
    End Sub

    <Fact>
    Public Sub AFullMenuLevelRefusesAHundredthItem()
        ' The keys 0501 to 0599 take every two-digit slot under "05".
        Dim Siblings = Enumerable.Range(1, 99).Select(Function(n) "05" & n.ToString("00"))
        Assert.Throws(Of InvalidOperationException)(Function() CLS_NIVMEN00.NextChildCode("05", Siblings))
    End Sub

    <Fact>
    Public Sub RibbonFieldValuesAreReadOnlyFromKnownColumns()
        ' The lower-case name matches and comes back with the column's own spelling.
        Assert.Equal("Order", CLS_RibbonConfiguration.RibbonColumn("order"))
        ' A known column name with more text after it does not match, and it is refused.
        Assert.Throws(Of ArgumentException)(Function() CLS_RibbonConfiguration.RibbonColumn("Order]; DROP TABLE X --"))
    End Sub
End Class
