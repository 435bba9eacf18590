''' <summary>
''' Exports the program's on-screen tables as CSV text files, one public routine per table. Each
''' routine gets its file from OpenCSVFile, which asks for a name through the main form's save
''' dialog, opens the file and writes the header row. When that returns Nothing, the routine ends
''' without writing. Rows are built from shared module-level tables and counts that are filled
''' elsewhere. WriteTableLine formats the ledger rows, SaveCSVYearSettle writes the yearly settle
''' tables, and each routine closes its writer at the end.
''' </summary>
Module SaveCSVModule

    '======================================================================================
    '　出納帳をＣＳＶファイルに保存
    '======================================================================================
    Public Sub SaveCSVAccount()
        Dim cWriter As System.IO.TextWriter
        Dim I, K As Integer
        Dim Name As String

        ' String.Join with a start and a count needs aColTitle to hold at least aCols entries;
        ' otherwise it throws before any file is written.
        cWriter = OpenCSVFile(String.Join(",", aColTitle, 0, aCols))
        If cWriter Is Nothing Then Exit Sub

        ' 画面と同じ絞込み（AccountCombo = 0 は全て）、K は絞込み後の行番号
        K = 0
        For I = 0 To BookLines - 1
            If AccountCombo = 0 Or BookTable(I).Code = DispCode Then
                ' Only rows whose Group is clItem get their code's name looked up. A row of any
                ' other group is written with the fixed label 未定義科目.
                If BookTable(I).Group = clItem Then
                    Name = GetGroupCodeName(clItem, BookTable(I).Code)
                Else
                    Name = "未定義科目"
                End If
                ' Row numbers come from K + 1 and not from the table index, so keeping table rows
                ' 0, 3 and 7 writes the numbers 1, 2 and 3. The texts follow in the order item
                ' name, row Item, then the payment side's name.
                WriteTableLine(cWriter, K + 1, BookTable(I), Name, BookTable(I).Item, _
                    GetGroupCodeName(BookTable(I).PayGrp, BookTable(I).PayCode))
                K = K + 1
            End If
        Next
        cWriter.Close()
    End Sub

    '======================================================================================
    '　口座帳をＣＳＶファイルに保存
    '======================================================================================
    Public Sub SaveCSVBank()
        Dim cWriter As System.IO.TextWriter
        Dim I, K As Integer

        cWriter = OpenCSVFile(String.Join(",", bColTitle, 0, bCols))
        If cWriter Is Nothing Then Exit Sub

        K = 0
        For I = 0 To NoteLines - 1
            ' A row is kept when the shown bank is on either side, as its own code or as the
            ' payment code, or when BankCombo is 0. The first name column always looks up Code
            ' under clBank, whatever the row's Group.
            If (NoteTable(I).Group = clBank And NoteTable(I).Code = DispCode) Or (NoteTable(I).PayGrp = clBank And NoteTable(I).PayCode = DispCode) Or BankCombo = 0 Then
                ' The text order here differs from the account ledger: bank name, counterpart
                ' name, then the row's Item.
                WriteTableLine(cWriter, K + 1, NoteTable(I), GetGroupCodeName(clBank, NoteTable(I).Code), _
                    GetGroupCodeName(NoteTable(I).PayGrp, NoteTable(I).PayCode), NoteTable(I).Item)
                K = K + 1
            End If
        Next
        cWriter.Close()
    End Sub

    '======================================================================================
    '　カード帳をＣＳＶファイルに保存
    '======================================================================================
    Public Sub SaveCSVCard()
        Dim cWriter As System.IO.TextWriter
        Dim I, K As Integer

        cWriter = OpenCSVFile(String.Join(",", cColTitle, 0, cCols))
        If cWriter Is Nothing Then Exit Sub

        K = 0
        For I = 0 To CardLines - 1
            ' This uses the same either-side filter as the bank ledger, with clCard and CardCombo
            ' in place of the bank values.
            If (CardTable(I).Group = clCard And CardTable(I).Code = DispCode) Or (CardTable(I).PayGrp = clCard And CardTable(I).PayCode = DispCode) Or CardCombo = 0 Then
                WriteTableLine(cWriter, K + 1, CardTable(I), GetGroupCodeName(clCard, CardTable(I).Code), _
                    GetGroupCodeName(CardTable(I).PayGrp, CardTable(I).PayCode), CardTable(I).Item)
                K = K + 1
            End If
        Next
        cWriter.Close()
    End Sub

    '======================================================================================
    '　現金帳をＣＳＶファイルに保存
    '======================================================================================
    Public Sub SaveCSVCash()
        Dim cWriter As System.IO.TextWriter
        Dim I, K As Integer

        cWriter = OpenCSVFile(String.Join(",", csColTitle, 0, csCols))
        If cWriter Is Nothing Then Exit Sub

        ' 表の先頭は現金繰り越しの行（品名と残高の欄）
        cWriter.WriteLine(",,,,,現金繰り越し,,," & InitialCash & ",")
        ' The opening row carries no row number, so the first kept entry is still numbered 1. Its
        ' ten fields line up with the cash rows: six leading fields, then income, payment, balance
        ' and remark.
        K = 0
        For I = 0 To CashLines - 1
            ' Unlike the bank and card ledgers, only the row's own Group and Code are matched; the
            ' payment side is never tested.
            If (CashTable(I).Group = clItem And CashTable(I).Code = DispCode) Or CashCombo = 0 Then
                WriteTableLine(cWriter, K + 1, CashTable(I), _
                    GetGroupCodeName(CashTable(I).Group, CashTable(I).Code), CashTable(I).Item)
                K = K + 1
            End If
        Next
        cWriter.Close()
    End Sub

    '======================================================================================
    '　決算表をＣＳＶファイルに保存（左に収入の部、右に支出の部）
    '======================================================================================
    Public Sub SaveCSVSettle()
        Dim cWriter As System.IO.TextWriter
        Dim Lines As Integer
        Dim InLine, PayLine As String

        ' The header joins the first stCols titles of each part, so inColTitle and outColTitle
        ' both need at least stCols entries.
        cWriter = OpenCSVFile(String.Join(",", inColTitle, 0, stCols) & "," & String.Join(",", outColTitle, 0, stCols))
        If cWriter Is Nothing Then Exit Sub

        ' 印刷と同じく、各部の合計はその部の最後の行の次に置き、短い方の残りは空欄
        For Lines = 0 To Math.Max(IncomeCounts, PaymentCounts)
            ' The loop runs up to and including Math.Max, one row past the longer part, so that
            ' part's total row fits. For example, 3 income and 5 payment items give rows 0 to 5.
            ' Income items fill rows 0 to 2, the income total row 3 and blanks rows 4 and 5.
            ' Payment items fill rows 0 to 4 and the payment total row 5.
            If Lines < IncomeCounts Then
                ' The income difference is actual minus budget, so receiving more than the budget
                ' gives a positive value.
                InLine = IncomeData(Lines).Code & "," & IncomeData(Lines).Budget & "," & IncomeData(Lines).Account & "," & (IncomeData(Lines).Account - IncomeData(Lines).Budget)
            ElseIf Lines = IncomeCounts Then
                InLine = "合　　計," & InBudgetTotal & "," & InComeTotal & "," & (InComeTotal - InBudgetTotal)
            Else
                ' Three commas keep the left part four fields wide, so the payment part stays in
                ' its own columns.
                InLine = ",,,"
            End If
            If Lines < PaymentCounts Then
                ' The payment difference is taken from the stored Residu, not worked out here.
                PayLine = PaymentData(Lines).Code & "," & PaymentData(Lines).Budget & "," & PaymentData(Lines).Account & "," & PaymentData(Lines).Residu
            ElseIf Lines = PaymentCounts Then
                ' The payment total difference is budget minus actual, the opposite sign to
                ' income, so spending less than the budget is positive.
                PayLine = "合　　計," & PayBudgetTotal & "," & PaymentTotal & "," & (PayBudgetTotal - PaymentTotal)
            Else
                PayLine = ",,,"
            End If
            cWriter.WriteLine(InLine & "," & PayLine)
        Next
        cWriter.Close()
    End Sub

    '======================================================================================
    '　資産表をＣＳＶファイルに保存（左に資産の部、右に負債の部）
    '======================================================================================
    Public Sub SaveCSVAsset()
        Dim cWriter As System.IO.TextWriter
        Dim Lines As Integer
        Dim AssetLine, DebtLine As String

        cWriter = OpenCSVFile(String.Join(",", stColTitle, 0, stCols) & "," & String.Join(",", dbColTitle, 0, stCols))
        If cWriter Is Nothing Then Exit Sub

        ' This uses the same inclusive Math.Max scheme as the settle table, with one extra row for
        ' whichever part's total comes last.
        For Lines = 0 To Math.Max(BankCounts, CardCounts)
            If Lines < BankCounts Then
                ' The asset columns are name, opening, change and current, with change = current
                ' minus opening: an opening of 1000 and a current of 1500 give 500.
                AssetLine = Bank(Lines).Name & "," & Bank(Lines).InitialAccount & "," & (Bank(Lines).CurrentAccount - Bank(Lines).InitialAccount) & "," & Bank(Lines).CurrentAccount
            ElseIf Lines = BankCounts Then
                AssetLine = "合　　計," & AssetInitial & "," & (AssetTotal - AssetInitial) & "," & AssetTotal
            Else
                AssetLine = ",,,"
            End If
            If Lines < CardCounts Then
                ' For a card the change is opening minus current residue, so a residue that falls
                ' from 700 to 200 shows 500.
                DebtLine = Card(Lines).Name & "," & Card(Lines).InitialResidue & "," & (Card(Lines).InitialResidue - Card(Lines).CurrentResidue) & "," & Card(Lines).CurrentResidue
            ElseIf Lines = CardCounts Then
                DebtLine = "合　　計," & DebtInitial & "," & (DebtInitial - DebtTotal) & "," & DebtTotal
            Else
                DebtLine = ",,,"
            End If
            cWriter.WriteLine(AssetLine & "," & DebtLine)
        Next
        cWriter.Close()
    End Sub

    '======================================================================================
    '　年次集計表をＣＳＶファイルに保存
    '======================================================================================
    Public Sub SaveCSVSettleTotals()
        ' Passing yColTitle(0) as the first title makes the header identical to the full yColTitle
        ' row.
        SaveCSVYearSettle(yColTitle(0))
    End Sub

    '======================================================================================
    '　年間予実表をＣＳＶファイルに保存（SetupDifferTable が YearSettleTotals に残した差額）
    '======================================================================================
    Public Sub SaveCSVDifferTotals()
        ' The numbers written are whatever YearSettleTotals holds when this runs. Only the
        ' header's first cell differs from SaveCSVSettleTotals.
        SaveCSVYearSettle("予　算　項　目")
    End Sub

    '======================================================================================
    '　年次資産表をＣＳＶファイルに保存
    '======================================================================================
    Public Sub SaveCSVAssetsTotals()
        Dim cWriter As System.IO.TextWriter
        Dim Str As String
        Dim i, m As Integer

        cWriter = OpenCSVFile(String.Join(",", ysColTitle, 0, ysCols))
        If cWriter Is Nothing Then Exit Sub

        ' Each row is the name plus twelve monthly values, with no total column, unlike the settle
        ' tables.
        For i = 0 To TotalAssetsLines - 1
            Str = YearAssetsTotals(i).Name
            For m = 0 To 11
                Str = Str & "," & YearAssetsTotals(i).Month(m)
            Next
            cWriter.WriteLine(Str)
        Next
        cWriter.Close()
    End Sub

    '======================================================================================
    '　年間予算表をＣＳＶファイルに保存
    '======================================================================================
    Public Sub SaveCSVBudgetsTotals()
        Dim cWriter As System.IO.TextWriter
        Dim Str As String
        Dim i, m As Integer

        ' The budget title replaces the first header cell, and the remaining ysCols - 1 titles of
        ' ysColTitle are kept.
        cWriter = OpenCSVFile("予　算　項　目," & String.Join(",", ysColTitle, 1, ysCols - 1))
        If cWriter Is Nothing Then Exit Sub

        For i = 0 To TotalBudgetLines - 1
            Str = YearBudgetTotals(i).Name
            For m = 0 To 11
                Str = Str & "," & YearBudgetTotals(i).Budget(m)
            Next
            cWriter.WriteLine(Str)
        Next
        cWriter.Close()
    End Sub

    '----------------------------------------
    ' YearSettleTotals の各行（科目、12ヶ月、合計）を書く
    '----------------------------------------
    Private Sub SaveCSVYearSettle(ByVal FirstTitle As String)
        Dim cWriter As System.IO.TextWriter
        Dim Str As String
        Dim i, m As Integer

        cWriter = OpenCSVFile(FirstTitle & "," & String.Join(",", yColTitle, 1, yCols - 1))
        If cWriter Is Nothing Then Exit Sub

        ' Each row has fourteen fields: name, twelve months and Total.
        For i = 0 To TotalSettleLines - 1
            Str = YearSettleTotals(i).Name
            For m = 0 To 11
                Str = Str & "," & YearSettleTotals(i).Month(m)
            Next
            cWriter.WriteLine(Str & "," & YearSettleTotals(i).Total)
        Next
        cWriter.Close()
    End Sub

    '----------------------------------------
    ' 伝票の１行（番号、伝、日、曜、各欄の文字、収入/支出、残高、備考）を書く
    '----------------------------------------
    Private Sub WriteTableLine(ByVal cWriter As System.IO.TextWriter, ByVal Row As Integer, ByVal Line As TableType, ByVal ParamArray Texts() As String)
        Dim Str As String

        ' DayName takes ToYear and ToMonth for every row, so each weekday is worked out in the
        ' open book's month from the row's Day.
        Str = Row & "," & Line.No & "," & Line.Day & "," & DayName(ToYear, ToMonth, Line.Day) & "," & String.Join(",", Texts)
        ' InOut = 1 は収入の欄、それ以外は支出の欄
        If Line.InOut = 1 Then
            ' Exactly two amount fields are added either way. An income row puts the amount first
            ' and leaves the second empty, so 500 gives ",500,". Any other InOut gives ",,500".
            Str = Str & "," & Line.Account & ","
        Else
            Str = Str & ",," & Line.Account
        End If
        ' Balance and remark come last. Comment is written as is, so the row ends with an empty
        ' field when it is empty.
        cWriter.WriteLine(Str & "," & Line.Residual & "," & Line.Comment)
    End Sub

    '----------------------------------------
    ' 保存するファイル名を尋ねて開き、表題の行を書く
    ' 取り消しまたは開けないときは Nothing
    '----------------------------------------
    Private Function OpenCSVFile(ByVal TitleLine As String) As System.IO.TextWriter
        Dim cWriter As System.IO.TextWriter

        ' The main form's single SaveFileDialog is reused, so the title, the filter and the
        ' suggested name DispStatus.csv are set again on every call.
        FormMain.SaveFileDialog1.Title = "CSV形式で表を保存"
        FormMain.SaveFileDialog1.Filter = "csvファイル(*.csv)|*.csv|全てのファイル|*.*"
        FormMain.SaveFileDialog1.FileName = DispStatus & ".csv"
        ' Any result but OK returns Nothing before a file is opened, so nothing is created.
        If FormMain.SaveFileDialog1.ShowDialog() <> DialogResult.OK Then Return Nothing

        Try
            ' Passing False replaces an existing file rather than appending. Encoding.Default
            ' writes in the system's default encoding.
            cWriter = My.Computer.FileSystem.OpenTextFileWriter( _
                FormMain.SaveFileDialog1.FileName, False, System.Text.Encoding.Default)
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation)
            Return Nothing
        End Try
        ' The header is written here, so callers write only data rows and must close the writer
        ' they get back.
        cWriter.WriteLine(TitleLine)
        Return cWriter
    End Function

End Module
