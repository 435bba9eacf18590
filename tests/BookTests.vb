Public Class BookTests

    <Fact>
    Public Sub NewBookIsReadBackUnderTheProgramsVersion()
        UseProgramVersion()
        Assert.True(MajorVersion > 6)
        Dim catalog As String = MakeBook(NewFolder(), 2026)
        Assert.Equal(1, ReadDataFile(catalog))
        Assert.Equal(2026, ToYear)
        Assert.True(ReadMonthlyFile(3, DataFileName(2)))
        Assert.Equal(0, CodeCounts)
        Assert.Equal(0, DataCounts)
        Assert.Equal(0, InitialCash)
    End Sub

    <Fact>
    Public Sub BankAndCardMergesGiveBackTheOpenBookWhenAMonthCannotBeRead()
        UseProgramVersion()
        Dim folder As String = NewFolder()
        Assert.Equal(1, ReadDataFile(MakeBook(folder, 2026)))
        ' January holds a bank and a card; February is no book file.
        File.WriteAllLines(folder & "\book202601.txt", {"家計簿V" & MajorVersion, "Create = " & Date.Now, "Update = " & Date.Now,
                                                        "1", "0", "1", "1,MyBank,0,0", "1", "1,MyCard,1,0,0", "0", "0"})
        File.WriteAllLines(folder & "\book202602.txt", {"memo"})
        ToMonth = 3
        Assert.True(ReadMonthlyFile(3, DataFileName(2)))
        SaveBook()      ' as the 口座 and カード menus do before their dialogs merge the months
        OnNextWindow(Sub(box) box.AcceptButton.PerformClick())
        Assert.Equal(-1, GetAllBanks(True))
        Assert.Equal({0, 0}, {BankCounts, CardCounts})
        OnNextWindow(Sub(box) box.AcceptButton.PerformClick())
        Assert.Equal(-1, GetAllCards(True))
        Assert.Equal({0, 0}, {BankCounts, CardCounts})
    End Sub

End Class
