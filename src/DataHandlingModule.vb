' Builds four running-balance tables (CashTable, BookTable, NoteTable and CardTable) from one
' month's entries in Data, and updates the per-code, per-bank and per-card totals along the way.
' MakeTables first resets every counter and balance, then walks Data once. Each entry's Group1 and
' Group2 kinds choose which tables get a row, and each row stores the balance as it stands right
' after that entry. Pairs the code rejects are shown in a Yes/No box: the same kind on both sides
' for cash, item or card, or a kind outside the four named cases. A Yes calls Delete_Data, which
' rebuilds Data without that entry and rewrites the month's data file at once. When the walk ends,
' DataValid becomes True and DispReady becomes False.
Option Strict Off
Option Explicit On

Imports 家計簿.CommonModule
''' <summary>
''' Holds no state of its own: Data, DataCounts, the Code, Bank and Card masters and the four tables
''' it reads and writes are all shared with the rest of the program.
''' </summary>
Module DataHandlingModule

    ''' <summary>
    ''' Rebuilds all four tables from scratch on each call, so it must run again after any change to
    ''' Data or to the masters before the tables are read. Each branch that writes a row follows one
    ''' pattern: fill the row at index Lines, bump Lines, then ReDim Preserve to the new Lines.
    ''' Amounts move by side: the Group1 side's cash or bank balance rises and a Group1 card's
    ''' unpaid balance falls, while the Group2 side moves the opposite way.
    ''' </summary>
    Sub MakeTables()
        ' Index results of GetCodeTable, GetBankTable and GetCardTable, reused by every branch.
        ' Each branch treats a negative result as no match and then moves the amount into a local
        ' fallback total instead of into a master record.
        Dim chkbnk1 As Integer
        Dim chkcode1 As Integer

        Dim crdno As Integer

        Dim i As Integer
        Dim lp As Integer

        '金額集計テーブルの要素数（配列）を、０に更新  　　
        BookLines = 0
        ' Each counter is both the number of rows in its table and the index where the next row
        ' goes. They restart at 0 so that a rerun replaces the old rows instead of adding to them.
        NoteLines = 0
        CardLines = 0
        CashLines = 0

        ' Fallback running totals for codes the lookups fail to find: DryCost for item codes,
        ' DepoAmt for bank codes and CrdAmt for card codes. Each is one total shared by all
        ' unmatched codes of its kind and starts at 0 on every call. Its current value is written
        ' as the Residual of the row that changed it.
        Dim DryCost As Double
        Dim DepoAmt As Double
        Dim CrdAmt As Double

        DryCost = 0
        DepoAmt = 0
        CrdAmt = 0
        ' DataNo ends as the largest No among the entries the loop reaches, or stays 0 when
        ' DataCounts is 0.
        DataNo = 0

        '科目マスターの科目額・預金額・カード残高の初期化　　　
        For i = 0 To CodeCounts - 1

            '科目マスターの科目額を初期化　　
            Code(i).Account = 0
        Next

        ' Item code totals start at 0 each run, but bank and card balances start from
        ' InitialAccount and InitialResidue, so the per-entry changes below land on top of the
        ' carried-in figures. Without these resets a second run would count every entry twice.
        For i = 0 To BankCounts - 1

            '預金マスターの現在額を初期化
            Bank(i).CurrentAccount = Bank(i).InitialAccount
        Next

        ' Example: a card with InitialResidue 40000 and one entry that adds 5000 to it ends this
        ' run with CurrentResidue 45000 and a CardTable row whose Residual is 45000.
        For i = 0 To CardCounts - 1
            '今月度分のカード未払金残高を、前月繰越分の残高で初期化　　　
            Card(i).CurrentResidue = Card(i).InitialResidue
        Next

        '読込んだ1ヶ月分のデータを１件づつ取出し、仕分処理を行う
        ReDim BookTable(BookLines + 1) '手帳テーブルを要素数を加算し再設定　　　
        ' These first sizes only need room for the first write at index 0. After the first append,
        ' ReDim Preserve to the new count trims each array to upper bound Lines, so from then on
        ' its last slot is the spare one the next row is written into. CashTable starts one slot
        ' larger than the others, which makes no difference after its first append.
        ReDim NoteTable(NoteLines + 1) '預金テーブルを要素数を加算し再設定　　　
        ReDim CardTable(CardLines + 1) 'カードテーブルを要素数を加算し再設定　　　
        ReDim CashTable(CashLines + 2) '現金テーブルを要素数を加算し再設定　　　

        ' Rows are written in Data order, so each table's Residual column is a running balance in
        ' that order; a different order in Data changes every Residual but the last.
        For lp = 0 To DataCounts - 1
            ' An entry deleted below leaves Data, so lp is stepped back to take the entry moved
            ' into its place, and the loop stops at the lowered DataCounts.
            If lp >= DataCounts Then Exit For

            ' This check runs before the kind checks, so an entry that is later deleted as illegal
            ' has already had its No counted into DataNo.
            If Data(lp).No > DataNo Then
                '最後の伝票番号を更新
                DataNo = Data(lp).No
            End If

            ' Group1 picks the outer branch and Group2 the inner one, giving sixteen named pairs
            ' plus the Else cases. Cash, item and card are rejected when they appear on both
            ' sides, while bank-to-bank is accepted and produces two deposit rows.
            Select Case Data(lp).Group1
                ' A Group1 cash entry writes its cash row before it looks at Group2, so the cash
                ' balance already includes the amount when the inner Select runs. The two
                ' rejection cases below therefore have to take that row back out.
                Case clCash

                    '支払区分は現金
                    '現金テーブルを設定
                    CashTable(CashLines).Index = lp
                    CashTable(CashLines).No = Data(lp).No
                    CashTable(CashLines).Day = Data(lp).Day
                    CashTable(CashLines).Item = Data(lp).Item
                    CashTable(CashLines).Account = Data(lp).Account
                    ' Cash rows store the other side of the entry as Code and Group. Here that is
                    ' the Group2 side; in the branches where cash is Group2 they store Code1 and
                    ' Group1. Cash rows set no PayCode or PayGrp.
                    CashTable(CashLines).Group = Data(lp).Group2
                    CashTable(CashLines).Code = Data(lp).Code2
                    CashTable(CashLines).InOut = 1 '収入

                    ' The first cash row starts from InitialCash and each later one from the row
                    ' before it. Example: with InitialCash 50000, a Group1 cash entry of 3000 as
                    ' the first row gives Residual 53000, and a following Group2 cash entry of
                    ' 1000 gives 52000.
                    If CashLines = 0 Then
                        CashTable(CashLines).Residual = InitialCash + Data(lp).Account
                    Else
                        CashTable(CashLines).Residual = CashTable(CashLines - 1).Residual + Data(lp).Account
                    End If

                    CashTable(CashLines).Comment = Data(lp).Comment

                    ' Moves past the row just filled. The ReDim Preserve that follows keeps the
                    ' array's upper bound equal to CashLines, which leaves one empty slot for the
                    ' next row.
                    CashLines += 1

                    ReDim Preserve CashTable(CashLines)

                    Select Case Data(lp).Group2
                        ' Cash on both sides is rejected, and the prompt shows the entry's No. On
                        ' Yes the entry is removed and the loop revisits index lp; on No the entry
                        ' and its cash row both stay.
                        Case clCash
                            '受取区分が現金の場合のエラー処理　　　
                            If MsgBox("Illegal Data at MakeTables" & " Number = " & Format$(Data(lp).No) & vbLf & "削除しますか？", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                                'データを１件削除
                                Delete_Data(lp)
                                lp -= 1

                                '「現金」等のテーブルも１件減らす
                                CashLines -= 1
                                ' With CashLines already lowered, shrinking to that bound discards
                                ' the cash row written for the deleted entry and keeps one spare
                                ' slot at index CashLines. The next cash row overwrites that slot
                                ' and takes its starting balance from the row before it.
                                ReDim Preserve CashTable(CashLines)
                            End If

                        ' Cash goes to an item code. The item is the Group2 side, so the book row
                        ' carries Code2 as its code and Code1/Group1 as PayCode/PayGrp, with InOut
                        ' 1.
                        Case clItem
                            '受取区分が手帳の場合
                            '科目テーブルのインデックスを取得　
                            chkcode1 = GetCodeTable(Data(lp).Code2)

                            '手帳テーブルを設定（fm1単位）
                            '手帳テーブルのインデックス
                            BookTable(BookLines).Index = lp
                            '伝票番号
                            BookTable(BookLines).No = Data(lp).No
                            '発生日
                            BookTable(BookLines).Day = Data(lp).Day
                            '摘要
                            BookTable(BookLines).Item = Data(lp).Item
                            '金額
                            BookTable(BookLines).Account = Data(lp).Account
                            '科目コード
                            BookTable(BookLines).Code = Data(lp).Code2
                            '科目区分
                            BookTable(BookLines).Group = Data(lp).Group2
                            'ＩＮ/ＯＵＴ区分
                            BookTable(BookLines).InOut = 1  '収入

                            '受取/支払科目コード
                            BookTable(BookLines).PayCode = Data(lp).Code1
                            '受取/支払科目区分
                            BookTable(BookLines).PayGrp = Data(lp).Group1

                            ' For an income-group code the amount is added, and Residual is how
                            ' far the total stands above Budget. For any other group the amount is
                            ' subtracted, and Residual is Budget minus the total. Example: an
                            ' income code with Budget 200000 whose total reaches 150000 gives
                            ' Residual -50000. A non-income code with Budget 10000 and total 0
                            ' that takes 3000 here ends at -3000 with Residual 13000.
                            If chkcode1 >= 0 Then
                                '科目マスター区分 = (1:収入 2:支出）
                                If Code(chkcode1).Group = IncomeGroup Then
                                    Code(chkcode1).Account += Data(lp).Account
                                    BookTable(BookLines).Residual = Code(chkcode1).Account - Code(chkcode1).Budget
                                Else
                                    Code(chkcode1).Account -= Data(lp).Account
                                    BookTable(BookLines).Residual = Code(chkcode1).Budget - Code(chkcode1).Account
                                End If
                            Else
                                ' Unmatched item codes land in DryCost. This is the only branch
                                ' that raises it; every other branch with an unmatched item code
                                ' lowers it.
                                DryCost += Data(lp).Account
                                BookTable(BookLines).Residual = DryCost
                            End If

                            BookTable(BookLines).Comment = Data(lp).Comment

                            BookLines += 1

                            ReDim Preserve BookTable(BookLines)
                            'ループの最初へ
                        Case clBank

                            '受取区分が預金(Case 3)
                            '預金テーブルを設定（fm3単位）
                            '預金テーブルのインデックス
                            NoteTable(NoteLines).Index = lp
                            '伝票番号
                            NoteTable(NoteLines).No = Data(lp).No
                            '発生日
                            NoteTable(NoteLines).Day = Data(lp).Day
                            '摘要
                            NoteTable(NoteLines).Item = Data(lp).Item
                            '金額
                            NoteTable(NoteLines).Account = Data(lp).Account
                            '変動/残高
                            '預金マスター検索
                            chkbnk1 = GetBankTable(Data(lp).Code2)
                            '科目コード
                            NoteTable(NoteLines).Code = Data(lp).Code2
                            '科目区分
                            NoteTable(NoteLines).Group = Data(lp).Group2
                            'ＩＮ/ＯＵＴ区分
                            NoteTable(NoteLines).InOut = 2  '出金
                            '受取/支払科目コード
                            NoteTable(NoteLines).PayCode = Data(lp).Code1
                            '受取/支払科目区分
                            NoteTable(NoteLines).PayGrp = Data(lp).Group1

                            ' Cash to bank: the bank is the Group2 side, so its balance drops.
                            ' Example: CurrentAccount 100000 and an entry of 20000 leave 80000,
                            ' which becomes the row's Residual.
                            If chkbnk1 >= 0 Then
                                Bank(chkbnk1).CurrentAccount -= Data(lp).Account
                                NoteTable(NoteLines).Residual = Bank(chkbnk1).CurrentAccount
                            Else
                                ' All bank codes that GetBankTable cannot find share DepoAmt, so
                                ' this Residual mixes every unmatched bank code seen so far in the
                                ' loop.
                                DepoAmt -= Data(lp).Account
                                NoteTable(NoteLines).Residual = DepoAmt
                            End If

                            '摘要
                            NoteTable(NoteLines).Comment = Data(lp).Comment

                            NoteLines += 1

                            ReDim Preserve NoteTable(NoteLines)
                            'ループの最初へ
                        Case clCard

                            'カード
                            'カードテーブルを設定（fm4単位）
                            'カードテーブルのインデックス
                            CardTable(CardLines).Index = lp
                            '伝票番号
                            CardTable(CardLines).No = Data(lp).No
                            '発生日
                            CardTable(CardLines).Day = Data(lp).Day
                            '摘要
                            CardTable(CardLines).Item = Data(lp).Item
                            '金額
                            CardTable(CardLines).Account = Data(lp).Account
                            'カード名
                            'カードマスター検索
                            crdno = GetCardTable(Data(lp).Code2)
                            '科目コード
                            CardTable(CardLines).Code = Data(lp).Code2
                            '科目区分
                            CardTable(CardLines).Group = Data(lp).Group2
                            'ＩＮ/ＯＵＴ区分
                            CardTable(CardLines).InOut = 2  '支出
                            '受取/支払科目コード
                            CardTable(CardLines).PayCode = Data(lp).Code1
                            '受取/支払科目区分
                            CardTable(CardLines).PayGrp = Data(lp).Group1
                            'カード残高
                            If crdno >= 0 Then
                                ' Cash to card: the card is the Group2 side, so its unpaid balance
                                ' CurrentResidue rises by the amount.
                                Card(crdno).CurrentResidue += Data(lp).Account
                                '残金
                                CardTable(CardLines).Residual = Card(crdno).CurrentResidue
                            Else
                                ' Unmatched card codes share CrdAmt in the same way that unmatched
                                ' banks share DepoAmt.
                                CrdAmt += Data(lp).Account
                                '残金
                                CardTable(CardLines).Residual = CrdAmt
                            End If

                            CardTable(CardLines).Comment = Data(lp).Comment

                            CardLines += 1
                            ReDim Preserve CardTable(CardLines)

                        ' An unknown Group2 kind after a cash Group1. The cash row has already
                        ' been written, so a Yes must also drop it, as in the cash-to-cash case.
                        ' The other outer branches reach their Else before writing anything and
                        ' need no such step.
                        Case Else
                            If MsgBox("Illegal Data at MakeTables" & " Number = " & Format$(Data(lp).No) & vbLf & "削除しますか？", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                                Delete_Data(lp)
                                lp -= 1

                                CashLines -= 1
                                ReDim Preserve CashTable(CashLines)
                            End If
                    End Select
                ' An item code is the Group1 side. Its book row uses Code1 with InOut 2, and the
                ' Group2 side gets its own row in the cash, deposit or card table.
                Case clItem
                    '手帳（支払区分:Case2）
                    Select Case Data(lp).Group2
                        ' The cash row is written before the book row, and both carry the same
                        ' Index lp.
                        Case clCash

                            '支払区分は手帳 受取区分は現金
                            CashTable(CashLines).Index = lp
                            CashTable(CashLines).No = Data(lp).No
                            CashTable(CashLines).Day = Data(lp).Day
                            CashTable(CashLines).Item = Data(lp).Item
                            CashTable(CashLines).Account = Data(lp).Account
                            CashTable(CashLines).Code = Data(lp).Code1
                            CashTable(CashLines).Group = Data(lp).Group1
                            CashTable(CashLines).InOut = 2 '支出

                            If CashLines = 0 Then
                                ' The cash balance falls because cash is the Group2 side. Example:
                                ' a previous Residual of 52000 and an entry of 8000 give 44000; as
                                ' the first row, the same entry gives InitialCash minus 8000.
                                CashTable(CashLines).Residual = InitialCash - Data(lp).Account
                            Else
                                CashTable(CashLines).Residual = CashTable(CashLines - 1).Residual - Data(lp).Account
                            End If
                            CashTable(CashLines).Comment = Data(lp).Comment

                            CashLines += 1
                            ReDim Preserve CashTable(CashLines)

                            '支払区分が手帳 手帳テーブルを設定
                            chkcode1 = GetCodeTable(Data(lp).Code1)

                            '科目テーブルのインデックス
                            BookTable(BookLines).Index = lp
                            BookTable(BookLines).No = Data(lp).No
                            BookTable(BookLines).Day = Data(lp).Day
                            BookTable(BookLines).Item = Data(lp).Item
                            BookTable(BookLines).Account = Data(lp).Account
                            BookTable(BookLines).Code = Data(lp).Code1
                            BookTable(BookLines).Group = Data(lp).Group1
                            BookTable(BookLines).PayCode = Data(lp).Code2
                            BookTable(BookLines).PayGrp = Data(lp).Group2
                            BookTable(BookLines).InOut = 2 '支出

                            ' This is the reverse of the Group2 item rule: an income-group code is
                            ' lowered and any other group is raised. Example: a non-income code
                            ' with Budget 10000, total 0 and an entry of 3000 ends at 3000 with
                            ' Residual 7000, the budget still left.
                            If chkcode1 >= 0 Then
                                '科目区分
                                If Code(chkcode1).Group = IncomeGroup Then
                                    Code(chkcode1).Account -= Data(lp).Account
                                    BookTable(BookLines).Residual = Code(chkcode1).Account - Code(chkcode1).Budget
                                Else
                                    Code(chkcode1).Account += Data(lp).Account
                                    BookTable(BookLines).Residual = Code(chkcode1).Budget - Code(chkcode1).Account
                                End If
                            Else
                                ' An unmatched Code1 lowers DryCost, and the row shows the new
                                ' value.
                                DryCost -= Data(lp).Account
                                '残額
                                BookTable(BookLines).Residual = DryCost
                            End If

                            BookTable(BookLines).Comment = Data(lp).Comment

                            BookLines += 1
                            ReDim Preserve BookTable(BookLines)


                        ' Item codes on both sides are rejected. No row has been written yet for
                        ' this entry, so a Yes only deletes it and steps lp back; nothing is
                        ' removed from the tables.
                        Case clItem
                            If MsgBox("Illegal Data at MakeTables" & " Number = " & Format$(Data(lp).No) & vbLf & "削除しますか？", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                                Delete_Data(lp)
                                lp -= 1
                            End If

                        ' Item to bank writes a book row for the Code1 item and then a deposit row
                        ' for the Code2 bank, both pointing at index lp.
                        Case clBank
                            '受取区分が預金(Case 3)
                            '科目テーブルのインデックスを取得　
                            chkcode1 = GetCodeTable(Data(lp).Code1)

                            '手帳テーブルを設定（fm1単位）
                            '手帳テーブルのインデックス
                            BookTable(BookLines).Index = lp
                            '伝票番号
                            BookTable(BookLines).No = Data(lp).No
                            '発生日
                            BookTable(BookLines).Day = Data(lp).Day
                            '摘要
                            BookTable(BookLines).Item = Data(lp).Item
                            '金額
                            BookTable(BookLines).Account = Data(lp).Account
                            '科目コード
                            BookTable(BookLines).Code = Data(lp).Code1
                            '科目区分
                            BookTable(BookLines).Group = Data(lp).Group1
                            '受取/支払科目コード
                            BookTable(BookLines).PayCode = Data(lp).Code2
                            '受取/支払科目区分
                            BookTable(BookLines).PayGrp = Data(lp).Group2
                            'ＩＮ/ＯＵＴ区分
                            BookTable(BookLines).InOut = 2  '支出

                            ' Same arithmetic as the item-to-cash branch: an income-group code is
                            ' lowered and any other group is raised, with Residual measured
                            ' against Budget.
                            If chkcode1 >= 0 Then
                                '科目マスター区分 = (1:収入 2:支出）
                                If Code(chkcode1).Group = IncomeGroup Then
                                    Code(chkcode1).Account -= Data(lp).Account
                                    BookTable(BookLines).Residual = Code(chkcode1).Account - Code(chkcode1).Budget
                                Else
                                    Code(chkcode1).Account += Data(lp).Account
                                    BookTable(BookLines).Residual = Code(chkcode1).Budget - Code(chkcode1).Account
                                End If
                            Else
                                DryCost -= Data(lp).Account
                                BookTable(BookLines).Residual = DryCost
                            End If

                            BookTable(BookLines).Comment = Data(lp).Comment

                            BookLines += 1
                            ReDim Preserve BookTable(BookLines)

                            '預金テーブルを設定（fm3単位）
                            '預金テーブルのインデックス
                            NoteTable(NoteLines).Index = lp
                            '伝票番号
                            NoteTable(NoteLines).No = Data(lp).No
                            '発生日
                            NoteTable(NoteLines).Day = Data(lp).Day
                            '摘要
                            NoteTable(NoteLines).Item = Data(lp).Item
                            '金額
                            NoteTable(NoteLines).Account = Data(lp).Account
                            '変動/残高
                            '預金マスター検索
                            chkbnk1 = GetBankTable(Data(lp).Code2)
                            '科目コード
                            NoteTable(NoteLines).Code = Data(lp).Code2
                            '科目区分
                            NoteTable(NoteLines).Group = Data(lp).Group2
                            'ＩＮ/ＯＵＴ区分
                            NoteTable(NoteLines).InOut = 2  '出金
                            '受取/支払科目コード
                            NoteTable(NoteLines).PayCode = Data(lp).Code1
                            '受取/支払科目区分
                            NoteTable(NoteLines).PayGrp = Data(lp).Group1

                            ' The Code2 bank is the Group2 side, so its balance falls by the
                            ' amount.
                            If chkbnk1 >= 0 Then
                                Bank(chkbnk1).CurrentAccount -= Data(lp).Account
                                NoteTable(NoteLines).Residual = Bank(chkbnk1).CurrentAccount
                            Else
                                DepoAmt -= Data(lp).Account
                                NoteTable(NoteLines).Residual = DepoAmt
                            End If

                            '摘要
                            NoteTable(NoteLines).Comment = Data(lp).Comment

                            NoteLines += 1

                            ReDim Preserve NoteTable(NoteLines)

                        ' Item to card writes a book row for Code1 and then a card row for Code2.
                        ' The card's unpaid balance grows, while the item code follows the Group1
                        ' item rule.
                        Case clCard
                            '手帳科目からカードへの支払い
                            '支払区分が手帳 手帳テーブルを設定
                            chkcode1 = GetCodeTable(Data(lp).Code1)

                            '科目テーブルのインデックス
                            BookTable(BookLines).Index = lp
                            BookTable(BookLines).No = Data(lp).No
                            BookTable(BookLines).Day = Data(lp).Day
                            BookTable(BookLines).Item = Data(lp).Item
                            BookTable(BookLines).Account = Data(lp).Account
                            BookTable(BookLines).Code = Data(lp).Code1
                            BookTable(BookLines).Group = Data(lp).Group1
                            BookTable(BookLines).PayCode = Data(lp).Code2
                            BookTable(BookLines).PayGrp = Data(lp).Group2
                            BookTable(BookLines).InOut = 2 '支出

                            If chkcode1 >= 0 Then
                                If Code(chkcode1).Group = IncomeGroup Then
                                    Code(chkcode1).Account -= Data(lp).Account
                                    '残額
                                    BookTable(BookLines).Residual = Code(chkcode1).Account - Code(chkcode1).Budget
                                Else
                                    Code(chkcode1).Account += Data(lp).Account
                                    '残額
                                    BookTable(BookLines).Residual = Code(chkcode1).Budget - Code(chkcode1).Account
                                End If
                            Else
                                DryCost -= Data(lp).Account
                                '残額
                                BookTable(BookLines).Residual = DryCost
                            End If


                            BookTable(BookLines).Comment = Data(lp).Comment

                            BookLines += 1
                            ReDim Preserve BookTable(BookLines)

                            'データが カードならカードテーブルの設定
                            CardTable(CardLines).Index = lp
                            CardTable(CardLines).No = Data(lp).No
                            CardTable(CardLines).Day = Data(lp).Day
                            CardTable(CardLines).Item = Data(lp).Item
                            CardTable(CardLines).Account = Data(lp).Account
                            crdno = GetCardTable(Data(lp).Code2)
                            CardTable(CardLines).Code = Data(lp).Code2
                            CardTable(CardLines).Group = Data(lp).Group2
                            CardTable(CardLines).PayCode = Data(lp).Code1
                            CardTable(CardLines).PayGrp = Data(lp).Group1
                            CardTable(CardLines).InOut = 2 'IN・OUT区分は支出

                            'カードマスターのカードに金額を加算する）
                            If crdno >= 0 Then
                                ' Example: CurrentResidue 12000 and an entry of 4000 give 16000,
                                ' which the card row shows as its Residual.
                                Card(crdno).CurrentResidue += Data(lp).Account
                                CardTable(CardLines).Residual = Card(crdno).CurrentResidue
                            Else
                                CrdAmt += Data(lp).Account
                                CardTable(CardLines).Residual = CrdAmt
                            End If
                            CardTable(CardLines).Comment = Data(lp).Comment

                            CardLines += 1
                            ReDim Preserve CardTable(CardLines)

                        ' An unknown Group2 kind after a Group1 item writes nothing before the
                        ' prompt, so a Yes only deletes the entry.
                        Case Else

                            If MsgBox("Illegal Data at MakeTables" & " Number = " & Format$(Data(lp).No) & vbLf & "削除しますか？", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then

                                Delete_Data(lp)
                                lp -= 1
                            End If
                            '処理のみ次のデータに進む
                    End Select
                ' A Group1 bank: for each of the four named Group2 kinds, the Code1 bank's balance
                ' rises and its deposit row has InOut 1.
                Case clBank

                    Select Case Data(lp).Group2
                        ' Bank to cash: the cash row comes first and lowers the cash balance, then
                        ' the deposit row raises the bank's balance by the same amount.
                        Case clCash
                            '支払区分が預金 受取区分は現金
                            CashTable(CashLines).Index = lp
                            CashTable(CashLines).No = Data(lp).No
                            CashTable(CashLines).Day = Data(lp).Day
                            CashTable(CashLines).Item = Data(lp).Item
                            CashTable(CashLines).Account = Data(lp).Account
                            CashTable(CashLines).Code = Data(lp).Code1
                            CashTable(CashLines).Group = Data(lp).Group1
                            CashTable(CashLines).InOut = 2 '支出

                            If CashLines = 0 Then
                                CashTable(CashLines).Residual = InitialCash - Data(lp).Account
                            Else
                                CashTable(CashLines).Residual = CashTable(CashLines - 1).Residual - Data(lp).Account
                            End If
                            CashTable(CashLines).Comment = Data(lp).Comment
                            CashLines += 1
                            ReDim Preserve CashTable(CashLines)

                            '支払区分が預金 受取区分が現金のとき
                            NoteTable(NoteLines).Index = lp
                            NoteTable(NoteLines).No = Data(lp).No
                            NoteTable(NoteLines).Day = Data(lp).Day
                            NoteTable(NoteLines).Item = Data(lp).Item
                            NoteTable(NoteLines).Account = Data(lp).Account
                            chkbnk1 = GetBankTable(Data(lp).Code1)
                            NoteTable(NoteLines).Code = Data(lp).Code1
                            NoteTable(NoteLines).Group = Data(lp).Group1
                            NoteTable(NoteLines).InOut = 1 '収入
                            NoteTable(NoteLines).PayCode = Data(lp).Code2
                            NoteTable(NoteLines).PayGrp = Data(lp).Group2

                            ' Example: CurrentAccount 100000 and an entry of 20000 give 120000.
                            If chkbnk1 >= 0 Then
                                Bank(chkbnk1).CurrentAccount += Data(lp).Account
                                NoteTable(NoteLines).Residual = Bank(chkbnk1).CurrentAccount
                            Else
                                DepoAmt += Data(lp).Account
                                NoteTable(NoteLines).Residual = DepoAmt
                            End If
                            NoteTable(NoteLines).Comment = Data(lp).Comment

                            NoteLines += 1

                            ReDim Preserve NoteTable(NoteLines)
                            '受取り区分が手帳（支払区分が預金）
                        Case clItem
                            ' Bank to item: here the deposit row is written before the book row,
                            ' the reverse of the order used for item to bank.
                            NoteTable(NoteLines).Index = lp
                            NoteTable(NoteLines).No = Data(lp).No
                            NoteTable(NoteLines).Day = Data(lp).Day
                            NoteTable(NoteLines).Item = Data(lp).Item
                            NoteTable(NoteLines).Account = Data(lp).Account
                            chkbnk1 = GetBankTable(Data(lp).Code1)
                            NoteTable(NoteLines).Code = Data(lp).Code1
                            NoteTable(NoteLines).Group = Data(lp).Group1
                            NoteTable(NoteLines).InOut = 1 '収入
                            NoteTable(NoteLines).PayCode = Data(lp).Code2
                            NoteTable(NoteLines).PayGrp = Data(lp).Group2

                            If chkbnk1 >= 0 Then
                                Bank(chkbnk1).CurrentAccount += Data(lp).Account
                                NoteTable(NoteLines).Residual = Bank(chkbnk1).CurrentAccount
                            Else
                                DepoAmt += Data(lp).Account
                                NoteTable(NoteLines).Residual = DepoAmt
                            End If
                            NoteTable(NoteLines).Comment = Data(lp).Comment

                            NoteLines += 1

                            ReDim Preserve NoteTable(NoteLines)

                            ' The item is the Group2 side, so its book row follows the Group2 item
                            ' rule: income-group totals rise and other groups fall.
                            chkcode1 = GetCodeTable(Data(lp).Code2)


                            BookTable(BookLines).Index = lp
                            BookTable(BookLines).No = Data(lp).No
                            BookTable(BookLines).Day = Data(lp).Day
                            BookTable(BookLines).Item = Data(lp).Item
                            BookTable(BookLines).Account = Data(lp).Account
                            BookTable(BookLines).Code = Data(lp).Code2
                            BookTable(BookLines).Group = Data(lp).Group2
                            BookTable(BookLines).InOut = 1 '収入
                            BookTable(BookLines).PayCode = Data(lp).Code1
                            BookTable(BookLines).PayGrp = Data(lp).Group1

                            If chkcode1 >= 0 Then
                                If Code(chkcode1).Group = IncomeGroup Then
                                    Code(chkcode1).Account += Data(lp).Account
                                    BookTable(BookLines).Residual = Code(chkcode1).Account - Code(chkcode1).Budget
                                Else
                                    Code(chkcode1).Account -= Data(lp).Account
                                    BookTable(BookLines).Residual = Code(chkcode1).Budget - Code(chkcode1).Account
                                End If
                            Else
                                ' An unmatched Code2 lowers DryCost here, even though the item is
                                ' on the Group2 side.
                                DryCost -= Data(lp).Account
                                BookTable(BookLines).Residual = DryCost
                            End If
                            BookTable(BookLines).Comment = Data(lp).Comment

                            BookLines += 1
                            ReDim Preserve BookTable(BookLines)

                        ' Bank to bank writes two deposit rows for one entry: the Code1 bank rises
                        ' first, then the Code2 bank falls. Both rows share Index lp, so NoteLines
                        ' grows by two. If both codes name the same bank, the two changes cancel
                        ' and its balance ends where it started.
                        Case clBank
                            '預金から預金の手帳はない
                            NoteTable(NoteLines).Index = lp
                            NoteTable(NoteLines).No = Data(lp).No
                            NoteTable(NoteLines).Day = Data(lp).Day
                            NoteTable(NoteLines).Item = Data(lp).Item
                            NoteTable(NoteLines).Account = Data(lp).Account
                            chkbnk1 = GetBankTable(Data(lp).Code1)
                            NoteTable(NoteLines).Code = Data(lp).Code1
                            NoteTable(NoteLines).Group = Data(lp).Group1
                            NoteTable(NoteLines).InOut = 1 '収入
                            NoteTable(NoteLines).PayCode = Data(lp).Code2
                            NoteTable(NoteLines).PayGrp = Data(lp).Group2

                            If chkbnk1 >= 0 Then
                                Bank(chkbnk1).CurrentAccount += Data(lp).Account
                                NoteTable(NoteLines).Residual = Bank(chkbnk1).CurrentAccount
                            Else
                                DepoAmt += Data(lp).Account
                                NoteTable(NoteLines).Residual = DepoAmt
                            End If

                            NoteTable(NoteLines).Comment = Data(lp).Comment

                            NoteLines += 1

                            ReDim Preserve NoteTable(NoteLines)

                            ' The second row goes into the slot opened by the ReDim Preserve just
                            ' above.
                            NoteTable(NoteLines).Index = lp
                            NoteTable(NoteLines).No = Data(lp).No
                            NoteTable(NoteLines).Day = Data(lp).Day
                            NoteTable(NoteLines).Item = Data(lp).Item
                            NoteTable(NoteLines).Account = Data(lp).Account
                            chkbnk1 = GetBankTable(Data(lp).Code2)
                            NoteTable(NoteLines).Code = Data(lp).Code2
                            NoteTable(NoteLines).Group = Data(lp).Group2
                            NoteTable(NoteLines).InOut = 2 '支出
                            NoteTable(NoteLines).PayCode = Data(lp).Code1
                            NoteTable(NoteLines).PayGrp = Data(lp).Group1

                            ' Example: a Code1 bank at 50000 and a Code2 bank at 80000, with an
                            ' entry of 10000, end at 60000 and 70000, and those are the two rows'
                            ' Residual values.
                            If chkbnk1 >= 0 Then
                                Bank(chkbnk1).CurrentAccount -= Data(lp).Account
                                NoteTable(NoteLines).Residual = Bank(chkbnk1).CurrentAccount
                            Else
                                DepoAmt -= Data(lp).Account
                                NoteTable(NoteLines).Residual = DepoAmt
                            End If
                            NoteTable(NoteLines).Comment = Data(lp).Comment

                            NoteLines += 1
                            ReDim Preserve NoteTable(NoteLines)

                        ' Bank to card: the Code1 bank rises, and the Code2 card's unpaid balance
                        ' also rises by the amount.
                        Case clCard
                            NoteTable(NoteLines).Index = lp
                            NoteTable(NoteLines).No = Data(lp).No
                            NoteTable(NoteLines).Day = Data(lp).Day
                            NoteTable(NoteLines).Item = Data(lp).Item
                            NoteTable(NoteLines).Account = Data(lp).Account
                            chkbnk1 = GetBankTable(Data(lp).Code1)
                            NoteTable(NoteLines).Code = Data(lp).Code1
                            NoteTable(NoteLines).Group = Data(lp).Group1
                            NoteTable(NoteLines).InOut = 1 '収入
                            NoteTable(NoteLines).PayCode = Data(lp).Code2
                            NoteTable(NoteLines).PayGrp = Data(lp).Group2

                            If chkbnk1 >= 0 Then
                                Bank(chkbnk1).CurrentAccount += Data(lp).Account
                                NoteTable(NoteLines).Residual = Bank(chkbnk1).CurrentAccount
                            Else
                                DepoAmt += Data(lp).Account
                                NoteTable(NoteLines).Residual = DepoAmt
                            End If

                            NoteTable(NoteLines).Comment = Data(lp).Comment

                            NoteLines += 1

                            ReDim Preserve NoteTable(NoteLines)

                            'データが カード(受取区分が預金 支払いがカード)
                            CardTable(CardLines).Index = lp
                            CardTable(CardLines).No = Data(lp).No
                            CardTable(CardLines).Day = Data(lp).Day
                            CardTable(CardLines).Item = Data(lp).Item
                            CardTable(CardLines).Account = Data(lp).Account
                            ' The card lookup uses Code2, the Group2 side, while the bank lookup
                            ' above used Code1.
                            crdno = GetCardTable(Data(lp).Code2)
                            CardTable(CardLines).Code = Data(lp).Code2
                            CardTable(CardLines).Group = Data(lp).Group2
                            CardTable(CardLines).InOut = 2 'IN・OUT区分は支出
                            CardTable(CardLines).PayCode = Data(lp).Code1
                            CardTable(CardLines).PayGrp = Data(lp).Group1

                            'カードマスターのカードに金額を加算する）
                            If crdno >= 0 Then
                                Card(crdno).CurrentResidue += Data(lp).Account
                                CardTable(CardLines).Residual = Card(crdno).CurrentResidue
                            Else
                                CrdAmt += Data(lp).Account
                                CardTable(CardLines).Residual = CrdAmt
                            End If
                            CardTable(CardLines).Comment = Data(lp).Comment

                            CardLines += 1
                            ReDim Preserve CardTable(CardLines)


                        Case Else

                            If MsgBox("Illegal Data at MakeTables" & " Number = " & Format$(Data(lp).No) & vbLf & "削除しますか？", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                                Delete_Data(lp)
                                lp -= 1
                            End If

                    End Select

                ' A Group1 card: in each accepted pair, the Code1 card's unpaid balance falls and
                ' its card row has InOut 1.
                Case clCard
                    'カード
                    Select Case Data(lp).Group2
                        ' The cash row takes its code from the Code1 card, and the card row lowers
                        ' that card's unpaid balance.
                        Case clCash
                            '支払区分がカードで、受取区分が現金
                            CashTable(CashLines).Index = lp
                            CashTable(CashLines).No = Data(lp).No
                            CashTable(CashLines).Day = Data(lp).Day
                            CashTable(CashLines).Item = Data(lp).Item
                            CashTable(CashLines).Account = Data(lp).Account
                            CashTable(CashLines).Code = Data(lp).Code1
                            CashTable(CashLines).Group = Data(lp).Group1
                            CashTable(CashLines).InOut = 2 '支出

                            ' Cash is the Group2 side, so the cash balance falls by the amount,
                            ' starting from InitialCash or from the previous cash row.
                            If CashLines = 0 Then
                                CashTable(CashLines).Residual = InitialCash - Data(lp).Account
                            Else
                                CashTable(CashLines).Residual = CashTable(CashLines - 1).Residual - Data(lp).Account
                            End If
                            CashTable(CashLines).Comment = Data(lp).Comment
                            CashLines += 1
                            ReDim Preserve CashTable(CashLines)

                            CardTable(CardLines).Index = lp
                            CardTable(CardLines).No = Data(lp).No
                            CardTable(CardLines).Day = Data(lp).Day
                            CardTable(CardLines).Item = Data(lp).Item
                            CardTable(CardLines).Account = Data(lp).Account
                            crdno = GetCardTable(Data(lp).Code1)
                            CardTable(CardLines).Code = Data(lp).Code1
                            CardTable(CardLines).Group = Data(lp).Group1
                            CardTable(CardLines).InOut = 1 '収入
                            CardTable(CardLines).PayCode = Data(lp).Code2
                            CardTable(CardLines).PayGrp = Data(lp).Group2

                            'カードマスターのカードから金額を減算する
                            If crdno >= 0 Then
                                ' Example: CurrentResidue 30000 and an entry of 10000 leave 20000.
                                Card(crdno).CurrentResidue -= Data(lp).Account
                                CardTable(CardLines).Residual = Card(crdno).CurrentResidue
                            Else
                                CrdAmt -= Data(lp).Account
                                CardTable(CardLines).Residual = CrdAmt
                            End If
                            CardTable(CardLines).Comment = Data(lp).Comment
                            CardLines += 1
                            ReDim Preserve CardTable(CardLines)


                        ' Card to item writes the card row for Code1 first, then a book row for
                        ' the Code2 item that follows the Group2 item rule.
                        Case clItem
                            CardTable(CardLines).Index = lp
                            CardTable(CardLines).No = Data(lp).No
                            CardTable(CardLines).Day = Data(lp).Day
                            CardTable(CardLines).Item = Data(lp).Item
                            CardTable(CardLines).Account = Data(lp).Account
                            crdno = GetCardTable(Data(lp).Code1)
                            CardTable(CardLines).Code = Data(lp).Code1
                            CardTable(CardLines).Group = Data(lp).Group1
                            CardTable(CardLines).InOut = 1 '収入
                            CardTable(CardLines).PayCode = Data(lp).Code2
                            CardTable(CardLines).PayGrp = Data(lp).Group2

                            'カードマスターのカードから金額を減算する
                            If crdno >= 0 Then
                                Card(crdno).CurrentResidue -= Data(lp).Account
                                CardTable(CardLines).Residual = Card(crdno).CurrentResidue
                            Else
                                CrdAmt -= Data(lp).Account
                                CardTable(CardLines).Residual = CrdAmt
                            End If
                            CardTable(CardLines).Comment = Data(lp).Comment
                            CardLines += 1
                            ReDim Preserve CardTable(CardLines)

                            '受取区分が手帳 手帳テーブルを設定
                            chkcode1 = GetCodeTable(Data(lp).Code2)

                            '科目テーブルのインデックス
                            BookTable(BookLines).Index = lp
                            BookTable(BookLines).No = Data(lp).No
                            BookTable(BookLines).Day = Data(lp).Day
                            BookTable(BookLines).Item = Data(lp).Item
                            BookTable(BookLines).Account = Data(lp).Account
                            BookTable(BookLines).Code = Data(lp).Code2
                            BookTable(BookLines).Group = Data(lp).Group2
                            BookTable(BookLines).InOut = 1 '収入
                            BookTable(BookLines).PayCode = Data(lp).Code1
                            BookTable(BookLines).PayGrp = Data(lp).Group1

                            ' Example: an income-group code with Budget 50000 and total 20000
                            ' takes an entry of 5000, reaching 25000 with Residual -25000.
                            If chkcode1 >= 0 Then
                                '科目区分
                                If Code(chkcode1).Group = IncomeGroup Then
                                    Code(chkcode1).Account += Data(lp).Account
                                    BookTable(BookLines).Residual = Code(chkcode1).Account - Code(chkcode1).Budget
                                Else
                                    Code(chkcode1).Account -= Data(lp).Account
                                    BookTable(BookLines).Residual = Code(chkcode1).Budget - Code(chkcode1).Account
                                End If
                            Else
                                ' An unmatched Code2 lowers DryCost, as in the bank-to-item
                                ' branch.
                                DryCost -= Data(lp).Account
                                '残額
                                BookTable(BookLines).Residual = DryCost
                            End If

                            BookTable(BookLines).Comment = Data(lp).Comment

                            BookLines += 1
                            ReDim Preserve BookTable(BookLines)

                        ' Card to bank: the card's unpaid balance falls, and the Code2 bank's
                        ' balance falls by the same amount. The card row is written first.
                        Case clBank
                            CardTable(CardLines).Index = lp
                            CardTable(CardLines).No = Data(lp).No
                            CardTable(CardLines).Day = Data(lp).Day
                            CardTable(CardLines).Item = Data(lp).Item
                            CardTable(CardLines).Account = Data(lp).Account
                            crdno = GetCardTable(Data(lp).Code1)
                            CardTable(CardLines).Code = Data(lp).Code1
                            CardTable(CardLines).Group = Data(lp).Group1
                            CardTable(CardLines).InOut = 1 '収入
                            CardTable(CardLines).PayCode = Data(lp).Code2
                            CardTable(CardLines).PayGrp = Data(lp).Group2

                            'カードマスターのカードから金額を減算する
                            If crdno >= 0 Then
                                Card(crdno).CurrentResidue -= Data(lp).Account
                                CardTable(CardLines).Residual = Card(crdno).CurrentResidue
                            Else
                                CrdAmt -= Data(lp).Account
                                CardTable(CardLines).Residual = CrdAmt
                            End If

                            CardTable(CardLines).Comment = Data(lp).Comment

                            CardLines += 1
                            ReDim Preserve CardTable(CardLines)

                            NoteTable(NoteLines).Index = lp
                            NoteTable(NoteLines).No = Data(lp).No
                            NoteTable(NoteLines).Day = Data(lp).Day
                            NoteTable(NoteLines).Item = Data(lp).Item
                            NoteTable(NoteLines).Account = Data(lp).Account
                            chkbnk1 = GetBankTable(Data(lp).Code2)
                            NoteTable(NoteLines).Code = Data(lp).Code2
                            NoteTable(NoteLines).Group = Data(lp).Group2
                            NoteTable(NoteLines).InOut = 2 '出金
                            NoteTable(NoteLines).PayCode = Data(lp).Code1
                            NoteTable(NoteLines).PayGrp = Data(lp).Group1

                            ' Example: CurrentAccount 70000 and an entry of 15000 leave 55000.
                            If chkbnk1 >= 0 Then
                                Bank(chkbnk1).CurrentAccount -= Data(lp).Account
                                NoteTable(NoteLines).Residual = Bank(chkbnk1).CurrentAccount
                            Else
                                DepoAmt -= Data(lp).Account
                                NoteTable(NoteLines).Residual = DepoAmt
                            End If

                            NoteTable(NoteLines).Comment = Data(lp).Comment

                            NoteLines += 1
                            ReDim Preserve NoteTable(NoteLines)


                        ' Card on both sides is rejected. No row has been written yet, so a Yes
                        ' only deletes the entry.
                        Case clCard
                            If MsgBox("Illegal Data at MakeTables" & " Number = " & Format$(Data(lp).No) & vbLf & "削除しますか？", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                                Delete_Data(lp)
                                lp -= 1
                            End If

                        ' An unknown Group2 kind after a Group1 card also writes nothing before
                        ' the prompt.
                        Case Else

                            If MsgBox("Illegal Data at MakeTables" & " Number = " & Format$(Data(lp).No) & vbLf & "削除しますか？", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                                Delete_Data(lp)
                                lp -= 1
                            End If

                    End Select

                ' An unknown Group1 kind runs no inner Select and writes no row, so this is only a
                ' delete prompt. Answering No leaves the entry in Data with no row in any table.
                Case Else

                    If MsgBox("Illegal Data at MakeTables" & " Number = " & Format$(Data(lp).No) & vbLf & "削除しますか？", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                        Delete_Data(lp)
                        lp -= 1
                    End If

            End Select

        Next lp

        'テーブルデータが有効に
        DataValid = True

        'データを表示する準備ができていない
        DispReady = False

    End Sub

    ''' <summary>
    ''' Removes the entry at index no by copying every other entry into a new array one slot
    ''' shorter, then lowers DataCounts and TotalData by one. It saves the month at once through
    ''' SaveMonthlyData, using ToMonth and the file name at DataFileName(ToMonth - 1), so each Yes
    ''' in MakeTables rewrites the file during the loop. Entries after no move down one index while
    ''' earlier ones keep theirs, so rows MakeTables has already written still point at the right
    ''' Data positions.
    ''' </summary>
    Sub Delete_Data(ByVal no As Integer)

        ' An upper bound of DataCounts - 2 gives DataCounts - 1 elements. Example: DataCounts 5
        ' gives NewData(3), four elements; DataCounts 1 gives NewData(-1), an empty array.
        Dim NewData(DataCounts - 2) As DataType

        Dim j As Integer
        Dim lp As Integer

        j = 0

        ' j falls one behind lp once index no has been passed. no must lie between 0 and
        ' DataCounts - 1; for any other value nothing is skipped, and the copy runs past NewData's
        ' last element.
        For lp = 0 To DataCounts - 1
            If lp <> no Then
                ' Fields are copied one by one, so a field added to DataType that is not copied
                ' here would not be carried over for any entry on a deletion.
                NewData(j).No = Data(lp).No
                NewData(j).Day = Data(lp).Day
                NewData(j).Code1 = Data(lp).Code1
                NewData(j).Group1 = Data(lp).Group1
                NewData(j).Item = Data(lp).Item
                NewData(j).Account = Data(lp).Account
                NewData(j).Code2 = Data(lp).Code2
                NewData(j).Group2 = Data(lp).Group2
                NewData(j).Comment = Data(lp).Comment

                j += 1
            End If
        Next lp

        ' Clone returns Object; with Option Strict Off it is converted to Data's array type at run
        ' time, and Data from then on refers to the copy rather than to NewData.
        Data = NewData.Clone()

        '１件減らす
        DataCounts -= 1

        '全データの数も１件減らす
        TotalData -= 1

        'データファイル 書込み
        SaveMonthlyData(ToMonth, DataFileName(ToMonth - 1))
    End Sub

End Module
