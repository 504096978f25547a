Imports Xunit

''' <summary>
''' Loads the report with different item, store and include-zero query values and compares the
''' header labels and the flattened grid rows with the seeded data. One test inserts a batch with no
''' purchase rate and deletes it in a Finally block. Others check filtering, zero-stock rows and the
''' alert shown when nothing matches.
''' </summary>
Public Class ReportViewTests

    <Fact>
    Public Sub ReportShowsHeaderStoresItemsBatchesAndTotals()
        ' The Uname query value is expected back in lblPrintedUser.
        Dim html = Fetch(ReportUrl("All", "All", "N", "pharmacist1"))

        Assert.Equal("Hilltop Test Hospital", LabelText(html, "lblHotel"))
        Assert.Equal("Line One, Line Two, Line Three", LabelText(html, "lblAddress"))
        Assert.Equal("555-0100", LabelText(html, "lblContactDtls"))
        Assert.Equal("Stock In Hand Report ", LabelText(html, "lblBanner"))
        ' The expected run date is today's date, formatted dd/MM/yyyy when the assertion runs.
        Assert.Equal("Run Date : " & Date.Now.ToString("dd/MM/yyyy"), LabelText(html, "lbldateselect"))
        Assert.Equal("pharmacist1", LabelText(html, "lblPrintedUser"))

        Dim rows = GridRows(html)
        ' Sort(3, 2) orders only rows 3 and 4, which are batches B1 and B2; rows 0 to 2 are the
        ' column header, the store and the item.
        rows.Sort(3, 2, StringComparer.Ordinal) ' the batches of one item come in no set order
        ' Each value is price times stock: 2.00 × 10.50 = 21.00 and 3.00 × 4.00 = 12.00, giving an
        ' item total of 33.00. Adding Beta's 30.00 gives the 63.00 grand total.
        Assert.Equal({
            "Item|Batch No|Con Flag|Expiry Dt|Purchase Price|Stock On Hand|Value (Rs.)",
            "Store :    Alpha Outlet",
            "First Test Item",
            "|B1|No|31/01/2090|2.00|10.50|21.00",
            "|B2|No|30/06/2091|3.00|4.00|12.00",
            "Itemwise Total|33.00",
            "Store Wise Total Value|33.00",
            "Store :    Beta Store",
            "Second Test Item",
            "|S1|No|31/12/2092|1.50|20.00|30.00",
            "Itemwise Total|30.00",
            "Store Wise Total Value|30.00",
            "*** Grand Total ***|63.00"}, rows) ' without the expired batch BX
    End Sub

    <Fact>
    Public Sub BatchWithoutPurchaseRateShowsBlankPriceAndValue()
        ' Batch N1 of I3 in ST1 has a NULL purchase rate and shows 5.00 in stock.
        RunSql("INSERT INTO PSTMEDSTOCK VALUES ('ST1', 'I3', 'N1', DATE '2093-03-31', NULL, 6.00, 5)")
        Try
            ' The NULL rate leaves the price and value cells blank, while the item, store and
            ' grand totals show 0.00.
            Assert.Equal({
                "Item|Batch No|Con Flag|Expiry Dt|Purchase Price|Stock On Hand|Value (Rs.)",
                "Store :    Beta Store",
                "Zero Stock Item",
                "|N1|No|31/03/2093||5.00|",
                "Itemwise Total|0.00",
                "Store Wise Total Value|0.00",
                "*** Grand Total ***|0.00"}, GridRows(Fetch(ReportUrl("I3", "ST1", "N"))))
        Finally
            RunSql("DELETE FROM PSTMEDSTOCK WHERE ITC_BATCHNO = 'N1'")
        End Try
    End Sub

    <Fact>
    Public Sub ItemAndStoreCodesEachNarrowTheRows()
        Dim item = GridRows(Fetch(ReportUrl("I2", "All", "N")))
        Assert.Contains("|S1|No|31/12/2092|1.50|20.00|30.00", item)
        Assert.DoesNotContain("First Test Item", item)

        Dim store = GridRows(Fetch(ReportUrl("All", "OU1", "N")))
        Assert.Contains("First Test Item", store)
        Assert.DoesNotContain("Second Test Item", store)

        ' I1 has no stock in ST1, so the grid renders no rows, not even the header.
        Dim both = GridRows(Fetch(ReportUrl("I1", "ST1", "N")))
        Assert.Empty(both)
    End Sub

    <Fact>
    Public Sub IncludeZeroAddsZeroStockItems()
        Dim withZero = GridRows(Fetch(ReportUrl("All", "All", "Y")))
        Dim at = withZero.IndexOf("Zero Stock Item")
        Assert.True(at > withZero.IndexOf("Store :    Beta Store"))
        ' With Includezero=Y, the zero-stock item gets a row with blank batch and expiry, 4.00 in
        ' the price column and 0.00 stock and value. The grand total stays 63.00.
        Assert.Equal("||No||4.00|0.00|0.00", withZero(at + 1))
        Assert.Equal("*** Grand Total ***|63.00", withZero.Last())

        Assert.DoesNotContain("Zero Stock Item", GridRows(Fetch(ReportUrl("All", "All", "N"))))
    End Sub

    <Fact>
    Public Sub NoMatchingStockGivesTheAlertAndNoRows()
        ' When nothing matches, the page is expected to emit an alert script and a grid with no
        ' rows.
        Dim html = Fetch(ReportUrl("NOSUCH", "All", "N"))
        Assert.Contains("<script language='javascript'>alert('No Data Found ');</script>", html)
        Assert.Empty(GridRows(html))
    End Sub
End Class
