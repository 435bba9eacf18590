' Handles mouse input on the form's table areas and sets which menus and buttons are enabled. A
' left click in an entry view or in the data list does one of three things: it toggles the
' selected record, opens a dialog to edit or delete a record, or opens one to add a record. The
' result is written into the shared Data array and saved with SaveMonthlyData; MakeTables then
' runs on success and RestoreBook(True) on failure. Deleted records go into the undo list through
' AddUndo. Clicking a month column of a yearly table switches the month. ControlInitialize sets
' the state with no book open, and SetNormalCondition sets the state once one is.
Partial Public Class FormMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Searches each of the four entry tables (BookTable, NoteTable, CardTable, CashTable) for the
    ''' first row whose No equals dNo, and for each table that has one adds one to that view's top
    ''' index and top position. The top index is capped at the table's line count, while the
    ''' position is incremented without a cap. dNo goes through CDbl, so a string that is not
    ''' numeric throws InvalidCastException.
    ''' </summary>
    Private Sub AdjustTopUndo(ByVal dNo As String)
        Dim r As Integer

        For r = 0 To BookLines - 1
            If CDbl(dNo) = BookTable(r).No Then
                AccountTop += 1
                ' Example: with BookLines 30 and AccountTop already 30, the increment gives 31 and
                ' this check sets it back to 30.
                If AccountTop > BookLines Then
                    AccountTop = BookLines
                End If
                AccountTopPos += 1
                Exit For
            End If
        Next r

        ' The bank, card and cash searches run independently of the account search, so one number
        ' can shift the top of several views.
        For r = 0 To NoteLines - 1
            If CDbl(dNo) = NoteTable(r).No Then
                BankTop += 1
                If BankTop > NoteLines Then
                    BankTop = NoteLines
                End If
                BankTopPos += 1
                Exit For
            End If
        Next r

        For r = 0 To CardLines - 1
            If CDbl(dNo) = CardTable(r).No Then
                CardTop += 1
                If CardTop > CardLines Then
                    CardTop = CardLines
                End If
                CardTopPos += 1
                Exit For
            End If
        Next r

        For r = 0 To CashLines - 1
            If CDbl(dNo) = CashTable(r).No Then
                CashTop += 1
                If CashTop > CashLines Then
                    CashTop = CashLines
                End If
                CashTopPos += 1
                Exit For
            End If
        Next r

    End Sub
    ''' <summary>
    ''' Keeps a deleted entry and its row for 元に戻す. The undo list keeps at most 20 deletions.
    ''' When it is full, the oldest is shifted out and the newest goes into the last slot, so
    ''' UndoCounts stays at 20.
    ''' </summary>
    Private Sub AddUndo(ByVal entry As DataType, ByVal row As Integer)
        Dim k As Integer

        ' UndoData and UndoRow are parallel arrays: slot k holds a deleted record and the row it
        ' had in Data. Below the limit each call grows both arrays by one. For example, with
        ' UndoCounts 3, ReDim Preserve gives slots 0 to 3 and the new entry goes into slot 3.
        If UndoCounts < UndoMax Then
            ReDim Preserve UndoData(UndoCounts)
            ReDim Preserve UndoRow(UndoCounts)
            UndoData(UndoCounts) = entry
            UndoRow(UndoCounts) = row
            UndoCounts = UndoCounts + 1
            ' The undo menu is enabled only on this growing path; ControlInitialize and
            ' TitleBox1_MouseClick turn it off again.
            ToolsUndoMenu.Enabled = True
        Else
            For k = 0 To UndoCounts - 2
                UndoData(k) = UndoData(k + 1)
                UndoRow(k) = UndoRow(k + 1)
            Next
            UndoData(UndoCounts - 1) = entry
            UndoRow(UndoCounts - 1) = row
        End If
    End Sub
    ''' <summary>
    ''' When the pointer moves over the upper table, focus goes to its scrollbar if that is shown
    ''' and otherwise to the picture box, so keyboard input reaches the table without a click.
    ''' </summary>
    Private Sub PictureBox1_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PictureBox1.MouseMove

        ' スクロールバーが表示されている場合は，スクロールバーにフォーカスを設定する 2020/8/29
        If VScrollBar1.Visible = True Then
            VScrollBar1.Focus()
        Else
            PictureBox1.Focus()
        End If


    End Sub
    ''' <summary>
    ''' Does the same as PictureBox1_MouseMove for the second picture box and VScrollBar2.
    ''' </summary>
    Private Sub PictureBox2_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PictureBox2.MouseMove

        ' スクロールバーが表示されている場合は，スクロールバーにフォーカスを設定する 2020/8/29
        If VScrollBar2.Visible = True Then
            VScrollBar2.Focus()
        Else
            PictureBox2.Focus()
        End If

    End Sub
    ''' <summary>
    ''' Turns a click on the table into a line and a column. DispPos is the line under the pointer
    ''' plus the current view's top position. ColsPos holds the x boundaries of the view's columns:
    ''' the first column selects a record and the remaining columns open an edit or entry dialog.
    ''' Left clicks select, edit, delete or add records, and right clicks open ShowDataDialog.
    ''' </summary>
    Private Sub PictureBox1_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PictureBox1.MouseClick
        Dim Cols As Integer
        Dim ColsPos() As Integer
        Dim DispLoop, DispPos, ListItem As Integer

        Dim RowDataCopy() As DataType

        Dim lDataNo As Integer
        Dim i As Integer
        Dim r As Integer

        ' Nothing happens until a book file is open.
        If CatalogFileName <> "" Then

            ' 編集状態を保存する 2020/10/18
            SaveBook()

            ' A view whose list of codes, banks or cards is empty cannot take entries, so the
            ' click stops with a message. Views not listed here, such as the total tables, ignore
            ' clicks.
            Select Case DispStatus
                Case Account
                    If CodeCounts = 0 Then
                        MsgBox("科目が設定されていません。", MsgBoxStyle.Exclamation)
                        Exit Sub
                    End If
                Case Deposit
                    If BankCounts = 0 Then
                        MsgBox("口座が設定されていません。", MsgBoxStyle.Exclamation)
                        Exit Sub
                    End If
                Case Credit
                    If CardCounts = 0 Then
                        MsgBox("カードが設定されていません。", MsgBoxStyle.Exclamation)
                        Exit Sub
                    End If
                Case Cash
                    If CodeCounts = 0 Then
                        MsgBox("科目が設定されていません。", MsgBoxStyle.Exclamation)
                        Exit Sub
                    End If
                Case DataTable
                    If DataCounts = 0 Then
                        MsgBox("データがありません。", MsgBoxStyle.Exclamation)
                        Exit Sub
                    End If
                Case Else
                    Exit Sub
            End Select

            ' ColsPos is a clone of the view's column array, so the handler works on its own copy
            ' of the boundaries.
            Select Case DispStatus
                Case Account
                    ListItem = AccountTopPos
                    Cols = aCols
                    ColsPos = aColPos.Clone
                Case Deposit
                    ListItem = BankTopPos
                    Cols = bCols
                    ColsPos = bColPos.Clone
                Case Credit
                    ListItem = CardTopPos
                    Cols = cCols
                    ColsPos = cColPos.Clone
                Case Cash
                    ListItem = CashTopPos
                    Cols = csCols
                    ColsPos = csColPos.Clone
                Case DataTable
                    ListItem = DataTopPos
                    Cols = ddCols
                    ColsPos = ddColPos.Clone
                Case Else
                    Exit Sub
            End Select

            If DispStatus = Account Or DispStatus = Deposit Or DispStatus = Credit Or _
               DispStatus = DataTable Then
                ListItem = Math.Max(ListItem, 0)
            ElseIf DispStatus = Cash Then
                ListItem = Math.Max(ListItem, -1)
            End If

            ' e.Y / LineHeight is floating division and Int floors it. Example: e.Y 45 with
            ' LineHeight 20 gives 2.25, so DispLoop is 2, and with ListItem 5 the click lands on
            ' DispPos 7. In the cash view with top -1, a click in the first line gives DispPos -1.
            DispLoop = Int(e.Y / LineHeight)
            DispPos = DispLoop + ListItem

            ' The four entry views map lines to records through DispIndex; the data list in the
            ' last branch indexes Data directly.
            If DispStatus = Account Or DispStatus = Deposit Or DispStatus = Credit Or
               DispStatus = Cash Then

                ' Only the left and right buttons are handled; other buttons do nothing.
                If e.Button = MouseButtons.Left Then

                    If DispPos >= 0 Then

                        ' Both bounds are inclusive, so a click exactly on ColsPos(1) counts as a
                        ' click in the selection column.
                        If e.X >= ColsPos(0) And e.X <= ColsPos(1) Then
                            If DispPos < DispLines Then
                                ' DispIndex maps a displayed line to its index in Data. Clicking
                                ' the selected record again clears the selection to -1, clicking
                                ' another record selects it, and clicking below the last line
                                ' clears it.
                                If SelectedData = Data(DispIndex(DispPos)).No Then
                                    SelectedData = -1
                                Else
                                    SelectedData = Data(DispIndex(DispPos)).No
                                End If
                            Else
                                SelectedData = -1
                            End If
                            ' A selection change only enables Timer1; nothing is saved.
                            Timer1.Enabled = True
                        ElseIf e.X >= ColsPos(1) And e.X <= ColsPos(Cols) Then

                            If DispPos < DispLines Then

                                ' In edit mode ShowPosition is the displayed line, not the Data
                                ' index; the dialog returns its result in NewData.
                                ShowCommand = ShowEdit
                                ShowPosition = DispPos

                                ' Cancelling the dialog leaves Data and the file unchanged.
                                If DataEntryDialog.ShowDialog = DialogResult.OK Then

                                    ' NewData.No identifies the record. A result with an empty
                                    ' item and both codes -1 marks a deletion; any other result
                                    ' replaces the stored record with the same number.
                                    lDataNo = NewData.No
                                    ' 削除処理

                                    If NewData.Item = "" And NewData.Code1 = -1 And NewData.Code2 = -1 Then

                                        ' The copy is sized for one record fewer; with DataCounts
                                        ' 1 the bound is -1 and the copy is an empty array. The
                                        ' undo entry takes its row from GetDataRow while the
                                        ' record is still in Data, before Data is replaced.
                                        ReDim RowDataCopy(DataCounts - 2)
                                        i = 0

                                        For r = 0 To DataCounts - 1
                                            If Data(r).No <> lDataNo Then
                                                RowDataCopy(i) = Data(r)
                                                i += 1
                                            Else
                                                AddUndo(Data(r), GetDataRow(lDataNo))
                                            End If
                                        Next r
                                        ' The copy becomes the new Data, and then the count and
                                        ' the view tops are adjusted for the removal.
                                        Data = RowDataCopy.Clone

                                        DataCounts -= 1

                                        AdjustTopDelete(lDataNo)

                                    Else ' 更新処理
                                        ' Only the first record with that number is replaced.
                                        For i = 0 To DataCounts - 1
                                            If Data(i).No = lDataNo Then
                                                Data(i) = NewData
                                                Exit For
                                            End If
                                        Next
                                    End If

                                    ' DataFileName is zero-based, so month ToMonth uses entry
                                    ' ToMonth - 1. After a successful save MakeTables rebuilds the
                                    ' view tables from Data; if the save fails, RestoreBook(True)
                                    ' runs instead. SaveBook has already run before any change
                                    ' made in this handler.
                                    If SaveMonthlyData(ToMonth, DataFileName(ToMonth - 1)) = True Then
                                        MakeTables()
                                    Else
                                        RestoreBook(True)
                                    End If

                                End If
                                Timer1.Enabled = True
                            ElseIf DispPos >= DispLines Then

                                ' Any click below the last line becomes a new entry at position
                                ' DispLines, the line just after the last record.
                                DispPos = DispLines
                                ShowCommand = ShowEntry
                                ShowPosition = DispPos

                                If DataEntryDialog.ShowDialog = DialogResult.OK Then
                                    ' The new record is appended at the end of Data, so the array
                                    ' grows by one. Every view's top goes back to -1, the value
                                    ' ControlInitialize starts them at.
                                    ReDim Preserve Data(DataCounts)
                                    Data(DataCounts) = NewData
                                    DataCounts += 1
                                    AccountTop = -1
                                    BankTop = -1
                                    CardTop = -1
                                    CashTop = -1
                                    DataTop = -1

                                    If SaveMonthlyData(ToMonth, DataFileName(ToMonth - 1)) = True Then
                                        MakeTables()
                                    Else
                                        RestoreBook(True)
                                    End If


                                End If
                                Timer1.Enabled = True
                            End If
                        End If
                    ElseIf DispStatus = Cash And DispPos < 0 Then
                        ' 現金科目がクリックされた場合

                        If SetupInitialCashDialog.ShowDialog = DialogResult.OK Then

                            ' After an OK from SetupInitialCashDialog, the month is saved and the
                            ' tables are rebuilt the same way as after an edit.
                            If SaveMonthlyData(ToMonth, DataFileName(ToMonth - 1)) = True Then

                                MakeTables()
                            Else
                                RestoreBook(True)
                            End If

                            Timer1.Enabled = True
                        End If
                    End If
                ElseIf e.Button = MouseButtons.Right Then

                    ' A right click on a record line opens ShowDataDialog. Here ShowPosition is
                    ' the Data index from DispIndex, whereas the edit path passes the displayed
                    ' line.
                    If DispPos >= 0 And DispPos < DispLines Then
                        ShowCommand = ShowData
                        ShowPosition = DispIndex(DispPos)
                        ShowDataDialog.ShowDialog()
                        Timer1.Enabled = True
                    End If

                End If

            ElseIf DispStatus = DataTable Then

                ' ******************************************
                ' 一覧表　表示データ領域クリック

                If e.Button = MouseButtons.Left Then

                    ' In the data list each line is the Data record at the same index, so DispPos
                    ' is checked against DataCounts and used without DispIndex.
                    If e.X >= ddColPos(0) And e.X <= ddColPos(1) Then
                        If DispPos < DataCounts Then
                            If SelectedData = Data(DispPos).No Then
                                SelectedData = -1
                            Else
                                SelectedData = Data(DispPos).No
                            End If
                        Else
                            SelectedData = -1
                        End If
                    ElseIf e.X >= ddColPos(1) And e.X <= ddColPos(ddCols) Then

                        If DispPos < DataCounts Then

                            ShowCommand = ShowEdit
                            ShowPosition = DispPos

                            ' This view edits through BalanceSheetEntryDialog instead of
                            ' DataEntryDialog, and NewData carries the result as in the entry
                            ' views.
                            If BalanceSheetEntryDialog.ShowDialog = DialogResult.OK Then

                                lDataNo = NewData.No

                                If NewData.Item = "" And NewData.Code1 = -1 And NewData.Code2 = -1 Then

                                    ' The deletion marker, the copy sizing and the undo list are
                                    ' the same as in the entry views.
                                    ReDim RowDataCopy(DataCounts - 2)
                                    i = 0

                                    For r = 0 To DataCounts - 1
                                        If Data(r).No <> lDataNo Then
                                            RowDataCopy(i) = Data(r)
                                            i += 1
                                        Else
                                            AddUndo(Data(r), GetDataRow(lDataNo))
                                        End If
                                    Next r

                                    Data = RowDataCopy.Clone
                                    DataCounts -= 1
                                    AdjustTopDelete(lDataNo)

                                Else

                                    For i = 0 To DataCounts - 1
                                        If Data(i).No = lDataNo Then
                                            Data(i) = NewData
                                            Exit For
                                        End If
                                    Next

                                End If

                                If SaveMonthlyData(ToMonth, DataFileName(ToMonth - 1)) = True Then
                                    MakeTables()
                                Else
                                    RestoreBook(True)
                                End If

                            End If
                            Timer1.Enabled = True
                        ElseIf DispPos >= DispLines Then

                            ' This branch runs only when DispPos is at least DispLines; if DispPos
                            ' lies between DataCounts and DispLines, neither branch runs. A new
                            ' record is appended the same way as in the entry views.
                            DispPos = DispLines
                            ShowCommand = ShowEntry
                            ShowPosition = DispPos

                            If BalanceSheetEntryDialog.ShowDialog = DialogResult.OK Then
                                ReDim Preserve Data(DataCounts)
                                Data(DataCounts) = NewData
                                DataCounts += 1
                                AccountTop = -1
                                BankTop = -1
                                CardTop = -1
                                CashTop = -1
                                DataTop = -1

                                If SaveMonthlyData(ToMonth, DataFileName(ToMonth - 1)) = True Then
                                    MakeTables()
                                Else
                                    RestoreBook(True)
                                End If

                            End If
                            Timer1.Enabled = True
                        End If

                    End If

                    ' Timer1 is enabled after any left click in this view, whichever column was
                    ' hit.
                    Timer1.Enabled = True

                ElseIf e.Button = MouseButtons.Right Then
                    ' ShowPosition is the displayed line, which in this view equals the Data
                    ' index.
                    If DispPos >= 0 And DispPos < DataCounts Then
                        ShowCommand = ShowData
                        ShowPosition = DispPos
                        ShowDataDialog.ShowDialog()
                        Timer1.Enabled = True
                    End If

                End If  ' e.Button
            End If ' DispStatus
        End If ' CatalogFileName

    End Sub

    ''' <summary>
    ''' Switches the month when a column header of a yearly table is clicked. Cols and ColPos here
    ''' are the form's fields, not the locals of PictureBox1_MouseClick. The settlement and
    ''' difference totals respond in columns 1 to Cols - 2, and the budget and assets totals in
    ''' columns 1 to Cols - 1. Other views leave ActiveCols at -1 and ignore the click. Example:
    ''' with Cols 14 in the settlement total, columns 1 to 12 respond.
    ''' </summary>
    Private Sub TitleBox1_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TitleBox1.MouseClick
        Dim r As Integer
        Dim ActiveCols As Integer
        Dim Status As String

        ActiveCols = -1
        Status = ""

        If DispStatus = TotalSettle Or DispStatus = TotalDiffer Then
            Status = Settlement
            ActiveCols = Cols - 2
        End If
        If DispStatus = TotalBudgets Then
            Status = Settlement
            ActiveCols = Cols - 1
        End If
        If DispStatus = TotalAssets Then
            Status = Assets
            ActiveCols = Cols - 1
        End If

        If ActiveCols > 0 Then
            For r = 1 To ActiveCols

                ' Column r spans from ColPos(r) up to but not including ColPos(r + 1). The column
                ' number goes to ChangeMonth, the undo menu is turned off, and the table is
                ' rebuilt for the settlement or assets status.
                If e.X >= ColPos(r) And e.X < ColPos(r + 1) Then
                    Call ChangeMonth(r)
                    ToolsUndoMenu.Enabled = False

                    InitTable(Status)
                    Timer1.Enabled = True
                End If
            Next r
        End If
    End Sub

    ''' <summary>
    ''' Puts the form into its no-book state. Only new, open, print setup, help, open and exit stay
    ''' usable, the disabled buttons turn light gray, and the view positions are reset.
    ''' </summary>
    Private Sub ControlInitialize()

        ' メニューボタン制御

        FileNewMenu.Enabled = True
        FileOpenMenu.Enabled = True
        FileCloseMenu.Enabled = False
        FileSaveMenu.Enabled = False
        FileSaveAsMenu.Enabled = False
        FileSaveAsCSVMenu.Enabled = False
        FileSetPrintConditionMenu.Enabled = True
        FilePrintTableMenu.Enabled = False
        FilePrintItemMenu.Enabled = False
        FilePrintBankMenu.Enabled = False
        FilePrintCardMenu.Enabled = False

        ViewAccountMenu.Enabled = False
        ViewBankMenu.Enabled = False
        ViewCardMenu.Enabled = False
        ViewSettlementMenu.Enabled = False
        ViewAssetsMenu.Enabled = False
        ViewCashMenu.Enabled = False
        ViewTotalSettleMenu.Enabled = False
        ViewTotalAssetsMenu.Enabled = False
        ViewDailyTableMenu.Enabled = False
        ViewTableBudgetMenu.Enabled = False
        ViewTableDifferMenu.Enabled = False

        SetupBudgetMenu.Enabled = False
        SetupBankMenu.Enabled = False
        SetupCardMenu.Enabled = False
        SetupItemMenu.Enabled = False

        ToolsUndoMenu.Enabled = False
        ToolsSearchMenu.Enabled = False
        ToolsOrderingMenu.Enabled = False
        ToolViewDataMenu.Enabled = False
        ToolsPrintDataMenu.Enabled = False
        CarryToNextMonthMenu.Enabled = False
        CarryToNextYearMenu.Enabled = False

        HelpShowMenu.Enabled = True
        HelpVersionMenu.Enabled = True


        ' ボタン制御

        ButtonOpen.Enabled = True
        ButtonCSV.Enabled = False
        ButtonAccount.Enabled = False
        ButtonBank.Enabled = False
        ButtonCard.Enabled = False
        ButtonCash.Enabled = False
        ButtonSettle.Enabled = False
        ButtonAssets.Enabled = False
        ButtonSettleTotal.Enabled = False
        ButtonAssetsTotal.Enabled = False
        ButtonDailyTable.Enabled = False
        ButtonBudgetTable.Enabled = False
        ButtonDifferTable.Enabled = False
        ButtonPrint.Enabled = False

        ButtonBudget.Enabled = False
        ButtonDeposit.Enabled = False
        ButtonCredit.Enabled = False
        ButtonItems.Enabled = False
        ButtonCarryMonth.Enabled = False
        ButtonCarryYear.Enabled = False

        ButtonExit.Enabled = True


        Button1.Enabled = False
        Button2.Enabled = False
        Button3.Enabled = False
        Button4.Enabled = False
        Button5.Enabled = False
        Button6.Enabled = False
        Button7.Enabled = False
        Button8.Enabled = False
        Button9.Enabled = False
        Button10.Enabled = False
        Button11.Enabled = False
        Button12.Enabled = False

        ButtonOpen.BackColor = Color.White
        ButtonCSV.BackColor = Color.LightGray
        ButtonAccount.BackColor = Color.LightGray
        ButtonBank.BackColor = Color.LightGray
        ButtonCard.BackColor = Color.LightGray
        ButtonCash.BackColor = Color.LightGray
        ButtonSettle.BackColor = Color.LightGray
        ButtonAssets.BackColor = Color.LightGray
        ButtonSettleTotal.BackColor = Color.LightGray
        ButtonAssetsTotal.BackColor = Color.LightGray
        ButtonDailyTable.BackColor = Color.LightGray
        ButtonBudgetTable.BackColor = Color.LightGray
        ButtonDifferTable.BackColor = Color.LightGray
        ButtonPrint.BackColor = Color.LightGray

        ButtonBudget.BackColor = Color.LightGray
        ButtonDeposit.BackColor = Color.LightGray
        ButtonCredit.BackColor = Color.LightGray
        ButtonItems.BackColor = Color.LightGray
        ButtonCarryMonth.BackColor = Color.LightGray
        ButtonCarryYear.BackColor = Color.LightGray

        ButtonRedraw.BackColor = Color.White
        ButtonExit.BackColor = Color.White

        ' メモリー変数初期化

        AccountCombo = 0
        BankCombo = 0
        CardCombo = 0
        CashCombo = 0
        ' -1 is the unset value for the view tops, the show and dialog positions, and
        ' SelectedData. PictureBox1_MouseClick uses -1 to mean that no record is selected.
        AccountTop = -1
        BankTop = -1
        CardTop = -1
        CashTop = -1
        DataTop = -1
        ShowTop = -1
        ShowLeft = -1
        SelectedData = -1
        DialogLeft = -1
        DialogTop = -1

    End Sub
    ''' <summary>
    ''' This is the state once a book is open. CSV save, table print and the CSV and print buttons
    ''' are left as they were.
    ''' </summary>
    Private Sub SetNormalCondition()

        ' メニュー制御

        FileCloseMenu.Enabled = True
        ' The undo menu is not set here; AddUndo enables it when a deletion is stored.
        FileSaveMenu.Enabled = True
        FileSaveAsMenu.Enabled = True
        FileSetPrintConditionMenu.Enabled = True
        FilePrintItemMenu.Enabled = True
        FilePrintBankMenu.Enabled = True
        FilePrintCardMenu.Enabled = True

        ViewAccountMenu.Enabled = True
        ViewBankMenu.Enabled = True
        ViewCardMenu.Enabled = True
        ViewSettlementMenu.Enabled = True
        ViewAssetsMenu.Enabled = True
        ViewCashMenu.Enabled = True
        ViewTotalSettleMenu.Enabled = True
        ViewTotalAssetsMenu.Enabled = True
        ViewDailyTableMenu.Enabled = True
        ViewTableBudgetMenu.Enabled = True
        ViewTableDifferMenu.Enabled = True

        SetupBudgetMenu.Enabled = True
        SetupBankMenu.Enabled = True

        ToolsSearchMenu.Enabled = True
        ToolsOrderingMenu.Enabled = True
        ToolViewDataMenu.Enabled = True
        ToolsPrintDataMenu.Enabled = True

        ' ボタン制御

        ButtonAccount.Enabled = True
        ButtonBank.Enabled = True
        ButtonCard.Enabled = True
        ButtonCash.Enabled = True
        ButtonSettle.Enabled = True
        ButtonAssets.Enabled = True
        ButtonSettleTotal.Enabled = True
        ButtonAssetsTotal.Enabled = True
        ButtonDailyTable.Enabled = True
        ButtonBudgetTable.Enabled = True
        ButtonDifferTable.Enabled = True

        ButtonBudget.Enabled = True
        ButtonDeposit.Enabled = True
        ButtonItems.Enabled = True


        Button1.Enabled = True
        Button2.Enabled = True
        Button3.Enabled = True
        Button4.Enabled = True
        Button5.Enabled = True
        Button6.Enabled = True
        Button7.Enabled = True
        Button8.Enabled = True
        Button9.Enabled = True
        Button10.Enabled = True
        Button11.Enabled = True
        Button12.Enabled = True

        ' Enabled view buttons take their view's title color, while the total and table buttons
        ' use white.
        ButtonAccount.BackColor = AccountTitleColor
        ButtonBank.BackColor = BankTitleColor
        ButtonCard.BackColor = CardTitleColor
        ButtonCash.BackColor = CashTitleColor
        ButtonSettle.BackColor = IncomeColor
        ButtonAssets.BackColor = AssetsColor
        ButtonSettleTotal.BackColor = Color.White
        ButtonAssetsTotal.BackColor = Color.White
        ButtonDailyTable.BackColor = Color.White
        ButtonBudgetTable.BackColor = Color.White
        ButtonDifferTable.BackColor = Color.White

        ButtonBudget.BackColor = AccountTitleColor
        ButtonDeposit.BackColor = BankTitleColor
        ButtonItems.BackColor = Color.White

        ' Card setup and the credit button are enabled only when BankCounts is above zero.
        If BankCounts = 0 Then
            SetupCardMenu.Enabled = False
            ButtonCredit.Enabled = False
            ButtonCredit.BackColor = Color.LightGray
        Else
            SetupCardMenu.Enabled = True
            ButtonCredit.Enabled = True
            ButtonCredit.BackColor = CardTitleColor
        End If

        ' Item setup is enabled only when at least one code exists.
        If CodeCounts = 0 Then
            SetupItemMenu.Enabled = False
        Else
            SetupItemMenu.Enabled = True
        End If

        ' Months 1 to 11 offer carrying over to the next month, and month 12 offers carrying over
        ' to the next year instead; the button that is not offered is grayed.
        If ToMonth <> 12 Then
            CarryToNextMonthMenu.Enabled = True
            CarryToNextYearMenu.Enabled = False
            ButtonCarryMonth.Enabled = True
            ButtonCarryYear.Enabled = False

            ButtonCarryMonth.BackColor = Color.White
            ButtonCarryYear.BackColor = Color.LightGray
        Else
            CarryToNextMonthMenu.Enabled = False
            CarryToNextYearMenu.Enabled = True
            ButtonCarryMonth.Enabled = False
            ButtonCarryYear.Enabled = True

            ButtonCarryMonth.BackColor = Color.LightGray
            ButtonCarryYear.BackColor = Color.White
        End If

    End Sub
End Class
