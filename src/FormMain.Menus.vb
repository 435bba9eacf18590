' Menu handlers for the main form. Most of them do one of three things: switch the displayed
' table, open a setup, search or print dialog, or rewrite the in-memory Data array (undo, sort by
' day, sort by number, renumber). Handlers that change stored data first call SaveBook, then make
' the change, then call SaveMonthlyData for the current month's file. If that save succeeds,
' MakeTables rebuilds the derived tables; if it fails, RestoreBook(True) rolls back. Undo history
' in UndoData, UndoRow and UndoCounts is shared by these handlers, and the reordering commands
' clear it. Most handlers finish by setting Timer1.Enabled to True.
Option Strict Off
Option Explicit On

Partial Public Class FormMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Builds one PrintItemsTables entry per card, then passes them to PrintCodeTables. For each
    ''' card it scans CardTable twice: the first pass counts the rows whose card name matches, so
    ''' the column arrays can be sized, and the second pass copies those rows and sums their
    ''' amounts.
    ''' </summary>
    Private Sub FilePrintCardMenu_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles FilePrintCardMenu.Click
        Dim I, J As Integer
        Dim K As Integer
        Dim mName As String

        ' Counts the cards whose CurrentResidue differs from InitialResidue. If none differ, the
        ' handler shows a message, re-enables Timer1 and leaves without opening the print dialog.
        ' Example: three cards that are all unchanged give J = 0, so nothing is printed.
        J = 0
        For I = 0 To CardCounts - 1
            If Card(I).InitialResidue <> Card(I).CurrentResidue Then
                J = J + 1
            End If
        Next I
        If J = 0 Then
            MsgBox("印刷するデータがありません。", MsgBoxStyle.Information)
            Timer1.Enabled = True
            Exit Sub
        End If

        If PrintCardDialog.ShowDialog() = Windows.Forms.DialogResult.OK Then
            ' One entry is created for every card, including cards whose residue did not change or
            ' that have no rows.
            PrintItemsCounts = CardCounts
            TotalItemsLines = 0
            ReDim PrintItemsTables(CardCounts - 1)

            For I = 0 To CardCounts - 1
                J = 0
                mName = Card(I).Name
                For K = 0 To CardLines - 1
                    If ((GetCardName(CardTable(K).Code) = mName)) Then
                        J += 1
                    End If
                Next K
                ' When no row matches, J is 0 and ReDim(-1) produces zero-length arrays, so that
                ' card ends up with Counts = 0 and empty columns.
                ReDim PrintItemsTables(I).Day(J - 1)
                ReDim PrintItemsTables(I).Item(J - 1)
                ReDim PrintItemsTables(I).Account(J - 1)
                ReDim PrintItemsTables(I).InOut(J - 1)
                ReDim PrintItemsTables(I).PayCode(J - 1)
                ReDim PrintItemsTables(I).PayGrp(J - 1)
                ReDim PrintItemsTables(I).Residual(J - 1)
                ReDim PrintItemsTables(I).Comment(J - 1)
                PrintItemsTables(I).Code = mName
                PrintItemsTables(I).Budget = Card(I).InitialResidue
                PrintItemsTables(I).InTotals = 0
                PrintItemsTables(I).OutTotals = 0
                ' J is reused as the fill index. The second pass uses exactly the same name test
                ' as the first, so J never goes past the arrays sized above and ends equal to that
                ' count.
                J = 0
                For K = 0 To CardLines - 1
                    If ((GetCardName(CardTable(K).Code) = mName)) Then
                        PrintItemsTables(I).Day(J) = CardTable(K).Day
                        PrintItemsTables(I).Item(J) = CardTable(K).Item
                        PrintItemsTables(I).Account(J) = CardTable(K).Account
                        PrintItemsTables(I).InOut(J) = CardTable(K).InOut
                        PrintItemsTables(I).PayCode(J) = CardTable(K).PayCode
                        PrintItemsTables(I).PayGrp(J) = CardTable(K).PayGrp
                        PrintItemsTables(I).Residual(J) = CardTable(K).Residual
                        PrintItemsTables(I).Comment(J) = CardTable(K).Comment
                        ' Only InOut = 1 is treated as incoming; every other InOut value adds to
                        ' OutTotals. Example: rows of 500 with InOut 1 and 300 with InOut 2 give
                        ' InTotals 500 and OutTotals 300.
                        If CardTable(K).InOut = 1 Then
                            PrintItemsTables(I).InTotals += CardTable(K).Account
                        Else
                            PrintItemsTables(I).OutTotals += CardTable(K).Account
                        End If
                        J += 1
                    End If
                Next K
                PrintItemsTables(I).Counts = J
            Next
            TableName = "カード別出納帳"
            PrintCodeTables(DocumentCardTable, CardCounts)
        End If
        ' Timer1 is re-enabled whether the print dialog was confirmed or cancelled.
        Timer1.Enabled = True
    End Sub

    Private Sub FileRedrawMenu_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles FileRedrawMenu.Click
        DoRedraw()
    End Sub

    Private Sub FileExitMenu_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles FileExitMenu.Click
        ' Settings are written to the ini file before Application.Exit so they persist after the
        ' program closes.
        WriteIniFile()
        Application.Exit()
    End Sub

    ''' <summary>
    ''' The ledger views (account, bank, card, cash and daily) enable Undo only while UndoCounts
    ''' &gt; 0. The settlement, assets, total, budget and difference views always disable it.
    ''' </summary>
    Private Sub ViewAccountMenu_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ViewAccountMenu.Click
        If UndoCounts > 0 Then
            ToolsUndoMenu.Enabled = True
        Else
            ToolsUndoMenu.Enabled = False
        End If
        InitTable(Account)
        SetupAccountTable(AccountTop)
        Timer1.Enabled = True
    End Sub

    Private Sub ViewBankMenu_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ViewBankMenu.Click
        If UndoCounts > 0 Then
            ToolsUndoMenu.Enabled = True
        Else
            ToolsUndoMenu.Enabled = False
        End If
        InitTable(Deposit)
        SetupBankTable(BankTop)
        Timer1.Enabled = True
    End Sub

    Private Sub ViewCardMenu_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ViewCardMenu.Click
        If UndoCounts > 0 Then
            ToolsUndoMenu.Enabled = True
        Else
            ToolsUndoMenu.Enabled = False
        End If
        InitTable(Credit)
        SetupCardTable(CardTop)
        Timer1.Enabled = True
    End Sub

    ''' <summary>
    ''' This view and the assets view only call InitTable; unlike the other views, they make no
    ''' Setup*Table call.
    ''' </summary>
    Private Sub ViewSettlementMenu_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ViewSettlementMenu.Click
        ToolsUndoMenu.Enabled = False
        InitTable(Settlement)
        Timer1.Enabled = True
    End Sub

    Private Sub ViewAssetsMenu_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ViewAssetsMenu.Click
        ToolsUndoMenu.Enabled = False
        InitTable(Assets)
        Timer1.Enabled = True
    End Sub

    Private Sub ViewCashMenu_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ViewCashMenu.Click
        If UndoCounts > 0 Then
            ToolsUndoMenu.Enabled = True
        Else
            ToolsUndoMenu.Enabled = False
        End If
        InitTable(Cash)
        SetupCashTable(CashTop)
        Timer1.Enabled = True
    End Sub

    Private Sub ViewTotalSettleMenu_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ViewTotalSettleMenu.Click
        ToolsUndoMenu.Enabled = False
        InitTable(TotalSettle)
        ' The second argument True is passed only by the total-settlement view.
        SetupSettleTable(TotalSettleTop, True)
        Timer1.Enabled = True
    End Sub

    Private Sub ViewTotalAssetsMenu_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ViewTotalAssetsMenu.Click
        ToolsUndoMenu.Enabled = False
        InitTable(TotalAssets)
        SetupAssetsTable(TotalAssetsTop)
        Timer1.Enabled = True
    End Sub

    Private Sub ViewDailyMenu_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ViewDailyTableMenu.Click
        If UndoCounts > 0 Then
            ToolsUndoMenu.Enabled = True
        Else
            ToolsUndoMenu.Enabled = False
        End If
        InitTable(DataTable)
        SetupDataTable(DataTop)
        Timer1.Enabled = True
    End Sub

    Private Sub ViewTableBudgetMenu_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ViewTableBudgetMenu.Click
        ToolsUndoMenu.Enabled = False
        InitTable(TotalBudgets)
        SetupBudgetTable(TotalBudgetTop)
        Timer1.Enabled = True
    End Sub

    Private Sub ViewTableDifferMenu_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ViewTableDifferMenu.Click
        ToolsUndoMenu.Enabled = False
        InitTable(TotalDiffer)
        SetupDifferTable(TotalDifferTop)
        Timer1.Enabled = True
    End Sub

    ''' <summary>
    ''' Remembers the current ToMonth and asks SetMonthButton to switch to month 1. If that returns
    ''' False, it calls SetMonthButton again with the saved month to return to the month shown
    ''' before. Example: viewing month 4, a failed switch to 1 calls SetMonthButton(4).
    ''' </summary>
    Private Sub View1menu_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles View1menu.Click
        Dim mToMonth As Integer

        mToMonth = ToMonth
        If Not SetMonthButton(1) Then
            SetMonthButton(mToMonth)
        End If
    End Sub
    ''' <summary>
    ''' Same pattern as the month 1 handler, for month 2; each handler through month 12 differs only
    ''' in the month number.
    ''' </summary>
    Private Sub View2menu_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles View2Menu.Click
        Dim mToMonth As Integer

        mToMonth = ToMonth
        If Not SetMonthButton(2) Then
            SetMonthButton(mToMonth)
        End If
    End Sub
    Private Sub View3menu_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles View3Menu.Click
        Dim mToMonth As Integer

        mToMonth = ToMonth
        If Not SetMonthButton(3) Then
            SetMonthButton(mToMonth)
        End If
    End Sub
    Private Sub View4menu_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles View4Menu.Click
        Dim mToMonth As Integer

        mToMonth = ToMonth
        If Not SetMonthButton(4) Then
            SetMonthButton(mToMonth)
        End If
    End Sub
    Private Sub View5menu_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles View5Menu.Click
        Dim mToMonth As Integer

        mToMonth = ToMonth
        If Not SetMonthButton(5) Then
            SetMonthButton(mToMonth)
        End If
    End Sub
    Private Sub View6menu_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles View6Menu.Click
        Dim mToMonth As Integer

        mToMonth = ToMonth
        If Not SetMonthButton(6) Then
            SetMonthButton(mToMonth)
        End If
    End Sub
    Private Sub View7menu_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles View7Menu.Click
        Dim mToMonth As Integer

        mToMonth = ToMonth
        If Not SetMonthButton(7) Then
            SetMonthButton(mToMonth)
        End If
    End Sub
    Private Sub View8menu_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles View8Menu.Click
        Dim mToMonth As Integer

        mToMonth = ToMonth
        If Not SetMonthButton(8) Then
            SetMonthButton(mToMonth)
        End If
    End Sub
    Private Sub View9menu_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles View9Menu.Click
        Dim mToMonth As Integer

        mToMonth = ToMonth
        If Not SetMonthButton(9) Then
            SetMonthButton(mToMonth)
        End If
    End Sub
    Private Sub View10menu_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles View10Menu.Click
        Dim mToMonth As Integer

        mToMonth = ToMonth
        If Not SetMonthButton(10) Then
            SetMonthButton(mToMonth)
        End If
    End Sub
    Private Sub View11menu_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles View11Menu.Click
        Dim mToMonth As Integer

        mToMonth = ToMonth
        If Not SetMonthButton(11) Then
            SetMonthButton(mToMonth)
        End If
    End Sub
    Private Sub View12menu_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles View12Menu.Click
        Dim mToMonth As Integer

        mToMonth = ToMonth
        If Not SetMonthButton(12) Then
            SetMonthButton(mToMonth)
        End If
    End Sub

    ''' <summary>
    ''' SaveBook takes a snapshot before the dialog so that Cancel, or a failed save, can roll back
    ''' with RestoreBook(True). OK saves the month and rebuilds the tables, and Yes runs Renewal for
    ''' the account data instead.
    ''' </summary>
    Private Sub SetupBudgetMenu_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles SetupBudgetMenu.Click
        SaveBook()
        Select Case SetupBudgetDialog.ShowDialog()
            Case Windows.Forms.DialogResult.OK
                ' DataFileName is zero-based by month, so month 1 is written to DataFileName(0).
                If SaveMonthlyData(ToMonth, DataFileName(ToMonth - 1)) Then
                    MakeTables()
                Else
                    RestoreBook(True)
                End If
            Case Windows.Forms.DialogResult.Yes
                Renewal(Account)
            Case Else
                RestoreBook(True)
        End Select
        Timer1.Enabled = True
    End Sub

    ''' <summary>
    ''' Same OK, Yes and Cancel handling as the budget setup, but Yes runs Renewal(Deposit).
    ''' </summary>
    Private Sub SetupBankMenu_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles SetupBankMenu.Click
        SaveBook()
        Select Case SetupBankDialog.ShowDialog()
            Case Windows.Forms.DialogResult.OK
                If SaveMonthlyData(ToMonth, DataFileName(ToMonth - 1)) Then
                    MakeTables()
                Else
                    RestoreBook(True)
                End If
            Case Windows.Forms.DialogResult.Yes
                Renewal(Deposit)
            Case Else
                RestoreBook(True)
        End Select
        Timer1.Enabled = True
    End Sub

    ''' <summary>
    ''' Same OK, Yes and Cancel handling as the budget setup, but Yes runs Renewal(Credit).
    ''' </summary>
    Private Sub SetupCardMenu_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles SetupCardMenu.Click
        SaveBook()
        Select Case SetupCardDialog.ShowDialog()
            Case Windows.Forms.DialogResult.OK
                If SaveMonthlyData(ToMonth, DataFileName(ToMonth - 1)) Then
                    MakeTables()
                Else
                    RestoreBook(True)
                End If
            Case Windows.Forms.DialogResult.Yes
                Renewal(Credit)
            Case Else
                RestoreBook(True)
        End Select
        Timer1.Enabled = True
    End Sub

    Private Sub SetupItemMenu_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles SetupItemMenu.Click
        ' The item dialog opens only when both CodeCounts and ItemCounts are positive; otherwise a
        ' warning names whichever setting is missing, checking codes first.
        If CodeCounts > 0 Then
            If ItemCounts > 0 Then
                SetupItemDialog.ShowDialog()
                ' The month file is written after the dialog closes, whatever button closed it,
                ' and this handler takes no SaveBook snapshot.
                SaveMonthlyData(ToMonth, DataFileName(ToMonth - 1))
            Else
                MsgBox("品名の設定がありません。", MsgBoxStyle.Exclamation)
            End If
        Else
            MsgBox("科目の設定がありません。", MsgBoxStyle.Exclamation)
        End If
        Timer1.Enabled = True
    End Sub

    Private Sub SetupVATMenu_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles SetupVATMenu.Click
        ' VAT settings go only to the ini file; the monthly data is not saved here.
        If SetupVATDialog.ShowDialog() = Windows.Forms.DialogResult.OK Then
            WriteIniFile()
        End If
    End Sub


    ''' <summary>
    ''' GetSearchData(start) returns the index of a match, or a negative value when none is found.
    ''' The Retry button on ShowDataDialog steps to the next match by searching again from one past
    ''' the current one. Example: with matches at 3 and 7, the first search shows 3, Retry calls
    ''' GetSearchData(4) and shows 7, and the next Retry calls GetSearchData(8), which returns a
    ''' negative value, so the not-found message appears and the loop ends.
    ''' </summary>
    Private Sub ToolsSearchMenu_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ToolsSearchMenu.Click
        ShowCommand = ShowSearch
        If SearchDataDialog.ShowDialog() = Windows.Forms.DialogResult.OK Then
            ' The search always starts from index 0, not from the previous search position.
            SearchPosition = 0
            SearchPosition = GetSearchData(SearchPosition)
            If SearchPosition < 0 Then
                MsgBox("指定されたデータは見つかりません。", MsgBoxStyle.Information)
                Timer1.Enabled = True
                Exit Sub
            End If
            Do
                ShowPosition = SearchPosition
                If ShowDataDialog.ShowDialog() = Windows.Forms.DialogResult.Retry Then
                    SearchPosition = GetSearchData(SearchPosition + 1)
                    If SearchPosition < 0 Then
                        MsgBox("指定されたデータは見つかりません。", MsgBoxStyle.Information)
                        Exit Do
                    End If
                Else
                    Exit Do
                End If
            Loop
        End If
        Timer1.Enabled = True
    End Sub

    ''' <summary>
    ''' Reinserts the most recent undo record into Data at its stored row, moves the affected top
    ''' positions back by one, pops the undo stack, then saves and rebuilds the tables.
    ''' </summary>
    Private Sub ToolsUndoMenu_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ToolsUndoMenu.Click
        Dim mNumber As Integer
        Dim mInsert As Boolean
        Dim I, J, Pos As Integer
        Dim mData() As DataType

        SaveBook()
        If UndoCounts > 0 Then
            ' The undo arrays act as a stack: the element at UndoCounts - 1 is the newest, and
            ' UndoRow holds its former index in Data.
            With UndoData(UndoCounts - 1)
                mNumber = .No
                Pos = UndoRow(UndoCounts - 1)
            End With
            mInsert = False
            I = 0
            ' mData has DataCounts + 1 slots, exactly enough for the existing records plus the one
            ' reinserted.
            ReDim mData(DataCounts)
            For J = 0 To DataCounts - 1
                ' The undo record goes in front of the element currently at Pos. If Pos is never
                ' reached (Pos >= DataCounts, or Data is empty), it is appended after the loop.
                ' Example: Data [a, b, c] with Pos 1 becomes [a, x, b, c], and with Pos 3 becomes
                ' [a, b, c, x].
                If J = Pos Then
                    mData(I) = UndoData(UndoCounts - 1)
                    I += 1
                    mInsert = True
                End If
                mData(I) = Data(J)
                I += 1
            Next J
            If Not mInsert Then
                mData(I) = UndoData(UndoCounts - 1)
                I += 1
            End If
            DataCounts = I
            Data = mData.Clone
            ' Each table that the restored record touches through Group1 or Group2 has its top
            ' position moved back by one, with a floor of -1.
            If UndoData(UndoCounts - 1).Group1 = clItem Or UndoData(UndoCounts - 1).Group2 = clItem Then
                AccountTopPos -= 1
                If AccountTopPos < 0 Then AccountTopPos = -1
            End If
            If UndoData(UndoCounts - 1).Group1 = clBank Or UndoData(UndoCounts - 1).Group2 = clBank Then
                BankTopPos -= 1
                If BankTopPos < 0 Then BankTopPos = -1
            End If
            ' Because of the ElseIf, a record that touches a card never moves CashTopPos back,
            ' even if its other group is cash.
            If UndoData(UndoCounts - 1).Group1 = clCard Or UndoData(UndoCounts - 1).Group2 = clCard Then
                CardTopPos -= 1
                If CardTopPos < 0 Then CardTopPos = -1
            ElseIf UndoData(UndoCounts - 1).Group1 = clCash Or UndoData(UndoCounts - 1).Group2 = clCash Then
                CashTopPos -= 1
                If CashTopPos < 0 Then CashTopPos = -1
            End If
            ' DataTopPos is moved back for every undo, whatever the record's groups.
            DataTopPos -= 1
            If DataTopPos < 0 Then DataTopPos = -1
            UndoCounts -= 1
            ' When the stack empties, the arrays are reset to a single element and the menu item
            ' is disabled. Otherwise ReDim Preserve drops only the last element.
            If UndoCounts = 0 Then
                ToolsUndoMenu.Enabled = False
                ReDim UndoData(UndoCounts)
                ReDim UndoRow(UndoCounts)
            Else
                ReDim Preserve UndoData(UndoCounts - 1)
                ReDim Preserve UndoRow(UndoCounts - 1)
            End If
            If SaveMonthlyData(ToMonth, DataFileName(ToMonth - 1)) Then
                MakeTables()
                ' AdjustTopUndo receives the No of the record that was restored, not its row
                ' index.
                AdjustTopUndo(mNumber)
            Else
                RestoreBook(True)
            End If
        End If
        Timer1.Enabled = True
    End Sub

    ''' <summary>
    ''' Stably reorders the records by Day: for each day from 1 to 31 it scans all the records, so
    ''' records on the same day keep their relative order. A record whose Day is outside 1 to 31 is
    ''' not copied, which leaves a default-valued slot at the end of mData.
    ''' </summary>
    Private Sub ToolsOrderingDateMenu_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ToolsOrderingDateMenu.Click
        Dim I, J, K As Integer
        Dim mData() As DataType
        SaveBook()
        ReDim mData(DataCounts - 1)
        J = 0
        For I = 1 To 31
            For K = 0 To DataCounts - 1
                If Data(K).Day = I Then
                    ' Only these nine fields are copied into the new array.
                    mData(J).No = Data(K).No
                    mData(J).Day = Data(K).Day
                    mData(J).Code1 = Data(K).Code1
                    mData(J).Group1 = Data(K).Group1
                    mData(J).Item = Data(K).Item
                    mData(J).Code2 = Data(K).Code2
                    mData(J).Group2 = Data(K).Group2
                    mData(J).Account = Data(K).Account
                    mData(J).Comment = Data(K).Comment
                    J += 1
                End If
            Next K
        Next I
        Data = mData.Clone
        ' UndoRow stores positions in Data, and those positions no longer match after reordering,
        ' so the undo history is discarded.
        UndoCounts = 0
        ReDim UndoData(UndoCounts)
        ReDim UndoRow(UndoCounts)
        ToolsUndoMenu.Enabled = False
        If SaveMonthlyData(ToMonth, DataFileName(ToMonth - 1)) Then
            MakeTables()
        Else
            RestoreBook(True)
        End If
        Timer1.Enabled = True
    End Sub

    ''' <summary>
    ''' Stably reorders the records by No. First it finds the largest No, starting the search from
    ''' 0, then for each value from 0 to that maximum it collects the matching records in their
    ''' original order. Example: Nos [3, 1, 3] give a maximum of 3 and the order [1, 3, 3], with the
    ''' two 3s kept in their original order. Records with a negative No are not copied.
    ''' </summary>
    Private Sub ToolsOrderingNumberMenu_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ToolsOrderingNumberMenu.Click
        Dim I, J, K, L As Integer
        Dim mData() As DataType
        SaveBook()
        ReDim mData(DataCounts - 1)
        I = 0
        For K = 0 To DataCounts - 1
            If Data(K).No > I Then I = Data(K).No
        Next K
        J = 0
        For L = 0 To I
            For K = 0 To DataCounts - 1
                If Data(K).No = L Then
                    mData(J).No = Data(K).No
                    mData(J).Day = Data(K).Day
                    mData(J).Code1 = Data(K).Code1
                    mData(J).Group1 = Data(K).Group1
                    mData(J).Item = Data(K).Item
                    mData(J).Code2 = Data(K).Code2
                    mData(J).Group2 = Data(K).Group2
                    mData(J).Account = Data(K).Account
                    mData(J).Comment = Data(K).Comment
                    J += 1
                End If
            Next K
        Next L
        Data = mData.Clone
        UndoCounts = 0
        ReDim UndoData(UndoCounts)
        ReDim UndoRow(UndoCounts)
        ToolsUndoMenu.Enabled = False
        If SaveMonthlyData(ToMonth, DataFileName(ToMonth - 1)) Then
            MakeTables()
        Else
            RestoreBook(True)
        End If
        Timer1.Enabled = True
    End Sub

    ''' <summary>
    ''' Sets each record's No to its one-based position. Example: three records become 1, 2 and 3,
    ''' whatever their previous numbers were.
    ''' </summary>
    Private Sub ToolsOrderingRenumberMenu_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ToolsOrderingRenumberMenu.Click
        Dim I As Integer
        SaveBook()
        For I = 0 To DataCounts - 1
            Data(I).No = I + 1
        Next
        ' Renumbering also clears the undo history, and each Data change is followed by a save.
        UndoCounts = 0
        ReDim UndoData(UndoCounts)
        ReDim UndoRow(UndoCounts)
        ToolsUndoMenu.Enabled = False
        If SaveMonthlyData(ToMonth, DataFileName(ToMonth - 1)) Then
            MakeTables()
        Else
            RestoreBook(True)
        End If
        Timer1.Enabled = True
    End Sub

    Private Sub ToolViewDataMenu_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ToolViewDataMenu.Click
        ' Shows the same table as the daily view but leaves the Undo menu's enabled state
        ' unchanged.
        InitTable(DataTable)
        SetupDataTable(DataTop)
        Timer1.Enabled = True
    End Sub

    Private Sub ToolsPrintDataMenu_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ToolsPrintDataMenu.Click
        PrintDataTable()
    End Sub
    ''' <summary>
    ''' Runs the filter dialog and the printer dialog, works out the page geometry and the column
    ''' positions, and counts the records that pass the filters. It then starts printing with the
    ''' paging counters reset. It returns PrtLandscape on every path.
    ''' </summary>
    Private Function PrintDataTable() As Boolean
        Dim I As Integer

        If DataCounts > 0 Then
            If PrintDataDialog.ShowDialog() = Windows.Forms.DialogResult.OK Then
                PrintDialog1.Document = PrintDocument1
                PrintDialog1.AllowPrintToFile = True
                If PrtLandscape Then
                    PrintDocument1.DefaultPageSettings.Landscape = True
                Else
                    PrintDocument1.DefaultPageSettings.Landscape = False
                End If
                If PrintDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then
                    ' In landscape the paper width and height are swapped, so PaperWidth always
                    ' means the horizontal printable direction.
                    If PrtLandscape Then
                        PaperHeight = PageSetupDialog1.PageSettings.PaperSize.Width
                        PaperWidth = PageSetupDialog1.PageSettings.PaperSize.Height
                    Else
                        PaperWidth = PageSetupDialog1.PageSettings.PaperSize.Width
                        PaperHeight = PageSetupDialog1.PageSettings.PaperSize.Height
                    End If
                    PrinterName = PageSetupDialog1.PrinterSettings.PrinterName
                    PrintWidth = PaperWidth - LeftMargin - RightMargin
                    PrintHeight = PaperHeight - TopMargin - BottomMargin
                    WriteIniFile()
                    ' The font size scales with the printable width. Example: PrintWidth 750 with
                    ' dChars 50 gives 750 / 750 * 10 = 10.
                    PrtFontSize = PrintWidth / (dChars * 15) * 10
                    PrtFont = New Font(myFontName, PrtFontSize)
                    PrintLineHeight = PixelCount(PrtFont.Size, 2)
                    ' PrintLines is one less than the number of whole line heights that fit in
                    ' PrintHeight.
                    PrintLines = Int(PrintHeight / PrintLineHeight) - 1
                    ' Each column starts where the previous one ends: dColPos(0) is the left
                    ' margin, and each later position adds the pixel width of the previous column,
                    ' from dColSize, at the print font size.
                    dColPos(0) = LeftMargin
                    For I = 1 To dCols
                        dColPos(I) = dColPos(I - 1) + PixelCount(PrtFontSize, dColSize(I - 1))
                    Next
                    PrintCounts = 0
                    For I = 0 To DataCounts - 1
                        ' A record counts when its one-based index and its Day both fall within
                        ' the chosen ranges. A PrintCodeID of -1 matches any code; otherwise
                        ' either side's group and code must both match. An empty PrintItemName
                        ' matches any item.
                        If (((I + 1 >= FirstPrintNumber) And (I + 1 <= LastPrintNumber)) And ((Data(I).Day >= FirstPrintDate) And (Data(I).Day <= LastPrintDate))) Then
                            If (((((PrintCodeID = -1)) Or ((Data(I).Group1 = PrintCodeGroup) And (Data(I).Code1 = PrintCodeID))) Or ((Data(I).Group2 = PrintCodeGroup) And (Data(I).Code2 = PrintCodeID))) And ((PrintItemName = "") Or (PrintItemName = Data(I).Item))) Then
                                PrintCounts += 1
                            End If
                        End If
                    Next I
                    If PrintCounts > 0 Then
                        ' Pages hold PrintLines - 1 records each, rounded up. Example: 45 records
                        ' with PrintLines 21 give 20 per page, so Int(45 / 20) = 2 plus 1 for the
                        ' remainder of 5, making 3 pages.
                        PrintPages = Int(PrintCounts / (PrintLines - 1))
                        If PrintCounts Mod (PrintLines - 1) > 0 Then PrintPages += 1
                        TableName = "家計簿データ"
                        DocumentType = DocumentDataTable
                        ' PageNumber, ItemsCount and DataCount are reset before Print so that page
                        ' output starts from the first page and the first record.
                        PageNumber = 1
                        ItemsCount = 0
                        DataCount = 0
                        PrintDocument1.DocumentName = TableName
                        PrintDocument1.Print()
                    Else
                        MsgBox("データがありません。", MsgBoxStyle.Exclamation)
                    End If
                End If
            End If
        Else
            MsgBox("データがありません。", MsgBoxStyle.Exclamation)
        End If
        Timer1.Enabled = True
        Return PrtLandscape
    End Function

    Private Sub ToolsCalenderWesternMenu_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ToolsCalenderWesternMenu.Click
        ' The Western and Japanese calendar menu items are kept mutually exclusive. The choice is
        ' saved, and the title is rebuilt through DateStrings so it shows the new calendar type
        ' right away.
        CalenderType = CalenderWestern
        ToolsCalenderWesternMenu.Checked = True
        ToolsCalenderJapaneseMenu.Checked = False
        WriteIniFile()
        LabelTitle.Text = "家計簿　" & DateStrings(ToYear, ToMonth, 0)
        Timer1.Enabled = True
    End Sub

    Private Sub ToolsCalenderJapaneseMenu_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ToolsCalenderJapaneseMenu.Click
        CalenderType = CalenderJapanese
        ToolsCalenderWesternMenu.Checked = False
        ToolsCalenderJapaneseMenu.Checked = True
        WriteIniFile()
        LabelTitle.Text = "家計簿　" & DateStrings(ToYear, ToMonth, 0)
        Timer1.Enabled = True
    End Sub

    Private Sub ToolsCalenderSetupMenu_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ToolsCalenderSetupMenu.Click
        ' Year settings are written to the ini file only when the dialog returns OK.
        If SetupYearDialog.ShowDialog() = Windows.Forms.DialogResult.OK Then
            WriteIniFile()
        End If
        Timer1.Enabled = True
    End Sub


    Private Sub CarryToNextMonthMenu_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CarryToNextMonthMenu.Click
        CarryMonth()
    End Sub

End Class
