''' <summary>
''' The ledgers as the main window sets them up: the rows a filtered ledger counts, the scroll
''' bar of a ledger one page long, deleting an entry, cancelling an open, and the view controls
''' with no book open.
''' </summary>
Public Class LedgerTests

    ''' <summary>
    ''' A month in the globals as a read month leaves it.
    ''' </summary>
    Private Sub UseMonthInMemory()
        ' 給与, MyBank, the card C1 and cash all have ID 1; 食費 and the card C2 have ID 2. A salary
        ' into MyBank; 食費 paid from MyBank, with C1 and in cash; cash drawn from MyBank.
        ToYear = 2026 : ToMonth = 1
        CodeCounts = 2
        Code = {New CodeType With {.ID = 1, .Name = "給与", .Group = 1}, New CodeType With {.ID = 2, .Name = "食費", .Group = 2}}
        BankCounts = 1
        Bank = {New BankType With {.ID = 1, .Name = "MyBank"}}
        CardCounts = 2
        Card = {New CardType With {.ID = 1, .Name = "C1", .Bank = 1}, New CardType With {.ID = 2, .Name = "C2", .Bank = 1}}
        ItemCounts = 0
        InitialCash = 10000
        DataCounts = 5
        CommonModule.Data = {New DataType With {.No = 1, .Day = 5, .Code1 = 1, .Group1 = 3, .Item = "給料", .Code2 = 1, .Group2 = 2, .Account = 300000, .Comment = ""},
                New DataType With {.No = 2, .Day = 6, .Code1 = 2, .Group1 = 2, .Item = "米", .Code2 = 1, .Group2 = 3, .Account = 3000, .Comment = ""},
                New DataType With {.No = 3, .Day = 7, .Code1 = 2, .Group1 = 2, .Item = "肉", .Code2 = 1, .Group2 = 4, .Account = 2000, .Comment = ""},
                New DataType With {.No = 4, .Day = 8, .Code1 = 2, .Group1 = 2, .Item = "野菜", .Code2 = 1, .Group2 = 1, .Account = 1000, .Comment = ""},
                New DataType With {.No = 5, .Day = 9, .Code1 = 1, .Group1 = 1, .Item = "引出", .Code2 = 1, .Group2 = 3, .Account = 5000, .Comment = ""}}
        MakeTables()
    End Sub

    <Fact>
    Public Sub FilteredLedgersCountOnlyTheRowsTheyDraw()
        UseMonthInMemory()
        Dim counted As New List(Of Integer)
        BankCombo = 1 : SetupBankTable(-1) : counted.Add(DispLines)
        CardCombo = 2 : SetupCardTable(-1) : counted.Add(DispLines)
        CashCombo = 1 : SetupCashTable(-1) : counted.Add(DispLines)
        CashCombo = 2 : SetupCashTable(-1) : counted.Add(DispLines)
        ' MyBank: the salary, the 米 and the cash drawn; C2: none; cash by 給与: none; cash by 食費:
        ' the 野菜.
        Assert.Equal({3, 0, 0, 1}, counted)
    End Sub

    <Fact>
    Public Sub ALedgerOfExactlyOnePageCanScrollBackToItsFirstRow()
        Dim main As 家計簿.FormMain = 家計簿.My.MyProject.Forms.FormMain
        main.Show()
        main.Timer0.Enabled = False
        main.PanelData.Visible = True   ' as the start-up shows it, so that its scroll bar can show
        Dim lines As Integer = LinesInPage
        Try
            UseMonthInMemory()
            AccountCombo = 0 : BankCombo = 0 : CardCombo = 0 : CashCombo = 0
            Dim shown As New List(Of Boolean)
            ' A page as long as the ledger opens on its second row, leaving the last line empty;
            ' the cash ledger's first line holds the carried-forward cash.
            For Each setup As Action(Of Integer) In New Action(Of Integer)() {AddressOf SetupAccountTable, AddressOf SetupBankTable, AddressOf SetupCardTable, AddressOf SetupDataTable}
                setup(-1) : LinesInPage = DispLines : setup(-1)
                shown.Add(main.VScrollBar1.Visible)
            Next
            SetupCashTable(-1) : LinesInPage = DispLines + 1 : SetupCashTable(-1)
            shown.Add(main.VScrollBar1.Visible)
            Assert.Equal({True, True, True, True, True}, shown)
        Finally
            LinesInPage = lines
            main.Timer1.Enabled = False
            main.Close()
        End Try
    End Sub

    <Fact>
    Public Sub DeletingAnEntryLeavesNoRedrawToRunAfterTheDialogCloses()
        Dim main As 家計簿.FormMain = 家計簿.My.MyProject.Forms.FormMain
        main.Show()     ' its Load sets the ledger's columns
        main.Timer0.Enabled = False
        Try
            UseMonthInMemory()
            DispStatus = Account : AccountCombo = 0
            SetupAccountTable(-1) : DisplayAccount()
            ShowPosition = 1 : ShowCommand = ShowEdit
            Using dialog As New DataEntryDialog
                ShowAndDo(dialog, Sub()
                                      ' A paint while the confirm box is up re-arms the redraw, as
                                      ' Me_Paint does; then the box is answered OK.
                                      OnNextWindow(Sub(box)
                                                       dialog.Timer1.Enabled = True
                                                       box.AcceptButton.PerformClick()
                                                   End Sub)
                                      dialog.Delete_Button.PerformClick()
                                  End Sub)
                Assert.False(dialog.Timer1.Enabled)
            End Using
            Assert.Equal({2, -1}, {NewData.No, NewData.Code1})
        Finally
            main.Timer1.Enabled = False
            main.Close()
        End Try
    End Sub

    <Fact>
    Public Sub CancellingAnOpenKeepsTheFilteredLedgerShown()
        IniFileName = NewFolder() & "\家計簿.ini"
        Dim main As 家計簿.FormMain = 家計簿.My.MyProject.Forms.FormMain
        main.Show()
        main.Timer0.Enabled = False
        Try
            UseMonthInMemory()
            InitTable(Deposit) : BankCombo = 1 : SetupBankTable(-1)
            OnNextWindow(Sub(f) f.Close())
            Run("ButtonOpen_Click", main.ButtonOpen, EventArgs.Empty)
            Assert.Equal({Deposit, "1", "3"}, {DispStatus, CStr(BankCombo), CStr(DispLines)})
        Finally
            main.Timer1.Enabled = False
            main.Close()
        End Try
    End Sub

    <Fact>
    Public Sub WithNoBookTheBudgetAndDifferTablesCannotBeChosen()
        IniFileName = NewFolder() & "\家計簿.ini"
        Dim main As 家計簿.FormMain = 家計簿.My.MyProject.Forms.FormMain
        Try
            main.FileCloseMenu.PerformClick()
            main.Timer1.Enabled = False
            Assert.Equal({False, False, False, False}, {main.ButtonBudgetTable.Enabled, main.ButtonDifferTable.Enabled,
                                                       main.ViewTableBudgetMenu.Enabled, main.ViewTableDifferMenu.Enabled})
        Finally
            main.Dispose()      ' the other tests take a form with its menus as designed
        End Try
    End Sub

End Class
