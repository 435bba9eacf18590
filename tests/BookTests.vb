''' <summary>
''' Tests that drive the book code through its shared module-level state. Each test first calls
''' UseProgramVersion, builds a book in a new folder, then asserts on globals such as ToYear,
''' BankCounts and DataFileName. The first reads back a new book and expects its March file to be
''' empty. The second gives January one bank and one card and makes February unreadable. GetAllBanks
''' and GetAllCards must then return -1 and leave both counts at 0. The third shows the main form,
''' carries November into December and then into a new book rc27. It answers each window through
''' nested OnNextWindow handlers set up before the Run call that opens them. The new January must
''' start from the balances carried into December (bank 1000, card residue 0), not December's older
''' 5000 and 700. Finally always closes the main form.
''' </summary>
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

    <Fact>
    Public Sub YearCarriedAfterACarryAgainStartsFromDecembersNewBalances()
        UseProgramVersion()
        Dim folder As String = NewFolder()
        Assert.Equal(1, ReadDataFile(MakeBook(folder, 2026)))
        WriteBanksAndCards(folder, 11, {"1,B1,1000,1000"}, {"1,C1,1,0,0"}, {})
        ' December was carried earlier from older figures.
        WriteBanksAndCards(folder, 12, {"1,B1,5000,5000"}, {"1,C1,1,0,700"}, {})
        MyDir = folder
        IniFileName = folder & "\家計簿.ini"
        Dim main As 家計簿.FormMain = 家計簿.My.MyProject.Forms.FormMain
        main.Show()
        main.Timer0.Enabled = False
        Try
            ToMonth = 11
            Assert.True(ReadMonthlyFile(11, DataFileName(10)))
            MakeTables()
            ' 翌月への繰越 → OK, 再繰越 → OK
            OnNextWindow(Sub(box)
                             OnNextWindow(Sub(again) again.AcceptButton.PerformClick())
                             box.AcceptButton.PerformClick()
                         End Sub)
            Run("CarryMonth")
            Assert.Equal(12, ToMonth)
            ' 翌年への繰越 → OK, then the new book rc27 for 2027
            OnNextWindow(Sub(box)
                             OnNextWindow(Sub(dialog)
                                              Dim book As SetupNewBookDialog = dialog
                                              book.FolderText.Text = folder
                                              book.NameText.Text = "rc27"
                                              book.OK_Button.PerformClick()
                                          End Sub)
                             box.AcceptButton.PerformClick()
                         End Sub)
            Run("CarryYear")
        Finally
            main.Timer1.Enabled = False
            main.Close()
        End Try
        Assert.Equal(folder & "\rc27202701.txt", DataFileName(0))
        Assert.True(ReadMonthlyFile(1, DataFileName(0)))
        Assert.Equal({1000L, 1000L, 0L, 0L}, {Bank(0).InitialAccount, Bank(0).CurrentAccount, Card(0).InitialResidue, Card(0).CurrentResidue})
    End Sub

End Class
