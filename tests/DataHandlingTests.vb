''' <summary>
''' MakeTables building the month's ledgers: the rows an entry gives, and an illegal entry that the
''' user agrees to delete.
''' </summary>
Public Class DataHandlingTests

    ''' <summary>
    ''' January of a new book, read, then in memory the code 食費, the bank MyBank and the card C1
    ''' (ID 1 each) and the given entries.
    ''' </summary>
    Private Sub UseMonth(ByVal ParamArray entries As DataType())
        UseProgramVersion()
        Assert.Equal(1, ReadDataFile(MakeBook(NewFolder(), 2026)))
        ToMonth = 1
        Assert.True(ReadMonthlyFile(1, DataFileName(0)))
        CodeCounts = 1 : Code = {New CodeType With {.ID = 1, .Name = "食費", .Group = 2}}
        BankCounts = 1 : Bank = {New BankType With {.ID = 1, .Name = "MyBank"}}
        CardCounts = 1 : Card = {New CardType With {.ID = 1, .Name = "C1", .Bank = 1}}
        InitialCash = 10000
        DataCounts = entries.Length
        CommonModule.Data = entries
    End Sub

    Private Function Entry(ByVal no As Integer, ByVal code1 As Integer, ByVal group1 As Integer, ByVal code2 As Integer, ByVal group2 As Integer) As DataType
        Return New DataType With {.No = no, .Day = no, .Code1 = code1, .Group1 = group1, .Item = "品", .Code2 = code2, .Group2 = group2, .Account = 1000, .Comment = ""}
    End Function

    ''' <summary>
    ''' Category to category, card to card, and category, bank or card to an unknown group: no row
    ''' was added for the entry, so deleting it leaves every ledger's rows.
    ''' </summary>
    <Theory>
    <InlineData(2, 2)>
    <InlineData(2, 0)>
    <InlineData(3, 0)>
    <InlineData(4, 4)>
    <InlineData(4, 0)>
    Public Sub DeletingAnIllegalEntryKeepsTheOtherEntriesRows(ByVal group1 As Integer, ByVal group2 As Integer)
        ' 食費 paid in cash, C1 paid off from MyBank, then the illegal entry.
        UseMonth(Entry(1, 1, 2, 0, 1), Entry(2, 1, 4, 1, 3), Entry(3, 1, group1, 1, group2))
        OnNextWindow(Sub(box) box.AcceptButton.PerformClick())
        MakeTables()
        Assert.Equal({2, 1, 1, 1, 1}, {DataCounts, CashLines, BookLines, NoteLines, CardLines})
    End Sub

    <Fact>
    Public Sub DeletingAnIllegalEntryGoesOnWithTheEntryAfterIt()
        ' Cash to cash, then 食費 paid in cash.
        UseMonth(Entry(1, 0, 1, 0, 1), Entry(2, 1, 2, 0, 1))
        OnNextWindow(Sub(box) box.AcceptButton.PerformClick())
        MakeTables()
        Assert.Equal({1, 1, 1, 0, 2}, {DataCounts, CashLines, BookLines, CashTable(0).Index, CashTable(0).No})
    End Sub

    <Fact>
    Public Sub CashPaidToACardNamesTheCardInTheCashLedger()
        UseMonth(Entry(1, 1, 4, 0, 1))
        MakeTables()
        Assert.Equal("C1", GetGroupCodeName(CashTable(0).Group, CashTable(0).Code))
    End Sub

End Class
