' Fills the main form's filter combo box, scroll bar and print and CSV controls, then paints one
' page of rows into g1, for three tables: BookTable filtered by code, NoteTable filtered by bank
' and CardTable filtered by card. Each view works as a pair. The Setup routine builds the combo
' list, counts the matching rows into DispLines, sets DispCode and the view's top and scroll
' positions. The Display routine then walks the table with the same match test, fills DispIndex
' and draws the page from the top position. The pairs share DispLines, DispCode, DispIndex,
' DispReady, LinesInPage and the form's controls, so each Display routine relies on the Setup
' routine for its view having run first.
Partial Module DisplayModule
    'コード表ビュー用メインフォームコンボボックスセットアップ
    Public Sub SetupAccountTable(ByVal Pos As Integer)
        Dim I As Integer
        Dim J As Integer
        Dim AccountName As String

        ' DispReady stays False while the combo list and scroll bar are rebuilt, and is set True
        ' again only at the end.
        DispReady = False
        FormMain.ComboBox1.Items.Clear()
        FormMain.ComboBox1.Items.Add("全て")
        For I = 0 To CodeCounts - 1
            FormMain.ComboBox1.Items.Add(Code(I).Name)
        Next
        ' An AccountCombo above CodeCounts, for example 5 when only 3 codes are listed, falls back
        ' to the all-rows entry; a negative CodeCounts clears the selection.
        If AccountCombo <= CodeCounts Then
            FormMain.ComboBox1.SelectedIndex = AccountCombo
        ElseIf CodeCounts >= 0 Then
            FormMain.ComboBox1.SelectedIndex = 0
        Else
            FormMain.ComboBox1.SelectedIndex = -1
        End If

        ' Both branches count rows by the test DisplayAccount draws them by, so DispIndex gets
        ' exactly one slot per matching row.
        If AccountCombo = 0 Then
            DispLines = BookLines
        Else
            ' Text is read after SelectedIndex has been set, so it is the name at that index, and
            ' GetCodeID turns it back into the code that rows are matched on.
            AccountName = FormMain.ComboBox1.Text
            DispCode = GetCodeID(AccountName)
            DispLines = 0
            For J = 0 To BookLines - 1
                If BookTable(J).Code = DispCode Then
                    DispLines = DispLines + 1
                End If
            Next
        End If
        '登録件数が少ないとき、自動記録開始/最終行フラグをセットする
        If Pos < 0 Then
            ' A negative Pos jumps to the end of the list: 30 lines on a 20-line page give a top
            ' of 30 - 20 + 1 = 11, so ordinals 11 to 29 fill 19 page rows and the last row stays
            ' blank. With fewer lines than a page, both positions become -1, and every ordinal K
            ' is at or above that, so drawing starts from the first row.
            If DispLines >= LinesInPage Then
                AccountTop = DispLines - LinesInPage + 1
                If AccountTop < 0 Then AccountTop = 0
                AccountTopPos = AccountTop
            Else
                AccountTop = -1
                AccountTopPos = -1
            End If
        End If
        If DispLines >= LinesInPage Then 'スクロールバーを初期化する
            ' With a non-negative Pos, the AccountTop and AccountTopPos from earlier calls are
            ' kept, so the scroll position is clamped to never pass the stored top.
            If AccountTopPos > AccountTop Then
                AccountTopPos = AccountTop
            End If
            ScrollBottomHeight = 7
            ' Maximum is the top index plus a page plus the same 7 set in ScrollBottomHeight; keep
            ' the two in step. For example, top 11 and 20 lines give a Maximum of 38.
            FormMain.VScrollBar1.Maximum = AccountTop + LinesInPage + 7
            FormMain.VScrollBar1.Minimum = 0
            ' The scroll value is the first filtered ordinal drawn; DisplayAccount starts painting
            ' at the row whose K equals AccountTopPos.
            FormMain.VScrollBar1.Value = AccountTopPos
            FormMain.VScrollBar1.Visible = True
        Else
            ' A list shorter than a page has nothing to scroll; DisplayAccount then moves focus to
            ' the picture box instead of the bar.
            FormMain.VScrollBar1.Visible = False
        End If
        ' Print and CSV actions are only offered when the filter leaves at least one row, and the
        ' white or light-gray back color follows the enabled state.
        If DispLines > 0 Then
            FormMain.FilePrintTableMenu.Enabled = True
            FormMain.FileSaveAsCSVMenu.Enabled = True
            FormMain.ToolsPrintDataMenu.Enabled = True
            FormMain.ButtonPrint.Enabled = True
            FormMain.ButtonCSV.Enabled = True
            FormMain.ButtonPrint.BackColor = Color.White
            FormMain.ButtonCSV.BackColor = Color.White
        Else
            FormMain.FilePrintTableMenu.Enabled = False
            FormMain.FileSaveAsCSVMenu.Enabled = False
            FormMain.ToolsPrintDataMenu.Enabled = False
            FormMain.ButtonPrint.Enabled = False
            FormMain.ButtonCSV.Enabled = False
            FormMain.ButtonPrint.BackColor = Color.LightGray
            FormMain.ButtonCSV.BackColor = Color.LightGray
        End If
        DispReady = True
    End Sub
    'コード表ビューの表データ
    Public Sub DisplayAccount()
        Dim I As Integer
        Dim J As Integer
        Dim K As Integer
        Dim Color As Color
        Dim Grp As Integer
        Dim Code As Integer
        Dim Name As String

        ' DispIndex is sized from the DispLines that SetupAccountTable counted, so the match test
        ' below must stay the same as that count. With zero lines, ReDim to -1 gives an empty
        ' array. K is a row's ordinal among matching rows, and J is the page row it is drawn on.
        ReDim DispIndex(DispLines - 1)
        K = 0
        J = 0
        For I = 0 To BookLines - 1
            ' When AccountCombo is 0 the Or already holds, so a DispCode left over from an earlier
            ' filter cannot exclude a row.
            If AccountCombo = 0 Or BookTable(I).Code = DispCode Then
                ' Every matching row is recorded, drawn or not, so DispIndex maps each filtered
                ' ordinal to its BookTable Index over the whole list, not just the page.
                DispIndex(K) = BookTable(I).Index
                ' Rows above the top position and rows after a full page get Display = 0, and only
                ' rows painted on this page get 1; rows outside the filter keep whatever Display
                ' value they had.
                If K >= AccountTopPos Then
                    If J < LinesInPage Then
                        BookTable(I).Display = 1
                        ' The ordinal column shows K + 1, counting from 1, and is drawn white on
                        ' blue for the row whose No equals SelectedData.
                        If BookTable(I).No = SelectedData Then
                            WriteNumber(g1, 0, J, K + 1, Color.White, Color.Blue, True)
                        Else
                            WriteNumber(g1, 0, J, K + 1, Color.Black, AccountTitleColor, True)
                        End If
                        WriteNumber(g1, 1, J, BookTable(I).No, Color.Black, AccountColor, True)
                        WriteDate(g1, J, BookTable(I).Day)
                        ' The code name is looked up only for rows whose Group is clItem; any
                        ' other group, or a code with no name, shows the undefined-item label.
                        If BookTable(I).Group = clItem Then
                            Name = GetCodeName(BookTable(I).Code)
                            If Name = "" Then Name = "未定義科目"
                        Else
                            Name = "未定義科目"
                        End If
                        WriteText(g1, 4, J, Name, Color.Black)
                        WriteText(g1, 5, J, BookTable(I).Item, Color.Black)
                        Grp = BookTable(I).PayGrp
                        Code = BookTable(I).PayCode
                        ' The pay side is named from its group and code together. An empty name
                        ' raises a message box for that row on every redraw, but the empty text is
                        ' still drawn.
                        Name = GetGroupCodeName(Grp, Code)
                        If Name = "" Then
                            MsgBox("Prodram Error 01 at DispBook. DataNo = " & Format(BookTable(I).No, ""), MsgBoxStyle.Exclamation)
                        End If
                        WriteText(g1, 6, J, Name, Color.Black)
                        ' InOut 1 puts the amount in column 7 and blanks column 8, and any other
                        ' value does the reverse, so each row shows exactly one of the two amount
                        ' columns.
                        If BookTable(I).InOut = 1 Then
                            WriteCurrency(g1, 7, J, BookTable(I).Account, Color.Black)
                            ClearLine(g1, J, 8)
                        Else
                            ClearLine(g1, J, 7)
                            WriteCurrency(g1, 8, J, BookTable(I).Account, Color.Black)
                        End If
                        ' All three group branches choose the same color: black for a residual of
                        ' zero or more, red for a negative one.
                        Grp = GetCodeGroup(BookTable(I).Code)
                        If Grp = IncomeGroup Then
                            If BookTable(I).Residual >= 0 Then Color = Color.Black Else Color = Color.Red
                        ElseIf Grp = PaymentGroup Then
                            If BookTable(I).Residual >= 0 Then Color = Color.Black Else Color = Color.Red
                        Else 'Grp = 0 and Grp = 3
                            If BookTable(I).Residual >= 0 Then Color = Color.Black Else Color = Color.Red
                        End If
                        WriteCurrency(g1, 9, J, BookTable(I).Residual, Color)
                        WriteText(g1, 10, J, BookTable(I).Comment, Color.Black)
                    Else
                        BookTable(I).Display = 0
                    End If
                    ' J advances for every row from the top position on, including rows past the
                    ' page, so after a full page it ends at or above LinesInPage.
                    J = J + 1
                Else
                    BookTable(I).Display = 0
                End If
                K = K + 1
            End If
        Next
        ' Clearing from column 0 wipes whole rows, so no text from an earlier, longer page is left
        ' below the last entry.
        If J < LinesInPage Then ' 余りはからの行にする
            Do Until J >= LinesInPage
                ClearLine(g1, J, 0)
                J = J + 1
            Loop
        End If
        ' Keyboard focus goes to the scroll bar when it is shown, otherwise to the picture box
        ' that holds the table.
        If FormMain.VScrollBar1.Visible Then FormMain.VScrollBar1.Focus() Else FormMain.PictureBox1.Focus()
        DispReady = True
    End Sub

    '=========================================================================================================

    '口座表ビュー用メインフォームコンボボックスセットアップ
    Public Sub SetupBankTable(ByVal Pos As Integer)
        Dim I As Integer
        Dim J As Integer
        Dim BankName As String

        DispReady = False
        FormMain.ComboBox1.Items.Clear()
        FormMain.ComboBox1.Items.Add("全て")
        For I = 0 To BankCounts - 1
            FormMain.ComboBox1.Items.Add(Bank(I).Name)
        Next
        If BankCombo <= BankCounts Then
            FormMain.ComboBox1.SelectedIndex = BankCombo
        ElseIf BankCounts >= 0 Then
            FormMain.ComboBox1.SelectedIndex = 0
        Else
            FormMain.ComboBox1.SelectedIndex = -1
        End If

        ' BankCombo 0 shows all note lines. Otherwise a line is counted once, on the test that
        ' DisplayBank draws it by.
        If BankCombo = 0 Then
            DispLines = NoteLines
        Else
            BankName = FormMain.ComboBox1.Text
            ' A note line is matched when either its own side or its pay side is this bank under
            ' clBank, so one ID picks up lines from both directions.
            DispCode = GetBankID(BankName)
            DispLines = 0
            For J = 0 To NoteLines - 1
                If (NoteTable(J).Group = clBank And NoteTable(J).Code = DispCode) Or (NoteTable(J).PayGrp = clBank And NoteTable(J).PayCode = DispCode) Then DispLines = DispLines + 1
            Next
        End If
        If Pos < 0 Then
            If DispLines >= LinesInPage Then
                ' As in the code view, 25 lines on a 20-line page give a top of 6, which draws
                ' ordinals 6 to 24 with one blank row at the bottom.
                BankTop = DispLines - LinesInPage + 1
                If BankTop < 0 Then BankTop = 0
                BankTopPos = BankTop
            Else
                BankTop = -1
                BankTopPos = -1
            End If
        End If
        If DispLines >= LinesInPage Then 'スクロールバーを初期化する
            ' A BankTopPos kept from an earlier call is clamped to BankTop before it becomes the
            ' scroll value, and Maximum again adds the same 7 as ScrollBottomHeight.
            If BankTopPos > BankTop Then BankTopPos = BankTop
            ScrollBottomHeight = 7
            FormMain.VScrollBar1.Maximum = BankTop + LinesInPage + 7
            FormMain.VScrollBar1.Minimum = 0
            FormMain.VScrollBar1.Value = BankTopPos
            FormMain.VScrollBar1.Visible = True
        Else
            FormMain.VScrollBar1.Visible = False
        End If
        If DispLines > 0 Then
            FormMain.FilePrintTableMenu.Enabled = True
            FormMain.FileSaveAsCSVMenu.Enabled = True
            FormMain.ToolsPrintDataMenu.Enabled = True
            FormMain.ButtonPrint.Enabled = True
            FormMain.ButtonCSV.Enabled = True
            FormMain.ButtonPrint.BackColor = Color.White
            FormMain.ButtonCSV.BackColor = Color.White
        Else
            FormMain.FilePrintTableMenu.Enabled = False
            FormMain.FileSaveAsCSVMenu.Enabled = False
            FormMain.ToolsPrintDataMenu.Enabled = False
            FormMain.ButtonPrint.Enabled = False
            FormMain.ButtonCSV.Enabled = False
            FormMain.ButtonPrint.BackColor = Color.LightGray
            FormMain.ButtonCSV.BackColor = Color.LightGray
        End If
        DispReady = True
    End Sub
    '口座表ビュー
    Public Sub DisplayBank()
        Dim I As Integer
        Dim J As Integer
        Dim K As Integer
        Dim Color As Color
        Dim Grp As Integer
        Dim Code As Integer
        Dim Name As String

        ' The test below adds BankCombo = 0, so the all-rows view takes every NoteTable line,
        ' which matches DispLines = NoteLines and fills each DispIndex slot.
        ReDim DispIndex(DispLines - 1)
        K = 0
        J = 0
        For I = 0 To NoteLines - 1
            If (NoteTable(I).Group = clBank And NoteTable(I).Code = DispCode) Or (NoteTable(I).PayGrp = clBank And NoteTable(I).PayCode = DispCode) Or BankCombo = 0 Then
                DispIndex(K) = NoteTable(I).Index
                ' Lines whose ordinal is below BankTopPos are skipped and marked undrawn; when
                ' BankTopPos is -1, none are skipped.
                If K >= BankTopPos Then
                    If J < LinesInPage Then
                        NoteTable(I).Display = 1
                        If NoteTable(I).No = SelectedData Then
                            WriteNumber(g1, 0, J, K + 1, Color.White, Color.Blue, True)
                        Else
                            WriteNumber(g1, 0, J, K + 1, Color.Black, BankTitleColor, True)
                        End If
                        WriteNumber(g1, 1, J, NoteTable(I).No, Color.Black, BankColor, True)
                        WriteDate(g1, J, NoteTable(I).Day)
                        ' The bank name comes from Code without checking Group, unlike the clItem
                        ' test in the code view, and an empty name shows the undefined-account
                        ' label.
                        Name = GetBankName(NoteTable(I).Code)
                        If Name = "" Then Name = "未定義口座"
                        WriteText(g1, 4, J, Name, Color.Black)
                        ' Column 5 holds the pay-side name and column 6 the Item, which is the
                        ' reverse of the column order in the code view.
                        Grp = NoteTable(I).PayGrp
                        Code = NoteTable(I).PayCode
                        Name = GetGroupCodeName(Grp, Code)
                        ' The message box reports the NoteTable No, and the empty name is still
                        ' written to the row.
                        If Name = "" Then
                            MsgBox("Prodram Error 01 at DispBank. DataNo = " & Format(NoteTable(I).No, ""), MsgBoxStyle.Exclamation)
                        End If
                        WriteText(g1, 5, J, Name, Color.Black)
                        WriteText(g1, 6, J, NoteTable(I).Item, Color.Black)
                        If NoteTable(I).InOut = 1 Then
                            WriteCurrency(g1, 7, J, NoteTable(I).Account, Color.Black)
                            ClearLine(g1, J, 8)
                        Else
                            ClearLine(g1, J, 7)
                            WriteCurrency(g1, 8, J, NoteTable(I).Account, Color.Black)
                        End If
                        ' With no group split here, a single test colors a negative residual red
                        ' and any other residual black.
                        If NoteTable(I).Residual >= 0 Then Color = Color.Black Else Color = Color.Red
                        WriteCurrency(g1, 9, J, NoteTable(I).Residual, Color)
                        WriteText(g1, 10, J, NoteTable(I).Comment, Color.Black)
                        ' Here J advances only for drawn lines, so it stops at LinesInPage and
                        ' later matches only get Display = 0.
                        J = J + 1
                    Else
                        NoteTable(I).Display = 0
                    End If
                Else
                    NoteTable(I).Display = 0
                End If
                K = K + 1
            End If
        Next
        If J < LinesInPage Then ' 余りはからの行にする
            Do Until J >= LinesInPage
                ClearLine(g1, J, 0)
                J = J + 1
            Loop
        End If
        ' Focus follows the same rule as the code view: the bar when it is visible, otherwise the
        ' picture box.
        If FormMain.VScrollBar1.Visible Then FormMain.VScrollBar1.Focus() Else FormMain.PictureBox1.Focus()
        DispReady = True
    End Sub

    '=========================================================================================================

    'カード表ビュー用メインフォームコンボボックスセットアップ
    Public Sub SetupCardTable(ByVal Pos As Integer)
        Dim I As Integer
        Dim J As Integer
        Dim CardName As String

        DispReady = False
        FormMain.ComboBox1.Items.Clear()
        FormMain.ComboBox1.Items.Add("全て")
        For I = 0 To CardCounts - 1
            FormMain.ComboBox1.Items.Add(Card(I).Name)
        Next
        If CardCombo <= CardCounts Then
            FormMain.ComboBox1.SelectedIndex = CardCombo
        ElseIf CardCounts >= 0 Then
            FormMain.ComboBox1.SelectedIndex = 0
        Else
            FormMain.ComboBox1.SelectedIndex = -1
        End If

        ' CardCombo 0 shows all card lines. Otherwise a line is counted once, on the test that
        ' DisplayCard draws it by.
        If CardCombo = 0 Then
            DispLines = CardLines
        Else
            CardName = FormMain.ComboBox1.Text
            ' As with banks, a card line is matched on either its own side or its pay side being
            ' this card under clCard.
            DispCode = GetCardID(CardName)
            DispLines = 0
            For J = 0 To CardLines - 1
                If (CardTable(J).Group = clCard And CardTable(J).Code = DispCode) Or (CardTable(J).PayGrp = clCard And CardTable(J).PayCode = DispCode) Then DispLines = DispLines + 1
            Next
        End If
        If Pos < 0 Then
            If DispLines >= LinesInPage Then
                ' With 21 lines on a 20-line page the top is 2, so ordinals 2 to 20 are drawn.
                CardTop = DispLines - LinesInPage + 1
                If CardTop < 0 Then CardTop = 0
                CardTopPos = CardTop
            Else
                CardTop = -1
                CardTopPos = -1
            End If
        End If
        If DispLines >= LinesInPage Then 'スクロールバーを初期化する
            ' The kept CardTopPos is clamped to CardTop so that the scroll value stays within the
            ' Maximum set next.
            If CardTopPos > CardTop Then CardTopPos = CardTop
            ScrollBottomHeight = 7
            FormMain.VScrollBar1.Maximum = CardTop + LinesInPage + 7
            FormMain.VScrollBar1.Minimum = 0
            FormMain.VScrollBar1.Value = CardTopPos
            FormMain.VScrollBar1.Visible = True
        Else
            FormMain.VScrollBar1.Visible = False
        End If
        If DispLines > 0 Then
            FormMain.FilePrintTableMenu.Enabled = True
            FormMain.FileSaveAsCSVMenu.Enabled = True
            FormMain.ToolsPrintDataMenu.Enabled = True
            FormMain.ButtonPrint.Enabled = True
            FormMain.ButtonCSV.Enabled = True
            FormMain.ButtonPrint.BackColor = Color.White
            FormMain.ButtonCSV.BackColor = Color.White
        Else
            FormMain.FilePrintTableMenu.Enabled = False
            FormMain.FileSaveAsCSVMenu.Enabled = False
            FormMain.ToolsPrintDataMenu.Enabled = False
            FormMain.ButtonPrint.Enabled = False
            FormMain.ButtonCSV.Enabled = False
            FormMain.ButtonPrint.BackColor = Color.LightGray
            FormMain.ButtonCSV.BackColor = Color.LightGray
        End If
        DispReady = True
    End Sub
    'カード表ビュー
    Public Sub DisplayCard()
        Dim I As Integer
        Dim J As Integer
        Dim K As Integer
        Dim Color As Color
        Dim Grp As Integer
        Dim Code As Integer
        Dim Name As String

        ' DispIndex relies on DispLines from SetupCardTable, and CardCombo = 0 in the test below
        ' lets the all-rows view take all CardLines rows.
        ReDim DispIndex(DispLines - 1)
        K = 0
        J = 0
        For I = 0 To CardLines - 1
            If (CardTable(I).Group = clCard And CardTable(I).Code = DispCode) Or (CardTable(I).PayGrp = clCard And CardTable(I).PayCode = DispCode) Or CardCombo = 0 Then
                DispIndex(K) = CardTable(I).Index
                ' Ordinals below CardTopPos are marked undrawn but still get their DispIndex slot,
                ' so later ordinals keep their positions.
                If K >= CardTopPos Then
                    If J < LinesInPage Then
                        CardTable(I).Display = 1
                        If CardTable(I).No = SelectedData Then
                            WriteNumber(g1, 0, J, K + 1, Color.White, Color.Blue, True)
                        Else
                            WriteNumber(g1, 0, J, K + 1, Color.Black, CardTitleColor, True)
                        End If
                        WriteNumber(g1, 1, J, CardTable(I).No, Color.Black, CardColor, True)
                        WriteDate(g1, J, CardTable(I).Day)
                        ' The card name is looked up by Code alone, and an empty result shows the
                        ' undefined-card label.
                        Name = GetCardName(CardTable(I).Code)
                        If Name = "" Then Name = "未定義カード"
                        WriteText(g1, 4, J, Name, Color.Black)
                        Grp = CardTable(I).PayGrp
                        Code = CardTable(I).PayCode
                        Name = GetGroupCodeName(Grp, Code)
                        If Name = "" Then
                            MsgBox("Prodram Error 01 at DispCard. DataNo = " & Format(CardTable(I).No, ""), MsgBoxStyle.Exclamation)
                            ' Name is already empty here, so the row's pay-side column is drawn
                            ' blank, the same as in the other two views.
                            Name = ""
                        End If
                        WriteText(g1, 5, J, Name, Color.Black)
                        WriteText(g1, 6, J, CardTable(I).Item, Color.Black)
                        ' The amount column follows InOut exactly as in the other views, with the
                        ' unused column cleared.
                        If CardTable(I).InOut = 1 Then
                            WriteCurrency(g1, 7, J, CardTable(I).Account, Color.Black)
                            ClearLine(g1, J, 8)
                        Else
                            ClearLine(g1, J, 7)
                            WriteCurrency(g1, 8, J, CardTable(I).Account, Color.Black)
                        End If
                        ' A negative residual is drawn in red, and zero or more in black.
                        If CardTable(I).Residual >= 0 Then Color = Color.Black Else Color = Color.Red
                        WriteCurrency(g1, 9, J, CardTable(I).Residual, Color)
                        WriteText(g1, 10, J, CardTable(I).Comment, Color.Black)
                        J = J + 1
                    Else
                        CardTable(I).Display = 0
                    End If
                Else
                    CardTable(I).Display = 0
                End If
                K = K + 1
            End If
        Next
        ' Page rows left after the last card line are cleared across all columns.
        If J < LinesInPage Then ' 余りはからの行にする
            Do Until J >= LinesInPage
                ClearLine(g1, J, 0)
                J = J + 1
            Loop
        End If
        If FormMain.VScrollBar1.Visible Then FormMain.VScrollBar1.Focus() Else FormMain.PictureBox1.Focus()
        DispReady = True
    End Sub
End Module
