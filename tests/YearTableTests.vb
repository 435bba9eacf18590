''' <summary>
''' The yearly tables built from all twelve month files: 年次資産表 (SetupAssetsTable), 年間予算表
''' (SetupBudgetTable) and 予実一覧表 (SetupDifferTable), for a book whose accounts and codes
''' change during the year.
''' </summary>
Public Class YearTableTests

    <Fact>
    Public Sub AssetsTableListsAnAccountFirstUsedInALaterMonth()
        UseProgramVersion()
        Dim folder As String = NewFolder()
        Dim catalog As String = MakeBook(folder, 2026)
        ' The January account is closed and another one opened in February.
        WriteBanksAndCards(folder, 1, {"1,A銀行,100000,100000"}, {}, {})
        WriteBanksAndCards(folder, 2, {"2,B銀行,50000,50000"}, {}, {})
        Assert.Equal(1, ReadDataFile(catalog))
        Assert.True(ReadMonthlyFile(1, DataFileName(0)))

        SetupAssetsTable(-1)
        Dim rows As New List(Of String)
        For i As Integer = 0 To TotalAssetsLines - 1
            rows.Add(YearAssetsTotals(i).Name & " " & YearAssetsTotals(i).Month(0) & " " & YearAssetsTotals(i).Month(1))
        Next
        Assert.Equal({"A銀行 100000 0", "B銀行 0 50000", "　資　産　合　計 100000 50000", "　負　債　合　計 0 0"}, rows.ToArray())
    End Sub

    <Fact>
    Public Sub BudgetAndDifferTablesKeepACodeFirstUsedInALaterMonth()
        UseProgramVersion()
        Dim folder As String = NewFolder()
        Dim catalog As String = MakeBook(folder, 2026)
        ' 食費 is dropped after January and 光熱費 comes in February, so neither month has both.
        WriteMonth(folder, 1, {"1,給与,1,300000", "2,食費,2,50000"},
                   {"1,25,0,1,給料,1,2,280000,", "2,10,2,2,買物,0,1,42000,"})
        WriteMonth(folder, 2, {"1,給与,1,300000", "3,光熱費,2,20000"},
                   {"1,25,0,1,給料,1,2,300000,", "2,20,3,2,電気,0,1,18000,"})
        Assert.Equal(1, ReadDataFile(catalog))
        Assert.True(ReadMonthlyFile(1, DataFileName(0)))

        SetupBudgetTable(-1)
        Dim rows As New List(Of String)
        For i As Integer = 0 To TotalBudgetLines - 1
            rows.Add(YearBudgetTotals(i).Name & " " & YearBudgetTotals(i).Budget(0) & " " & YearBudgetTotals(i).Budget(1))
        Next
        Assert.Equal({"給与 300000 300000", "　収　入　合　計 300000 300000",
                      "食費 50000 0", "光熱費 0 20000", "　支　出　合　計 50000 20000"}, rows.ToArray())

        ' The difference table is the actual table less these budgets, expenses as saved amounts.
        SetupDifferTable(-1)
        rows.Clear()
        For i As Integer = 0 To TotalBudgetLines - 1
            rows.Add(YearSettleTotals(i).Name & " " & YearSettleTotals(i).Month(0) & " " & YearSettleTotals(i).Month(1) & " " & YearSettleTotals(i).Total)
        Next
        Assert.Equal({"給与 -20000 0 -20000", "　収　入　合　計 -20000 0 -20000",
                      "食費 8000 0 8000", "光熱費 0 2000 2000", "　支　出　合　計 8000 2000 10000"}, rows.ToArray())
    End Sub

End Class
