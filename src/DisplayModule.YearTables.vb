' Builds three yearly tables from the twelve month files and draws the visible rows of a built
' table: monthly amounts per income and expense item, month-end bank and card balances, and
' monthly budgets. Each Setup routine clears DispReady, calls SaveBook, reads every month through
' ReadMonthlyFile (with MakeTables where computed amounts are needed), and fills a module-level
' row array with a subtotal row after each of its two sections. Every exit after SaveBook calls
' RestoreBook(True), and only a complete build sets DispReady back to True. On success a Setup
' routine sets the line count, points DivLine1 and DivLine2 at the two subtotal rows, sets up the
' scroll bar when Pos is negative, and enables the print and CSV controls (the settle table does
' so only when Flag is True). A Display routine must run after its Setup, since it walks that row
' array starting from the matching top-position field.
Partial Module DisplayModule

    '======================================================================================
    '　月別集計表表示準備
    '======================================================================================
    Public Sub SetupSettleTable(ByVal Pos As Integer, Optional ByVal Flag As Boolean = True)

        Dim Cnt As Integer
        Dim TotalGroupCnt As Integer
        Dim m, i, j, d, Total As Integer
        Dim GroupName1() As String
        Dim GroupName2() As String
        Dim GroupID1() As Integer
        Dim GroupID2() As Integer

        ' DispReady stays False on every early exit below, so a failed build leaves the table
        ' marked not ready.
        DispReady = False

        ' Paired with RestoreBook(True) on each exit path that follows, because the month loop
        ' loads other months through ReadMonthlyFile and reads their results back from the
        ' module-level Code arrays.
        SaveBook()

        ' TotalCodes and MaxCodeCounts are read after this call, and a negative TotalSettleLines
        ' at this point aborts the table.
        GetAllCodes()

        If TotalSettleLines < 0 Then
            MsgBox(Format(m + 1, "") & "月ファイルが不正です。", MsgBoxStyle.Exclamation)
            DispStatus = Account
            RestoreBook(True)
            Exit Sub
        End If

        ' First pass only counts, so the name and ID arrays can be sized exactly: IncomeGroup
        ' codes on one side, codes of every other group on the other.
        TotalGroupCnt = 0
        Cnt = 0
        For i = 0 To (MaxCodeCounts - 1)
            If TotalCodes(i).Group = IncomeGroup Then
                TotalGroupCnt = TotalGroupCnt + 1
            Else
                Cnt = Cnt + 1
            End If
        Next

        ReDim GroupName1(TotalGroupCnt - 1)
        ReDim GroupName2(Cnt - 1)
        ReDim GroupID1(TotalGroupCnt - 1)
        ReDim GroupID2(Cnt - 1)

        ' MaxCodeCounts + 2 rows: one per code plus the income and expense total rows. ReDim
        ' without Preserve recreates every row, so the yearly Total fields start at zero on each
        ' build.
        ReDim YearSettleTotals(MaxCodeCounts + 1)

        ' Second pass fills both arrays in TotalCodes order; the counters are reused as write
        ' positions and end at the same values as in the first pass.
        TotalGroupCnt = 0 : Cnt = 0
        For i = 0 To (MaxCodeCounts - 1)
            If TotalCodes(i).Group = IncomeGroup Then
                GroupName1(TotalGroupCnt) = TotalCodes(i).Name
                GroupID1(TotalGroupCnt) = TotalCodes(i).ID
                TotalGroupCnt = TotalGroupCnt + 1
            Else
                GroupName2(Cnt) = TotalCodes(i).Name
                GroupID2(Cnt) = TotalCodes(i).ID
                Cnt = Cnt + 1
            End If
        Next

        '----------------------------------------
        ' IDで並べかえする
        '----------------------------------------
        SortIds(GroupName1, GroupID1)
        ' SortIds reorders each name array together with its IDs, so rows inside each section
        ' appear in ascending ID order.
        SortIds(GroupName2, GroupID2)

        d = 0
        For i = 0 To (MaxCodeCounts + 1)
            ' Each row's Month array has to be created before it is filled. Index m holds the
            ' amount for month m + 1.
            ReDim YearSettleTotals(i).Month(11)
        Next

        ' Layout example: 3 income codes and 4 others give income rows 0–2, the income total at 3,
        ' expense rows 4–7 and the expense total at 8.
        d = 0
        For i = 0 To (TotalGroupCnt - 1)
            YearSettleTotals(d).ID = GroupID1(i)
            YearSettleTotals(d).Name = GroupName1(i)
            YearSettleTotals(d).Type = 1
            d = d + 1
        Next
        YearSettleTotals(d).Name = "　収　入　合　計"
        YearSettleTotals(d).Type = 1
        d = d + 1
        For i = 0 To (Cnt - 1)
            YearSettleTotals(d).ID = GroupID2(i)
            YearSettleTotals(d).Name = GroupName2(i)
            YearSettleTotals(d).Type = 2
            d = d + 1
        Next
        YearSettleTotals(d).Name = "　支　出　合　計"
        YearSettleTotals(d).Type = 2
        ' Cnt now holds the expense total row index (MaxCodeCounts + 1 in the example, 8), used
        ' below as both the search bound and the total row.
        Cnt = d

        TotalSettleLines = MaxCodeCounts + 2

        ' The dividers point at the two total rows, 3 and 8 in the example.
        DivLine1 = TotalGroupCnt
        DivLine2 = Cnt

        ' Scroll state is recalculated only for a negative Pos; otherwise the previous
        ' TotalSettleTop and TotalSettleTopPos are kept. Example: 30 lines with LinesInPage 25
        ' give a top limit of 5, a position of 0 and a scroll Maximum of 14.
        If Pos < 0 Then
            If TotalSettleLines >= LinesInPage Then
                FormMain.VScrollBar1.Visible = True
                TotalSettleTop = TotalSettleLines - LinesInPage
                TotalSettleTopPos = 0
            Else
                ' With fewer lines than a page both values are -1, so DisplaySettleTotals draws
                ' from row 0. Exactly one page sets both to 0 and then hides the scroll bar.
                TotalSettleTop = -1
                TotalSettleTopPos = -1
            End If
            If TotalSettleLines > LinesInPage Then
                If TotalSettleTopPos > TotalSettleTop Then
                    TotalSettleTopPos = TotalSettleTop
                End If
                ScrollBottomHeight = 7
                FormMain.VScrollBar1.Maximum = (TotalSettleLines - LinesInPage) + 9
                FormMain.VScrollBar1.Minimum = 0
                FormMain.VScrollBar1.Value = TotalSettleTopPos
                FormMain.VScrollBar1.Visible = True
            Else
                FormMain.VScrollBar1.Visible = False
            End If
        End If

        ' Month m reads file DataFileName(m) as month m + 1 and fills column m of every row.
        For m = 0 To 11
            Total = 0
            If ReadMonthlyFile(m + 1, DataFileName(m)) Then
                MakeTables()
                ' Amounts come from Code(i).Account after MakeTables has run for the month.
                ' Month(m) takes the month's amount, while Total adds it into the yearly column.
                For i = 0 To (CodeCounts - 1)
                    ' Each income code is matched to a row by ID, scanning only rows 0 to
                    ' TotalGroupCnt - 1; a code with no row adds nothing.
                    If Code(i).Group = IncomeGroup Then
                        j = Code(i).Account
                        For d = 0 To (TotalGroupCnt - 1)
                            ' 収入項目のみの金額を集計する
                            If YearSettleTotals(d).ID = Code(i).ID Then
                                YearSettleTotals(d).Month(m) = j
                                YearSettleTotals(d).Total += j
                                Total += j
                            End If
                        Next
                    End If
                Next
                ' The income total row is at index TotalGroupCnt, right after the income rows. Its
                ' Month(m) holds the month's sum and its Total field holds the yearly sum.
                YearSettleTotals(TotalGroupCnt).Month(m) = Total
                YearSettleTotals(TotalGroupCnt).Total += Total
                ' Reset so the expense sum starts from zero for this month.
                Total = 0

                For i = 0 To (CodeCounts - 1)
                    If Code(i).Group = PaymentGroup Then
                        j = Code(i).Account
                        ' The bound Cnt covers every row before the expense total row, so this
                        ' scan also passes over the income rows and the income total row.
                        For d = 0 To (Cnt - 1)
                            ' 支出項目のみの金額を集計する
                            If YearSettleTotals(d).ID = Code(i).ID Then
                                YearSettleTotals(d).Month(m) = j
                                YearSettleTotals(d).Total += j
                                Total += j
                            End If
                        Next
                    End If
                Next
                ' The expense total row gets the month's expense sum and adds it into its yearly
                ' Total.
                YearSettleTotals(Cnt).Month(m) = Total
                YearSettleTotals(Cnt).Total += Total
            Else
                ' Rows already filled for earlier months stay in YearSettleTotals, but DispReady
                ' remains False.
                MsgBox("月次ファイルが不正です。", MsgBoxStyle.Exclamation) : RestoreBook(True) : Exit Sub
            End If
        Next

        RestoreBook(True)
        ' With Flag False the table is still built, but the print and CSV controls are left as
        ' they were.
        If Flag Then
            FormMain.FilePrintTableMenu.Enabled = True
            FormMain.FileSaveAsCSVMenu.Enabled = True
            FormMain.ButtonPrint.Enabled = True
            FormMain.ButtonCSV.Enabled = True
            FormMain.ButtonPrint.BackColor = Color.White
            FormMain.ButtonCSV.BackColor = Color.White
        End If
        DispReady = True
    End Sub

    '======================================================================================
    '　月別集計表表示
    '======================================================================================
    Public Sub DisplaySettleTotals()
        Dim Cnt As Integer
        Dim DispCnt As Integer

        ' Rows before TotalSettleTopPos are skipped; DispCnt counts screen rows from 0. With a top
        ' position of -1 every row is drawn.
        InitTable(TotalSettle)

        DispCnt = 0
        For Cnt = 0 To (TotalSettleLines - 1)
            If Cnt >= TotalSettleTopPos Then
                WriteSettleTotal(g1, Cnt, DispCnt)
                DispCnt = DispCnt + 1
            End If
        Next
    End Sub

    '======================================================================================
    '　資産・負債集計表
    '======================================================================================
    Public Sub SetupAssetsTable(ByVal Pos As Integer)
        Dim Month As Integer
        Dim BankNames() As String
        Dim CardNames() As String
        Dim BankID() As Integer
        Dim CardID() As Integer
        Dim Cnt As Integer
        Dim i, j As Integer
        Dim ID1 As Integer
        Dim CountB, CountC As Integer
        Dim Total, Total1 As Integer

        ' DispReady stays False on every early exit below.
        DispReady = False

        SaveBook()

        ' First pass finds the largest bank and card counts of any month that reads successfully;
        ' unreadable months are skipped here and reported by the second pass.
        MaxBankCounts = 0
        MaxCardCounts = 0

        ' 最大数を求める
        For Month = 0 To 11
            If ReadMonthlyFile(Month + 1, DataFileName(Month)) Then
                MaxBankCounts = Math.Max(MaxBankCounts, BankCounts)
                MaxCardCounts = Math.Max(MaxCardCounts, CardCounts)
            End If
        Next

        ' Arrays start at the largest per-month count; each new ID found below resizes them to
        ' CountB + 1 or CountC + 1 entries.
        ReDim BankNames(MaxBankCounts - 1)
        ReDim CardNames(MaxCardCounts - 1)
        ReDim BankID(MaxBankCounts - 1)
        ReDim CardID(MaxCardCounts - 1)

        For Month = 0 To 11
            If ReadMonthlyFile(Month + 1, DataFileName(Month)) Then
                ' Month 0 copies its accounts directly and sets the listed counts.
                If Month = 0 Then
                    For i = 0 To (BankCounts - 1)
                        BankNames(i) = Bank(i).Name
                        BankID(i) = Bank(i).ID
                    Next
                    For i = 0 To (CardCounts - 1)
                        CardNames(i) = Card(i).Name
                        CardID(i) = Card(i).ID
                    Next
                    CountB = BankCounts : CountC = CardCounts
                Else
                    ' ２回目以降は項目の抜けているものを補充していく
                    For i = 0 To (BankCounts - 1)
                        ' Linear search of the accounts listed so far, so a month costs BankCounts
                        ' × CountB comparisons.
                        ID1 = Bank(i).ID
                        For j = 0 To (CountB - 1)
                            If BankID(j) = ID1 Then ID1 = 0 : Exit For
                        Next
                        ' ID1 was cleared to 0 when the account is already listed, so only unseen
                        ' IDs are appended, and the lists grow to hold them. As a result, an
                        ' account whose ID is 0 is never added from a later month.
                        If ID1 Then
                            ReDim Preserve BankNames(CountB)
                            ReDim Preserve BankID(CountB)
                            BankNames(CountB) = Bank(i).Name
                            BankID(CountB) = Bank(i).ID
                            CountB += 1
                        End If
                    Next
                    For i = 0 To (CardCounts - 1)
                        ID1 = Card(i).ID
                        For j = 0 To (CountC - 1)
                            If CardID(j) = ID1 Then ID1 = 0 : Exit For
                        Next
                        ' Cards follow the same rule as banks: only IDs not yet listed are
                        ' appended.
                        If ID1 Then
                            ReDim Preserve CardNames(CountC)
                            ReDim Preserve CardID(CountC)
                            CardNames(CountC) = Card(i).Name
                            CardID(CountC) = Card(i).ID
                            CountC += 1
                        End If
                    Next
                End If
            Else
                ' The dialog names the failing month, for example 3 for DataFileName(2).
                MsgBox(Format(Month + 1, "") & "月ファイルが不正です。", MsgBoxStyle.Exclamation)
                DispStatus = Account
                RestoreBook(True) : Exit Sub
            End If
        Next


        '----------------------------------------
        ' IDで並べかえする
        '----------------------------------------
        SortIds(BankNames, BankID)
        SortIds(CardNames, CardID)

        ' Layout example: 2 banks and 3 cards give bank rows 0–1, the asset total at 2, card rows
        ' 3–5 and the debt total at 6, so TotalAssetsLines is 7.
        ReDim YearAssetsTotals(CountB + CountC + 1)
        Cnt = 0
        For i = 0 To (CountB - 1)
            YearAssetsTotals(Cnt).ID = BankID(i)
            YearAssetsTotals(Cnt).Name = BankNames(i)
            Cnt += 1
        Next
        YearAssetsTotals(Cnt).Name = "　資　産　合　計"
        Cnt += 1
        For i = 0 To (CountC - 1)
            YearAssetsTotals(Cnt).ID = CardID(i)
            YearAssetsTotals(Cnt).Name = CardNames(i)
            Cnt += 1
        Next
        YearAssetsTotals(Cnt).Name = "　負　債　合　計"
        Cnt += 1
        TotalAssetsLines = Cnt

        DivLine1 = CountB
        ' DivLine2 is the debt total row, CountB + CountC + 1 (6 in the example).
        DivLine2 = CountB + CountC + 1

        For i = 0 To (TotalAssetsLines - 1)
            ' Month arrays are created only after the row count is known, and before the month
            ' loop writes into them.
            ReDim YearAssetsTotals(i).Month(11)
        Next

        ' Same scroll rules as the settle table, using the TotalAssets fields.
        If Pos < 0 Then
            If TotalAssetsLines >= LinesInPage Then
                FormMain.VScrollBar1.Visible = True
                TotalAssetsTop = TotalAssetsLines - LinesInPage
                TotalAssetsTopPos = 0
            Else
                TotalAssetsTop = -1
                TotalAssetsTopPos = -1
            End If
            If TotalAssetsLines > LinesInPage Then
                If TotalAssetsTopPos > TotalAssetsTop Then
                    TotalAssetsTopPos = TotalAssetsTop
                End If
                ScrollBottomHeight = 7
                FormMain.VScrollBar1.Maximum = (TotalAssetsLines - LinesInPage) + 9
                FormMain.VScrollBar1.Minimum = 0
                FormMain.VScrollBar1.Value = TotalAssetsTopPos
                FormMain.VScrollBar1.Visible = True
            Else
                FormMain.VScrollBar1.Visible = False
            End If
        End If

        For Month = 0 To 11
            Total = 0
            If ReadMonthlyFile(Month + 1, DataFileName(Month)) Then
                MakeTables()
                ' Each bank's CurrentAccount after MakeTables goes into that month's column. An
                ' account missing from a month keeps 0 there, and no yearly Total is kept for this
                ' table.
                For i = 0 To (BankCounts - 1)
                    Total1 = Bank(i).CurrentAccount
                    For j = 0 To (CountB - 1)
                        If YearAssetsTotals(j).ID = Bank(i).ID Then
                            YearAssetsTotals(j).Month(Month) = Total1
                            Total = Total + Total1
                        End If
                    Next
                Next
                ' Asset total row at index CountB gets the sum of the matched bank balances for
                ' the month.
                YearAssetsTotals(CountB).Month(Month) = Total
                Total = 0
                For i = 0 To (CardCounts - 1)
                    Total1 = Card(i).CurrentResidue
                    For j = 0 To (CountC - 1)
                        ' Card rows start at CountB + 1, just past the asset total row.
                        If YearAssetsTotals(CountB + 1 + j).ID = Card(i).ID Then
                            YearAssetsTotals(CountB + 1 + j).Month(Month) = Total1
                            Total = Total + Total1
                        End If
                    Next
                Next
                ' The last row is the debt total for the month.
                YearAssetsTotals(TotalAssetsLines - 1).Month(Month) = Total
            Else
                MsgBox("月次ファイルが不正です。", MsgBoxStyle.Exclamation) : RestoreBook(True) : Exit Sub
            End If
        Next

        RestoreBook(True)
        FormMain.FilePrintTableMenu.Enabled = True
        FormMain.FileSaveAsCSVMenu.Enabled = True
        FormMain.ButtonPrint.Enabled = True
        FormMain.ButtonCSV.Enabled = True
        FormMain.ButtonPrint.BackColor = Color.White
        FormMain.ButtonCSV.BackColor = Color.White
        DispReady = True
    End Sub

    '----------------------------------------
    ' 年間の科目名を数える
    '----------------------------------------
    ''' <summary>
    ''' Counts the income and expense names used in any month of the year, for the budget and
    ''' differ tables. One unreadable month shows its message, puts the book back and gives False.
    ''' </summary>
    Private Function CountYearNames(ByRef InCnt As Integer, ByRef OutCnt As Integer) As Boolean
        Dim InNames As New System.Collections.Generic.List(Of String)
        Dim OutNames As New System.Collections.Generic.List(Of String)
        Dim i, m As Integer

        For m = 0 To 11
            If ReadMonthlyFile(m + 1, DataFileName(m)) Then
                For i = 0 To (CodeCounts - 1)
                    ' Names are compared exactly, so each distinct spelling counts once; a name
                    ' used in both groups counts once on each side.
                    If Code(i).Group = IncomeGroup And Not InNames.Contains(Code(i).Name) Then InNames.Add(Code(i).Name)
                    If Code(i).Group = PaymentGroup And Not OutNames.Contains(Code(i).Name) Then OutNames.Add(Code(i).Name)
                Next
            Else
                MsgBox(Format(m + 1, "") & "月ファイルが不正です。", MsgBoxStyle.Exclamation)
                RestoreBook(True)
                Return False
            End If
        Next
        ' The ByRef counts are assigned only here, so on a False return the caller's values are
        ' left unchanged.
        InCnt = InNames.Count : OutCnt = OutNames.Count
        Return True
    End Function

    '----------------------------------------
    ' IDでソートする
    '----------------------------------------
    Public Sub SortIds(ByRef Names() As String, ByRef IDs() As Integer)
        ' Sorts IDs ascending in the caller's array and rebuilds Names so each name stays beside
        ' its ID. Example: IDs {30, 10, 20} with names {C, A, B} become {10, 20, 30} and {A, B,
        ' C}.
        Dim BackID() As Integer
        Dim Num, Id, i, j As Integer
        Dim SortedNames() As String

        ' The copy keeps the original order, because Array.Sort reorders IDs in place.
        BackID = DirectCast(IDs.Clone(), Integer())
        Num = IDs.Length
        Array.Sort(IDs)
        ReDim SortedNames(Num - 1)
        For i = 0 To (Num - 1)
            Id = IDs(i)
            ' No early exit from this loop: with duplicate IDs the last matching name wins for
            ' each of them, so IDs {5, 5} with names {X, Y} give {Y, Y}.
            For j = 0 To (Num - 1)
                If Id = BackID(j) Then
                    SortedNames(i) = Names(j)
                End If
            Next
        Next
        ' Names is replaced through ByRef. Empty input gives empty arrays, since Num is 0 and
        ' neither loop runs.
        Names = DirectCast(SortedNames.Clone(), String())
    End Sub

    '======================================================================================
    '　資産・負債集計表表示
    '======================================================================================
    Public Sub DisplayAssetsTotals()
        Dim Cnt As Integer
        Dim DispCnt As Integer

        ' Rows before TotalAssetsTopPos are skipped, and DispCnt counts screen rows from 0.
        InitTable(TotalAssets)

        DispCnt = 0
        For Cnt = 0 To (TotalAssetsLines - 1)
            If Cnt >= TotalAssetsTopPos Then
                WriteAssets_DebtTotal(g1, Cnt, DispCnt)
                DispCnt = DispCnt + 1
            End If
        Next
    End Sub

    '======================================================================================
    '　予算入力表作成準備
    '======================================================================================
    Public Sub SetupBudgetTable(ByVal Pos As Integer)
        Dim i, j, m As Integer
        Dim TotalInCnt, TotalOutCnt As Integer
        Dim Cnt As Integer
        Dim TotalIn As Long : Dim TotalOut As Long
        Dim MatchFlag As Boolean
        Dim InTotal() As BudgetType
        Dim OutTotal() As BudgetType

        ' DispReady stays False on every early exit below.
        DispReady = False

        SaveBook()

        ' Counts the income and expense names used in any month of the year. One unreadable month
        ' aborts the table.
        If Not CountYearNames(TotalInCnt, TotalOutCnt) Then Exit Sub
        ' One extra slot in each array holds the section total at index TotalInCnt or TotalOutCnt.
        ReDim InTotal(TotalInCnt)
        ReDim OutTotal(TotalOutCnt)

        ' The inclusive bound also creates the total row's Budget array.
        For i = 0 To TotalInCnt
            ReDim InTotal(i).Budget(11)
        Next
        For i = 0 To TotalOutCnt
            ReDim OutTotal(i).Budget(11)
        Next

        InTotal(TotalInCnt).Name = "　収　入　合　計"
        InTotal(TotalInCnt).Type = 1
        OutTotal(TotalOutCnt).Name = "　支　出　合　計"
        OutTotal(TotalOutCnt).Type = 2

        ' 表題名、収支名を生成する
        ' 配列に設定する
        For m = 0 To 11
            TotalIn = 0 : TotalOut = 0
            If ReadMonthlyFile(m + 1, DataFileName(m)) Then
                ' Budgets are read straight from Code(i).Budget after ReadMonthlyFile; MakeTables
                ' is not needed for this table.
                For i = 0 To (CodeCounts - 1)
                    If Code(i).Group = IncomeGroup Then
                        MatchFlag = False
                        For j = 0 To (TotalInCnt - 1)
                            If InTotal(j).Name = Code(i).Name Then
                                InTotal(j).Budget(m) = Code(i).Budget
                                TotalIn = TotalIn + Code(i).Budget
                                MatchFlag = True
                                Exit For
                            End If
                        Next
                        ' Budget rows are matched by name, not by ID, and they keep first-seen
                        ' order without sorting. An unmatched name takes the first slot whose Name
                        ' is still empty; there is one for every name of the year.
                        If MatchFlag = False Then
                            For j = 0 To (TotalInCnt - 1)
                                If InTotal(j).Name = "" Then
                                    InTotal(j).Name = Code(i).Name
                                    InTotal(j).Type = 1
                                    InTotal(j).Budget(m) = Code(i).Budget
                                    TotalIn = TotalIn + Code(i).Budget
                                    Exit For
                                End If
                            Next
                        End If
                    Else
                        ' Every code not in IncomeGroup is handled on the expense side here.
                        MatchFlag = False
                        For j = 0 To (TotalOutCnt - 1)
                            If OutTotal(j).Name = Code(i).Name Then
                                OutTotal(j).Budget(m) = Code(i).Budget
                                TotalOut = TotalOut + Code(i).Budget
                                MatchFlag = True
                                Exit For
                            End If
                        Next
                        ' Same slot rule as for income.
                        If MatchFlag = False Then
                            For j = 0 To (TotalOutCnt - 1)
                                If OutTotal(j).Name = "" Then
                                    OutTotal(j).Name = Code(i).Name
                                    OutTotal(j).Type = 2
                                    OutTotal(j).Budget(m) = Code(i).Budget
                                    TotalOut = TotalOut + Code(i).Budget
                                    Exit For
                                End If
                            Next
                        End If
                    End If
                Next
            Else
                MsgBox(Format(m + 1, "") & "月ファイルが不正です。", MsgBoxStyle.Exclamation)
                RestoreBook(True)
                Exit Sub
            End If
            '----------------------------------------
            '　収入・支出の合計を設定
            '----------------------------------------
            InTotal(TotalInCnt).Budget(m) = TotalIn
            OutTotal(TotalOutCnt).Budget(m) = TotalOut
        Next

        ' Layout example: 4 income names and 6 expense names give income rows 0–3, the income
        ' total at 4, expense rows 5–10 and the expense total at 11, so TotalBudgetLines is 12.
        ReDim YearBudgetTotals(TotalInCnt + TotalOutCnt + 1)
        For i = 0 To (TotalInCnt + TotalOutCnt + 1)
            ReDim YearBudgetTotals(i).Budget(11)
        Next
        Cnt = 0
        ' Each section is copied including its total row, so income rows are followed directly by
        ' expense rows.
        For i = 0 To TotalInCnt
            YearBudgetTotals(Cnt) = InTotal(i)
            Cnt = Cnt + 1
        Next
        For i = 0 To TotalOutCnt
            YearBudgetTotals(Cnt) = OutTotal(i)
            Cnt = Cnt + 1
        Next

        TotalBudgetLines = TotalInCnt + TotalOutCnt + 2

        DivLine1 = TotalInCnt
        ' DivLine2 is the expense total row, TotalInCnt + TotalOutCnt + 1 (11 in the example).
        DivLine2 = TotalInCnt + TotalOutCnt + 1

        ' Same scroll rules as the other tables, using the TotalBudget fields.
        If Pos < 0 Then
            If TotalBudgetLines >= LinesInPage Then
                FormMain.VScrollBar1.Visible = True
                TotalBudgetTop = TotalBudgetLines - LinesInPage
                TotalBudgetTopPos = 0
            Else
                TotalBudgetTop = -1
                TotalBudgetTopPos = -1
            End If
            If TotalBudgetLines > LinesInPage Then
                If TotalBudgetTopPos > TotalBudgetTop Then
                    TotalBudgetTopPos = TotalBudgetTop
                End If
                ScrollBottomHeight = 7
                FormMain.VScrollBar1.Maximum = (TotalBudgetLines - LinesInPage) + 9
                FormMain.VScrollBar1.Minimum = 0
                FormMain.VScrollBar1.Value = TotalBudgetTopPos
                FormMain.VScrollBar1.Visible = True
            Else
                FormMain.VScrollBar1.Visible = False
            End If
        End If

        ' Reached only after all twelve months were read.
        RestoreBook(True)
        FormMain.FilePrintTableMenu.Enabled = True
        FormMain.FileSaveAsCSVMenu.Enabled = True
        FormMain.ButtonPrint.Enabled = True
        FormMain.ButtonCSV.Enabled = True
        FormMain.ButtonPrint.BackColor = Color.White
        FormMain.ButtonCSV.BackColor = Color.White
        DispReady = True
    End Sub

    '======================================================================================
    '　予算入力表表示
    '======================================================================================
    Public Sub DisplayBudgetTotals()
        Dim Cnt As Integer
        Dim DispCnt As Integer

        ' Rows before TotalBudgetTopPos are skipped, and DispCnt counts screen rows from 0. With a
        ' top position of -1 every row is drawn.
        DispCnt = 0
        For Cnt = 0 To (TotalBudgetLines - 1)
            If Cnt >= TotalBudgetTopPos Then
                WriteBudgetTotal(g1, Cnt, DispCnt)
                DispCnt = DispCnt + 1
            End If
        Next
    End Sub

End Module
