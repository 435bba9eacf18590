Public Class DifferTableTests

    ''' <summary>
    ''' A book for 2026 with the income code 給与 and the expense codes 食費 and 光熱費, their
    ''' budgets and entries in January and February. January is the month read.
    ''' </summary>
    Private Function MakeBudgetBook() As String
        UseProgramVersion()
        Dim folder As String = NewFolder()
        Dim catalog As String = MakeBook(folder, 2026)
        WriteMonth(folder, 1, {"1,給与,1,300000", "2,食費,2,50000", "3,光熱費,2,20000"},
                   {"1,25,0,1,給料,1,2,280000,", "2,10,2,2,買物,0,1,42000,"})
        WriteMonth(folder, 2, {"1,給与,1,300000", "2,食費,2,60000", "3,光熱費,2,20000"},
                   {"1,25,0,1,給料,1,2,300000,", "2,10,2,2,買物,0,1,55000,", "3,20,3,2,電気,0,1,18000,"})
        Assert.Equal(1, ReadDataFile(catalog))
        Assert.True(ReadMonthlyFile(1, DataFileName(0)))
        Return folder
    End Function

    ''' <summary>
    ''' Each shown row as "name January February year-total".
    ''' </summary>
    Private Function Figures() As String()
        Dim rows As New List(Of String)
        For i As Integer = 0 To TotalBudgetLines - 1
            rows.Add(YearSettleTotals(i).Name & " " & YearSettleTotals(i).Month(0) & " " & YearSettleTotals(i).Month(1) & " " & YearSettleTotals(i).Total)
        Next
        Return rows.ToArray()
    End Function

    <Fact>
    Public Sub DifferTableHoldsActualAgainstBudgetPerCodeAndMonth()
        MakeBudgetBook()
        SetupDifferTable(-1)
        ' Income is actual minus budget; expenses are budget minus actual, so a saving is positive.
        Assert.Equal({"給与 -20000 0 -20000",
                      "　収　入　合　計 -20000 0 -20000",
                      "食費 8000 5000 13000",
                      "光熱費 20000 2000 22000",
                      "　支　出　合　計 28000 7000 35000"}, Figures())
        Assert.Equal(1, DivLine1)
        Assert.Equal(4, DivLine2)
    End Sub

    <Fact>
    Public Sub MenuAndRedrawAfterMonthSwitchShowCurrentDifferences()
        Dim folder As String = MakeBudgetBook()
        ' The form is not loaded, so the table font is sized here as its Load would.
        SettleFontSize = myFontSize
        Run("ViewTableDifferMenu_Click", Nothing, EventArgs.Empty)
        Assert.Equal(TotalDiffer, DispStatus)
        Assert.Equal("給与 -20000 0 -20000", Figures()(0))

        ' February's salary is corrected while the table is shown; switching the month and the
        ' redraw that follows must show the new difference.
        WriteMonth(folder, 2, {"1,給与,1,300000", "2,食費,2,60000", "3,光熱費,2,20000"},
                   {"1,25,0,1,給料,1,2,310000,", "2,10,2,2,買物,0,1,55000,", "3,20,3,2,電気,0,1,18000,"})
        Run("ChangeMonth", 2)
        Run("Timer1_Tick", Nothing, EventArgs.Empty)
        Assert.Equal(TotalDiffer, DispStatus)
        Assert.Equal("給与 -20000 10000 -10000", Figures()(0))
    End Sub

End Class
