' Builds and paints the main form's tables: a cash ledger that can be narrowed to one code, a
' data-entry list, a settlement of income and payment codes, and a list of bank assets and card
' debts. SetupCashTable and SetupDataTable count the rows, pick the first visible row and size
' VScrollBar1. DisplayCash and DisplayDataTable then paint one page onto g1 from that row. They
' share module state: DispLines, DispCode, CashCombo and the Top/TopPos pairs must be set by the
' matching Setup call before the Display call runs. DisplaySettle and DisplayAssets do both steps
' themselves and draw a second list on g2. Each routine enables the print and CSV commands only
' when there is something to show.
Option Strict Off
Option Explicit On
Partial Module DisplayModule
	
    ''' <summary>
    ''' A negative Pos moves the view to the end of the ledger; zero or more keeps the current
    ''' CashTopPos and only clamps it to CashTop. The combo box gets "全て" at index 0 followed by one
    ''' entry per code, so index k stands for Code(k-1), and a CashCombo of 0 means no filter.
    ''' </summary>
    Public Sub SetupCashTable(ByVal Pos As Integer)
        '----------------------------------------------------------------------------
        ' Purpose   : 新しい表示データ作成時の処理
        ' Relation  : 
        ' note      : 
        '----------------------------------------------------------------------------
		Dim i As Integer
		
		' DispReady is cleared first and set again only on the last line, so it reads False while
		' the combo box, counts and scroll bar are being rebuilt.
		DispReady = False
		
		'コンボボックスの設定
        FormMain.ComboBox1.Items.Clear()
        FormMain.ComboBox1.Items.Add("全て")
        For i = 0 To CodeCounts - 1
            FormMain.ComboBox1.Items.Add(Code(i).Name)
        Next
		
		' The list holds CodeCounts + 1 entries, so CashCombo can be at most CodeCounts; a larger
		' stored value falls back to index 0. The -1 branch runs only when CodeCounts is negative.
		If CashCombo <= CodeCounts Then
			FormMain.ComboBox1.SelectedIndex = CashCombo 
		Else
			If CodeCounts >= 0 Then
                FormMain.ComboBox1.SelectedIndex = 0
            Else
                FormMain.ComboBox1.SelectedIndex = -1
            End If
		End If
		'現金出納の絞込み確認
		If CashCombo = 0 Then
			'全てのとき
			DispLines = CashLines
		Else
			'絞込みがのとき
			Dim CodeName As String
            ' DispCode is found from the name shown in the combo box, and DisplayCash later reads
            ' it to pick the rows it draws.
            CodeName = FormMain.ComboBox1.Text
            DispCode = GetCodeID(CodeName)
			DispLines = 0
            ' A row counts once, on the test that DisplayCash draws it by. DispLines sizes DispIndex
            ' and the scroll range used by DisplayCash.
            For i = 0 To CashLines - 1
                If CashTable(i).Group = clItem And CashTable(i).Code = DispCode Then
                    DispLines = DispLines + 1
                End If
            Next i

        End If

        '----------------------------------------------------------------------------
        ' Purpose   : 表示期間によって処理の分岐
        ' Relation  : 
        '----------------------------------------------------------------------------

        If Pos < 0 Then
            If DispLines >= LinesInPage - 1 Then
                CashTop = DispLines - LinesInPage + 1
                If CashTop < 0 Then CashTop = 0
                CashTopPos = CashTop
            Else
                CashTop = -1
                CashTopPos = -1
            End If
        End If

        '----------------------------------------------------------------------------
        ' Purpose   : 新しい表示データの設定
        ' Relation  : 
        '----------------------------------------------------------------------------

        If DispLines >= LinesInPage - 1 Then
            ' When Pos is zero or more, CashTop is not recomputed, and this keeps the kept
            ' position no further down than it.
            If CashTopPos > CashTop Then CashTopPos = CashTop
            ScrollBottomHeight = 7
            ' The 7 added here matches ScrollBottomHeight. Minimum is -1 so the bar can scroll
            ' back to the carried-forward row.
            FormMain.VScrollBar1.Maximum = CashTop + LinesInPage + 7
            FormMain.VScrollBar1.Minimum = -1
            FormMain.VScrollBar1.Value = CashTopPos
            FormMain.VScrollBar1.Visible = True
        Else
            FormMain.VScrollBar1.Visible = False
        End If

        '----------------------------------------------------------------------------
        ' Purpose   : データがあるときの処理
        ' Relation  : 
        '----------------------------------------------------------------------------

        If DispLines > 0 Then
            ' These commands follow the filtered count, so a filter that matches no rows disables
            ' them even when the ledger has rows.
            FormMain.FilePrintTableMenu.Enabled = True
            FormMain.FileSaveAsCSVMenu.Enabled = True
            FormMain.ToolsPrintDataMenu.Enabled = True
            FormMain.ButtonPrint.Enabled = True
            FormMain.ButtonCSV.Enabled = True
            FormMain.ButtonPrint.BackColor = System.Drawing.Color.White
            FormMain.ButtonCSV.BackColor = System.Drawing.Color.White
        Else
            FormMain.FilePrintTableMenu.Enabled = False
            FormMain.FileSaveAsCSVMenu.Enabled = False
            FormMain.ToolsPrintDataMenu.Enabled = False
            FormMain.ButtonPrint.Enabled = False
            FormMain.ButtonCSV.Enabled = False
            FormMain.ButtonPrint.BackColor = System.Drawing.Color.LightGray
            FormMain.ButtonCSV.BackColor = System.Drawing.Color.LightGray
        End If
		DispReady = True

    End Sub
	
	''' <summary>
	''' Paints one page of the cash ledger onto g1 from CashTopPos, using DispLines, DispCode and
	''' CashCombo as SetupCashTable left them. For every filtered row it records in DispIndex which
	''' CashTable Index that row shows. Unlike DisplayDataTable, it leaves DispReady unchanged.
	''' </summary>
	Public Sub DisplayCash()
		'----------------------------------------------------------------------------
		' Purpose   : 現金出納帳の典型
		' Relation  : 
		' note      : 
		'----------------------------------------------------------------------------
        Dim TempText As String
        Dim DispColor As System.Drawing.Color
        Dim GroupNo As Integer
        Dim Code As Integer
        Dim StartLine As Integer
		
		Dim i As Integer
		Dim lPos As Integer

        ' ReDim gives DispIndex an upper bound of DispLines, one slot more than the filtered rows.
        ' It is refilled on each draw, so it reflects only the current filter.
        ReDim DispIndex(DispLines)

        If CashTopPos < 0 Then
            ' ClearLine takes the line before the column, the reverse of WriteText and
            ' WriteCurrency.
            ClearLine(g1, 0, 0)
            WriteText(g1, 5, 0, "現金繰り越し", System.Drawing.Color.Black)

            If InitialCash >= 0 Then
                DispColor = System.Drawing.Color.Black
            Else
                DispColor = System.Drawing.Color.Red
            End If

            ' Column 8 is the residual column, so the opening cash lines up with the running
            ' balances below it.
            WriteCurrency(g1, 8, 0, InitialCash, DispColor)
            ClearLine(g1, 0, 9)
            StartLine = 1
        Else
            StartLine = 0
        End If

        lPos = 0

        For i = 0 To CashLines - 1

            ' lPos counts only rows that pass the filter. It serves both as the DispIndex slot and
            ' as the scroll position compared with CashTopPos.
            If (CashTable(i).Group = clItem And CashTable(i).Code = DispCode) Or CashCombo = 0 Then

                DispIndex(lPos) = CashTable(i).Index '表示行とデータとの対応づけ

                ' Rows above CashTopPos, or past the last page line, are still counted and indexed
                ' but get Display 0.
                If lPos >= CashTopPos Then
                    If StartLine < LinesInPage Then
                        CashTable(i).Display = 1 '表示された項目

                        If CashTable(i).No = SelectedData Then
                            ' Column 0 shows the position in the filtered list (lPos + 1), not the
                            ' data number. The row whose No equals SelectedData is drawn white on
                            ' blue.
                            WriteNumber(g1, 0, StartLine, lPos + 1, System.Drawing.Color.White, System.Drawing.Color.Blue, True)
                        Else
                            WriteNumber(g1, 0, StartLine, lPos + 1, System.Drawing.Color.Black, CashTitleColor, True)
                        End If

                        WriteNumber(g1, 1, StartLine, CashTable(i).No, System.Drawing.Color.Black, CashColor, True)
                        WriteDate(g1, StartLine, CashTable(i).Day) '日付

                        GroupNo = CashTable(i).Group '科目取得
                        Code = CashTable(i).Code
                        TempText = GetGroupCodeName(GroupNo, Code)
                        ' An empty name for a drawn row raises a message box with the data number,
                        ' and drawing goes on with an empty subject.
                        If TempText = "" Then
                            MsgBox("Prodram Error 01 at DispCash. DataNo = " & Format(CashTable(i).No, ""), MsgBoxStyle.Exclamation)
                            TempText = ""
                        End If

                        WriteText(g1, 4, StartLine, TempText, System.Drawing.Color.Black)
                        WriteText(g1, 5, StartLine, CashTable(i).Item, System.Drawing.Color.Black) '項目

                        ' InOut 1 puts the amount in column 6 and blanks column 7; any other value
                        ' does the reverse. This way a reused page line never keeps an old amount
                        ' in the other column.
                        If CashTable(i).InOut = 1 Then
                            WriteCurrency(g1, 6, StartLine, CashTable(i).Account, System.Drawing.Color.Black)
                            ClearLine(g1, StartLine, 7)
                        Else
                            ClearLine(g1, StartLine, 6)
                            WriteCurrency(g1, 7, StartLine, CashTable(i).Account, System.Drawing.Color.Black) '支出
                        End If

                        ' A negative balance is drawn in red, as with the carried-forward amount.
                        If CashTable(i).Residual >= 0 Then '残額
                            DispColor = System.Drawing.Color.Black
                        Else
                            DispColor = System.Drawing.Color.Red
                        End If

                        WriteCurrency(g1, 8, StartLine, CashTable(i).Residual, DispColor)
                        WriteText(g1, 9, StartLine, CashTable(i).Comment, System.Drawing.Color.Black) 'コメント
                        StartLine = StartLine + 1
                    Else
                        CashTable(i).Display = 0
                    End If
                Else
                    CashTable(i).Display = 0
                End If
                lPos = lPos + 1
            End If
        Next i

        ' Lines below the last drawn row are cleared, so rows left from a longer earlier page do
        ' not remain on screen.
        If StartLine < LinesInPage Then
            For StartLine = StartLine To LinesInPage - 1
                ClearLine(g1, StartLine, 0)
            Next StartLine
        End If

        ' The scroll bar gets focus when shown, so keyboard scrolling works at once.
        If FormMain.VScrollBar1.Visible Then
            FormMain.VScrollBar1.Focus()
        Else
            FormMain.PictureBox1.Focus()
        End If

    End Sub
	
    ''' <summary>
    ''' Plays the role of SetupCashTable for the Data array, without a filter or a carried-forward
    ''' row. DispLines is simply DataCounts, and a negative Pos moves the view to the end.
    ''' </summary>
    Sub SetupDataTable(ByVal Pos As Integer)
        '----------------------------------------------------------------------------
        ' Purpose   : 
        ' Relation  : 
        ' note      : 
        '----------------------------------------------------------------------------

        DispReady = False

        DispLines = DataCounts
        '----------------------------------------------------------------------------
        ' Purpose   : 表示期間によって処理の分岐
        ' Relation  : 
        '----------------------------------------------------------------------------

        If Pos < 0 Then
            If DataCounts >= LinesInPage Then
                DataTop = DataCounts - LinesInPage + 1
                If DataTop < 0 Then DataTop = 0
                DataTopPos = DataTop
            Else
                DataTop = -1
                DataTopPos = -1
            End If
        End If

        '----------------------------------------------------------------------------
        ' Purpose   : 新しい表示データの設定
        ' Relation  : 
        '----------------------------------------------------------------------------

        If DataCounts >= LinesInPage Then
            If DataTopPos > DataTop Then DataTopPos = DataTop
            ScrollBottomHeight = 7
            FormMain.VScrollBar1.Maximum = DataTop + LinesInPage + 7
            ' Minimum is 0, not -1 as in the cash table, because no row sits above the first data
            ' row.
            FormMain.VScrollBar1.Minimum = 0
            FormMain.VScrollBar1.Value = DataTopPos
            FormMain.VScrollBar1.Visible = True
        Else
            FormMain.VScrollBar1.Visible = False
        End If

        '----------------------------------------------------------------------------
        ' Purpose   : データがあるときの処理
        ' Relation  : 
        '----------------------------------------------------------------------------

        If DataCounts > 0 Then
            FormMain.FilePrintTableMenu.Enabled = True
            FormMain.FileSaveAsCSVMenu.Enabled = True
            FormMain.ToolsPrintDataMenu.Enabled = True
            FormMain.ButtonPrint.Enabled = True
            FormMain.ButtonCSV.Enabled = True
            FormMain.ButtonPrint.BackColor = System.Drawing.Color.White
            FormMain.ButtonCSV.BackColor = System.Drawing.Color.White
        Else
            FormMain.FilePrintTableMenu.Enabled = False
            FormMain.FileSaveAsCSVMenu.Enabled = False
            FormMain.ToolsPrintDataMenu.Enabled = False
            FormMain.ButtonPrint.Enabled = False
            FormMain.ButtonCSV.Enabled = False
            FormMain.ButtonPrint.BackColor = System.Drawing.Color.LightGray
            FormMain.ButtonCSV.BackColor = System.Drawing.Color.LightGray
        End If

        DispReady = True

    End Sub
	
    ''' <summary>
    ''' Paints the Data array onto g1 from DataTopPos, with two subject columns per row, then sets
    ''' DispReady True.
    ''' </summary>
    Public Sub DisplayDataTable()
        '----------------------------------------------------------------------------
        ' Purpose   : データ入力の表示
        ' Relation  : 
        ' note      : 
        '----------------------------------------------------------------------------
        Dim TempText As String
        Dim Counts As Integer
        Dim StartLine As Integer
		
		Dim GroupNo As Integer
        Dim Code As Integer

        Counts = 0
        StartLine = 0
		
		For iPos As Integer = 0 To DataCounts - 1
            If Counts >= DataTopPos Then
                If StartLine < LinesInPage Then
                    '表示
                    If Data(iPos).No = SelectedData Then
                        WriteNumber(g1, 0, StartLine, Counts + 1, System.Drawing.Color.White, System.Drawing.Color.Blue, True) 'No～ ㈯㈲まで
                    Else
                        WriteNumber(g1, 0, StartLine, Counts + 1, System.Drawing.Color.Black, DataTitleColor, True)
                    End If

                    WriteNumber(g1, 1, StartLine, Data(iPos).No, System.Drawing.Color.Black, DataColor, True) 'No～ ㈯㈲まで

                    WriteDate(g1, StartLine, Data(iPos).Day) '日付

                    GroupNo = Data(iPos).Group1 '科目取得
                    Code = Data(iPos).Code1
                    TempText = GetGroupCodeName(GroupNo, Code)
                    ' An unknown group/code pair is shown as 未定義科目 instead of raising a message
                    ' box as DisplayCash does.
                    If TempText = "" Then TempText = "未定義科目"

                    WriteText(g1, 4, StartLine, TempText, System.Drawing.Color.Black) '科目

                    WriteText(g1, 5, StartLine, Data(iPos).Item, System.Drawing.Color.Black) '項目
                    WriteCurrency(g1, 6, StartLine, Data(iPos).Account, System.Drawing.Color.Black) '収支

                    ' The second subject comes from Group2/Code2 and goes in column 7, after the
                    ' amount.
                    GroupNo = Data(iPos).Group2 '科目取得
                    Code = Data(iPos).Code2
                    TempText = GetGroupCodeName(GroupNo, Code)
                    If TempText = "" Then TempText = "未定義科目"

                    WriteText(g1, 7, StartLine, TempText, System.Drawing.Color.Black) '科目

                    WriteText(g1, 8, StartLine, Data(iPos).Comment, System.Drawing.Color.Black) 'コメント

                Else
                    '表示しない
                End If
                ' StartLine keeps growing for rows past the page that are not drawn. The clearing
                ' loop below then sees LinesInPage or more and does nothing.
                StartLine = StartLine + 1
            End If
            Counts = Counts + 1
        Next iPos

        If StartLine < LinesInPage Then
            For StartLine = StartLine To LinesInPage - 1
                ClearLine(g1, StartLine, 0)
            Next StartLine
        End If

        If FormMain.VScrollBar1.Visible Then
            FormMain.VScrollBar1.Focus()
        Else
            FormMain.PictureBox1.Focus()
        End If
        DispReady = True

    End Sub
	
    ''' <summary>
    ''' Splits the codes into income and payment lists, fills IncomeData and PaymentData, and sums
    ''' budgets and actual amounts for each side. It then draws income on g1 with VScrollBar1 and
    ''' payment on g2 with VScrollBar2.
    ''' </summary>
    Sub DisplaySettle()
        '-------------------------------------------
        ' Purpose   : 精算の表示
        ' Relation  : 
        '-------------------------------------------
        Dim iPos As Integer
        Dim Lines As Integer
        Dim LineA As Integer
        Dim LineB As Integer
        Dim LineOut As Integer

        '項目の数え上げ
        IncomeCounts = 0
        PaymentCounts = 0

        ' Any code whose group is not IncomeGroup is counted as payment, and the array sizes below
        ' come from these counts.
        For iPos = 0 To CodeCounts - 1
            If Code(iPos).Group = IncomeGroup Then '収入の項目
                IncomeCounts = IncomeCounts + 1
            Else '支出の項目
                PaymentCounts = PaymentCounts + 1
            End If
        Next iPos

        '表示位置
        If SettleInTop < 0 Then
            If IncomeCounts + 2 > LinesInPage Then
                SettleInTop = IncomeCounts - LinesInPage + 2
                SettleInTopPos = 0
            Else
                SettleInTop = -1
                SettleInTopPos = -1
            End If
        End If

        If IncomeCounts + 2 > LinesInPage Then
            If SettleInTopPos > SettleInTop Then SettleInTopPos = SettleInTop
            ScrollBottomHeight = 7
            ' IncomeCounts - LinesInPage + 10 equals SettleInTop + 8; with 25 codes and 20 lines
            ' that is 15.
            FormMain.VScrollBar1.Maximum = IncomeCounts - LinesInPage + 10
            FormMain.VScrollBar1.Minimum = 0
            FormMain.VScrollBar1.Value = SettleInTopPos
            FormMain.VScrollBar1.Visible = True
        Else
            FormMain.VScrollBar1.Visible = False
        End If

        If SettlePayTop < 0 Then
            If PaymentCounts + 2 > LinesInPage Then
                SettlePayTop = PaymentCounts - LinesInPage + 2
                SettlePayTopPos = 0
            Else
                SettlePayTop = -1
                SettlePayTopPos = -1
            End If
        End If
        If PaymentCounts + 2 > LinesInPage Then
            ScrollBottomHeight = 7
            FormMain.VScrollBar2.Maximum = PaymentCounts - LinesInPage + 10
            FormMain.VScrollBar2.Minimum = 0
            FormMain.VScrollBar2.Value = SettlePayTopPos
            FormMain.VScrollBar2.Visible = True
        Else
            FormMain.VScrollBar2.Visible = False
        End If

        '表示データの設定
        ReDim IncomeData(IncomeCounts)
        ReDim PaymentData(PaymentCounts)

        ' The four totals are reset here, so each call sums from zero.
        InBudgetTotal = 0
        PayBudgetTotal = 0
        InComeTotal = 0
        PaymentTotal = 0

        ' LineA and LineB index the two arrays separately, so each side keeps its codes in Code
        ' order.
        LineA = 0
        LineB = 0

        For iPos = 0 To CodeCounts - 1
            If Code(iPos).Group = IncomeGroup Then '収入の項目
                IncomeData(LineA).ID = Code(iPos).ID
                IncomeData(LineA).Code = Code(iPos).Name
                IncomeData(LineA).Budget = Code(iPos).Budget
                IncomeData(LineA).Account = Code(iPos).Account
                ' Residu is budget minus actual. For example, a budget of 10000 with 7500 received
                ' or spent gives 2500, and overspending gives a negative value.
                IncomeData(LineA).Residu = Code(iPos).Budget - Code(iPos).Account

                LineA = LineA + 1

                InBudgetTotal = InBudgetTotal + Code(iPos).Budget
                InComeTotal = InComeTotal + Code(iPos).Account
            Else
                If Code(iPos).Group = PaymentGroup Then '支出の項目
                    PaymentData(LineB).ID = Code(iPos).ID
                    PaymentData(LineB).Code = Code(iPos).Name
                    PaymentData(LineB).Budget = Code(iPos).Budget
                    PaymentData(LineB).Account = Code(iPos).Account
                    PaymentData(LineB).Residu = Code(iPos).Budget - Code(iPos).Account
                    LineB = LineB + 1

                    PayBudgetTotal = PayBudgetTotal + Code(iPos).Budget
                    PaymentTotal = PaymentTotal + Code(iPos).Account
                Else
                    ' A code in neither group raises a critical message box and is left out of
                    ' both arrays and all totals.
                    MsgBox("Program Error 01 at DispSettle", MsgBoxStyle.Critical)
                End If
            End If
        Next iPos

        '収入データの表示
        LineOut = 0
        For Lines = 0 To IncomeCounts - 1
            If Lines >= SettleInTopPos Then
                ' Rows are written by code ID, not by array index. LineOut counts only drawn rows,
                ' so the total goes on the line right after the last one. The totals cover every
                ' code, including those scrolled out of view.
                WriteIncome(g1, LineOut, IncomeData(Lines).ID)
                LineOut = LineOut + 1
            End If
        Next Lines

        WriteInTotal(g1, LineOut, InBudgetTotal, InComeTotal)

        LineOut = 0
        '支出の表示
        For Lines = 0 To PaymentCounts - 1
            If Lines >= SettlePayTopPos Then
                WritePayment(g2, LineOut, PaymentData(Lines).ID)
                LineOut = LineOut + 1
            End If
        Next Lines
        WritePayTotal(g2, LineOut, PayBudgetTotal, PaymentTotal)
        ' Focus goes to the first visible scroll bar, with the picture box as fallback.
        If FormMain.VScrollBar1.Visible Then
            FormMain.VScrollBar1.Focus()
        ElseIf FormMain.VScrollBar2.Visible Then
            FormMain.VScrollBar2.Focus()
        Else
            FormMain.PictureBox1.Focus()
        End If

        ' Every code was counted on one side, so this sum equals CodeCounts and the commands are
        ' enabled whenever any code exists.
        If IncomeCounts + PaymentCounts > 0 Then
            FormMain.FilePrintTableMenu.Enabled = True
            FormMain.FileSaveAsCSVMenu.Enabled = True
            FormMain.ToolsPrintDataMenu.Enabled = True
            FormMain.ButtonPrint.Enabled = True
            FormMain.ButtonCSV.Enabled = True
            FormMain.ButtonPrint.BackColor = System.Drawing.Color.White
            FormMain.ButtonCSV.BackColor = System.Drawing.Color.White
        Else
            FormMain.FilePrintTableMenu.Enabled = False
            FormMain.FileSaveAsCSVMenu.Enabled = False
            FormMain.ToolsPrintDataMenu.Enabled = False
            FormMain.ButtonPrint.Enabled = False
            FormMain.ButtonCSV.Enabled = False
            FormMain.ButtonPrint.BackColor = System.Drawing.Color.LightGray
            FormMain.ButtonCSV.BackColor = System.Drawing.Color.LightGray
        End If
    End Sub
	
    ''' <summary>
    ''' Draws the Bank list on g1 and the Card list on g2, each followed by its totals. It uses the
    ''' same Top/TopPos and scroll bar scheme as DisplaySettle: a negative AssetTop or DebtTop asks
    ''' for a fresh position starting at the top.
    ''' </summary>
    Sub DisplayAssets()
        '-------------------------------------------
        ' Purpose   : 資産負債の表示
        ' Relation  : 
        '-------------------------------------------
        Dim Lines As Integer
        Dim LineOut As Integer

        ' The totals are reset on every call because the loops below add to them.
        AssetTotal = 0
        DebtTotal = 0
        AssetInitial = 0
        DebtInitial = 0

        If AssetTop < 0 Then
            If BankCounts + 2 > LinesInPage Then
                ' Example: 30 banks and 20 lines give AssetTop 12, and the scroll bar maximum
                ' below becomes 20.
                AssetTop = BankCounts - LinesInPage + 2
                AssetTopPos = 0
            Else
                AssetTop = -1
                AssetTopPos = -1
            End If
        End If

        If BankCounts + 2 > LinesInPage Then
            If AssetTopPos > AssetTop Then AssetTopPos = AssetTop
            ScrollBottomHeight = 7
            FormMain.VScrollBar1.Maximum = BankCounts - LinesInPage + 10
            FormMain.VScrollBar1.Minimum = 0
            FormMain.VScrollBar1.Value = AssetTopPos
            FormMain.VScrollBar1.Visible = True
        Else
            FormMain.VScrollBar1.Visible = False
        End If

        If DebtTop < 0 Then
            If CardCounts + 2 > LinesInPage Then
                DebtTop = CardCounts - LinesInPage + 2
                DebtTopPos = 0
            Else
                DebtTop = -1
                DebtTopPos = -1
            End If
        End If
        If CardCounts + 2 > LinesInPage Then
            ScrollBottomHeight = 7
            FormMain.VScrollBar2.Maximum = CardCounts - LinesInPage + 10
            FormMain.VScrollBar2.Value = DebtTopPos
            FormMain.VScrollBar2.Visible = True
        Else
            FormMain.VScrollBar2.Visible = False
        End If

        LineOut = 0
        '資産データの表示
        For Lines = 0 To BankCounts - 1
            If Lines >= AssetTopPos Then
                WriteAsset(g1, LineOut, Bank(Lines).ID)
                LineOut = LineOut + 1
            End If

            ' The totals add every bank, drawn or not, so they do not change with the scroll
            ' position. Initial and current amounts are summed side by side for WriteAssetTotal.
            AssetInitial = AssetInitial + Bank(Lines).InitialAccount
            AssetTotal = AssetTotal + Bank(Lines).CurrentAccount
        Next Lines
        WriteAssetTotal(g1, LineOut, AssetInitial, AssetTotal)

        LineOut = 0

        '負債一覧
        For Lines = 0 To CardCounts - 1
            If Lines >= DebtTopPos Then
                WriteDebt(g2, LineOut, Card(Lines).ID)
                LineOut = LineOut + 1
            End If

            ' As with banks, every card adds its initial and current residue, whether or not its
            ' row is on screen.
            DebtInitial = DebtInitial + Card(Lines).InitialResidue
            DebtTotal = DebtTotal + Card(Lines).CurrentResidue
        Next Lines
        WriteDebtTotal(g2, LineOut, DebtInitial, DebtTotal)

        '表示の準備
        If BankCounts + CardCounts > 0 Then
            FormMain.FilePrintTableMenu.Enabled = True
            FormMain.FileSaveAsCSVMenu.Enabled = True
            FormMain.ToolsPrintDataMenu.Enabled = True
            FormMain.ButtonPrint.Enabled = True
            FormMain.ButtonCSV.Enabled = True
            FormMain.ButtonPrint.BackColor = System.Drawing.Color.White
            FormMain.ButtonCSV.BackColor = System.Drawing.Color.White
        Else
            FormMain.FilePrintTableMenu.Enabled = False
            FormMain.FileSaveAsCSVMenu.Enabled = False
            FormMain.ToolsPrintDataMenu.Enabled = False
            FormMain.ButtonPrint.Enabled = False
            FormMain.ButtonCSV.Enabled = False
            FormMain.ButtonPrint.BackColor = System.Drawing.Color.LightGray
            FormMain.ButtonCSV.BackColor = System.Drawing.Color.LightGray
        End If
    End Sub
End Module
