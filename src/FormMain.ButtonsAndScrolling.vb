' Routes the main form's buttons, menus, month selectors, combo box and scroll bars to table
' display, dialog editing, CSV export and month or year carry-over. View buttons call InitTable
' with a view constant, usually followed by a Setup...Table call with that view's stored Top.
' DispStatus then tells DoRedraw, the CSV button and the scroll routines which view is active.
' Editing and carry paths call SaveBook first and fall back to RestoreBook(True) when a dialog is
' cancelled or a file read or write fails. Every month read or write here pairs month m with
' DataFileName(m - 1).
Option Strict Off
Option Explicit On

Partial Public Class FormMain
    Inherits System.Windows.Forms.Form

    '**********************************************************************************
    ' 機能      : 一ヶ月繰越し（校正の為）
    '
    ' 返り値    : なし
    '
    ' 機能説明  : 各月での繰越し作業を行う
    '
    ' 備考      :
    '
    ' 作成日付  : 00/00/00　変更日付：12/12/27
    '**********************************************************************************
    Private Sub CarryMonth()
        ' The RestoreBook(True) calls below return to the snapshot taken here. When the December
        ' branch hands over to CarryYear, that routine takes its own snapshot again.
        SaveBook()                                      ' Bookの値を保存

        ' December is not carried month to month. After an OK it goes to the year carry, while any
        ' other month goes through the month carry below. Example: ToMonth 12 asks about the next
        ' year, and ToMonth 4 asks about carrying into month 5.
        If ToMonth = 12 Then                            ' 対象月が１２ならば
            If MsgBox("翌年への繰越をしますか？", MsgBoxStyle.Question + MsgBoxStyle.OkCancel) = MsgBoxResult.Ok Then
                CarryYear()                             ' 一年繰越し
            End If
        Else                                            ' 対象月が１２でない時
            If MsgBox("翌月への繰越をします。", MsgBoxStyle.OkCancel) = MsgBoxResult.Ok Then
                ' The current month is written to its own file before the next month's file is
                ' read in. If this write returns False, the rest of the carry is skipped and only
                ' Timer1 is re-enabled.
                If SaveMonthlyData(ToMonth, DataFileName(ToMonth - 1)) = True Then
                    ' Called after the save and before the read, the same order CarryYear uses
                    ' before it builds the new year's book.
                    KeepSetting()                       ' Setting情報を取得する
                    ' ToMonth is not changed yet; DoCarryMonth advances it. Example: with ToMonth
                    ' 4, month 5 is read from DataFileName(4).
                    If ReadMonthlyFile(ToMonth + 1, DataFileName(ToMonth)) = True Then  ' 月データ読込

                        ' Counts above zero in the month just read are taken as a sign of an
                        ' earlier carry, so a second run needs confirmation. When both counts are
                        ' zero, the target month is empty and the carry runs without asking.
                        If CodeCounts > 0 Or BankCounts > 0 Then   ' すでに繰り越しを行った場合

                            If MsgBox("既に繰り越しは済んでいます。再繰越をしますか？", MsgBoxStyle.Question + MsgBoxStyle.OkCancel) = MsgBoxResult.Ok Then
                                DoCarryMonth(ToMonth)   ' 再繰り越し処理
                            End If

                        Else

                            DoCarryMonth(ToMonth)       ' 繰り越し処理
                        End If

                    Else
                        ' A failed read of the next month returns to the snapshot taken at the
                        ' start of this routine.
                        RestoreBook(True)               ' 読込エラーの時は戻す
                    End If
                End If
            End If
        End If
        ' Reached on every path, including the cancelled and failed ones.
        Timer1.Enabled = True
    End Sub
    '**********************************************************************************
    ' 機能      : 一ヶ月繰越し（実行処理）
    '
    ' 返り値    : なし
    '
    ' 機能説明  : 指定された月の繰越しを行う
    '
    ' 備考      :
    '
    ' 作成日付  : 00/00/00　変更日付：02/03/19
    '**********************************************************************************
    Private Sub DoCarryMonth(ByVal mm As Integer)
        ' The carried values are written to month mm + 1 before the month buttons move to it. On a
        ' write error or a refused switch, the book saved by the caller is restored. MakeTables
        ' first brings the current balances in line with the carried opening balances; ToMonth is
        ' mm + 1 so that an entry it deletes is saved to that month.
        CarryToNextMonth()     ' 繰越し処理
        ' Example: called with mm 4, ToMonth becomes 5 and MakeTables works on month 5. The result
        ' is written with SaveMonthlyData(5, DataFileName(4)) before SetMonthButton(5) is tried.
        ToMonth = mm + 1
        MakeTables()           ' 現在額を繰越し後の初期額から計算し直す

        If SaveMonthlyData(mm + 1, DataFileName(mm)) = True Then ' データの保存
            If SetMonthButton(mm + 1) = False Then  ' 月保存後に次の月に移るので月ボタンの設定
                RestoreBook(True)                   ' 移らないときは戻す
            End If
        Else
            RestoreBook(True)                       ' 書き込みエラーの時は戻す
        End If
    End Sub
    '**********************************************************************************
    ' 機能      : メニュー処理（Next Year Carry）
    '
    ' 返り値    : なし
    '
    ' 機能説明  : 一年繰り越し処理（メニュー）
    '
    ' 備考      :
    '
    ' 作成日付  : 03/09/28　変更日付：
    '**********************************************************************************
    Private Sub CarryToNextYearMenu_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CarryToNextYearMenu.Click
        ' The menu item and ButtonCarryYear both run the same year carry. CarryYear checks the
        ' month itself, so either entry point is refused outside December.
        CarryYear()
    End Sub
    Private Sub ButtonCarryYear_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ButtonCarryYear.Click
        CarryYear()
    End Sub
    ''' <summary>
    ''' Builds the next year's book from December. It rereads month 12 and asks once, then raises
    ''' ToYear and resets ToMonth to 1. It creates and opens the new book, selects month 1, carries
    ''' the balances and saves month 1. Any month other than 12 gets only a warning, and no file is
    ''' read or written.
    ''' </summary>
    Private Sub CarryYear()
        SaveBook()                                      ' Bookの値を保存

        If ToMonth = 12 Then                            ' 対象月が１２ならば
            ' December's figures are read from its file, DataFileName(11), before the user is
            ' asked. The year carry therefore starts from what month 12 has stored.
            If ReadMonthlyFile(12, DataFileName(11)) = True Then  ' 利用月データ読込
                If MsgBox("翌年への繰越をします。", MsgBoxStyle.OkCancel) = MsgBoxResult.Ok Then
                    KeepSetting()                       ' 繰り越しの為の情報を残す
                    ' ToYear is raised before MakeNewBook runs and lowered again in the failure
                    ' branch below, so a failed creation leaves the year as it was. Example:
                    ' ToYear n becomes n + 1.
                    ToYear = ToYear + 1                 ' 繰越し年度を設定する（現在の製作年度＋１）
                    ToMonth = 1                         ' 年が変わった時は１月とする
                    If MakeNewBook() = True Then        ' 新しい年度での帳簿作成
                        ' The new book is opened from CatalogFolder + CatalogFileName, with the
                        ' two strings joined as they are. This happens before the month buttons
                        ' and the carried balances are set.
                        ReadBook(CatalogFolder + CatalogFileName)  ' 帳簿の読込
                        SetMonthButton(1)               ' 月ボタン設定
                        ' The carry runs only after the new book is open and month 1 is selected.
                        ' SetNormalCondition follows it so the menus are built from what was
                        ' carried.
                        CarryToNextYear()               ' 一年繰越し
                        SetNormalCondition()            ' 繰り越した口座・カード・品名でメニュー設定
                        ' ToMonth is 1 here, so month 1 is written through DataFileName(0).
                        If SaveMonthlyData(ToMonth, DataFileName(ToMonth - 1)) = False Then  ' 月データ保存
                            RestoreBook(True)           ' 書き込みエラーの時は戻す
                        End If
                    Else
                        ToYear = ToYear - 1             ' 繰越し年度を元に戻す
                        RestoreBook(True)               ' 読込エラーの時は戻す
                    End If
                Else
                    ' This branch runs when the user cancels the confirmation, and returns to the
                    ' snapshot.
                    RestoreBook(True)                   ' 読込エラーの時は戻す
                End If
            Else
                ' Reached only when the read above failed. The file is read once more, and a
                ' second failure warns, restores the snapshot and leaves through Exit Sub, so
                ' Timer1 is not re-enabled on that path. A successful second read ends the routine
                ' with no carry.
                If ReadMonthlyFile(12, DataFileName(11)) = False Then
                    MsgBox("１２月のデータの読込ができません。", MsgBoxStyle.Exclamation)
                    RestoreBook(True)                   ' 読込エラーの時は戻す
                    Exit Sub
                End If
            End If
        Else
            ' Only month 12 can be carried to a new year; the snapshot taken above is not restored
            ' on this path.
            MsgBox("１２月を選択してください。", MsgBoxStyle.Exclamation)
        End If
        Timer1.Enabled = True
    End Sub

    '**********************************************************************************
    ' 機能      : 使用手引き
    '
    ' 返り値    : なし
    '
    ' 機能説明  : 使用手引きを表示する
    '
    ' 備考      : 
    '
    ' 作成日付  : 00/00/00　変更日付：02/03/19
    '**********************************************************************************
    Private Sub HelpShowMenu_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles HelpShowMenu.Click
        ' The manual is opened from the relative path Manual\help.html through the WinForms Help
        ' class, with this form as parent.
        Help.ShowHelp(Me, "Manual\help.html")
        Timer1.Enabled = True
    End Sub

    '**********************************************************************************
    ' 機能      : バージョン表示
    '
    ' 返り値    : なし
    '
    ' 機能説明  : バージョンを表示して１０秒後に消す
    '
    ' 備考      : 
    '
    ' 作成日付  : 00/00/00　変更日付：02/03/26
    '**********************************************************************************
    Private Sub HelpVersionMenu_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles HelpVersionMenu.Click
        Dim StartTime As Date

        ' The logo and Label1 stay visible for ten seconds while DoEvents keeps the form handling
        ' input, so LogoPictureBox_Click can hide them early. The loop still runs until the ten
        ' seconds are up and then hides them again.
        StartTime = Now
        LogoPictureBox.Visible = True
        Label1.Visible = True
        Do While DateDiff(Microsoft.VisualBasic.DateInterval.Second, StartTime, Now) < 10
            System.Windows.Forms.Application.DoEvents()
        Loop
        LogoPictureBox.Visible = False
        Label1.Visible = False
        Timer1.Enabled = True
    End Sub

    '**********************************************************************************
    ' 機能      : 帳簿の読込
    '
    ' 返り値    : なし
    '
    ' 機能説明  : 帳簿の読込、及び新年度の帳簿を作成する。
    '
    ' 備考      :
    '
    ' 作成日付  : 00/00/00　変更日付：12/11/28
    '**********************************************************************************
    Private Sub ButtonOpen_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ButtonOpen.Click
        ' The current book is snapshotted before ReadBook is called. DoRedraw then rebuilds
        ' whichever view DispStatus names.
        SaveBook()                                      ' Bookの値を保存

        ReadBook("")
        DoRedraw()
    End Sub
    '**********************************************************************************
    ' 機能      : ＣＳＶ出力
    '
    ' 返り値    : なし
    '
    ' 機能説明  : 表示されているテーブルをＣＳＶファイルに書き込む
    '
    ' 備考      :
    '
    ' 作成日付  : 03/10/15　変更日付：12/12/06
    '**********************************************************************************
    Private Sub ButtonCSV_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ButtonCSV.Click
        ' Export follows the view DispStatus names, each with its own writer. The DataTable view
        ' has no case, so for it the button only re-enables Timer1.
        Select Case DispStatus
            Case Account
                SaveCSVAccount()                    ' 新規登録時はＣＳＶファイルに保存する
            Case Deposit
                SaveCSVBank()                       ' 入金明細（ミニ帳簿）
            Case Credit
                SaveCSVCard()                       ' カード明細（ミニ帳簿）
            Case Cash
                SaveCSVCash()                       ' 現金収支（ミニ帳簿）
            Case Settlement
                SaveCSVSettle()                     ' 決済予定状況
            Case Assets
                SaveCSVAsset()                      ' 資産・負債状況
            Case TotalSettle
                SaveCSVSettleTotals()               ' 決済　総括
            Case TotalAssets
                SaveCSVAssetsTotals()               ' 資金・負債　総括
            Case TotalBudgets
                SaveCSVBudgetsTotals()              ' 予算　総括
            Case TotalDiffer
                SaveCSVDifferTotals()               ' 予算対収支差額　総括
        End Select
        Timer1.Enabled = True
    End Sub

    '**********************************************************************************
    ' 機能      : 入金帳管理処理
    '
    ' 返り値    : なし
    '
    ' 機能説明  : 入金帳データをテーブルにセットする
    '
    ' 備考      : 
    '
    ' 作成日付  : 00/00/00　変更日付：12/11/27
    '**********************************************************************************
    Private Sub ButtonAccount_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ButtonAccount.Click
        ' The Undo menu is enabled only when UndoCounts is above zero. This check appears in the
        ' Account, Deposit, Credit, Cash and data table buttons, while the settlement, assets and
        ' total views always disable it.
        Select Case UndoCounts
            Case Is > 0
                ToolsUndoMenu.Enabled = True
            Case Else
                ToolsUndoMenu.Enabled = False
        End Select
        ' InitTable switches the screen to the Account view first. SetupAccountTable then receives
        ' AccountTop, which the combo box handler resets to -1 and AdjustTopDelete moves back
        ' after a deletion.
        InitTable(Account)
        SetupAccountTable(AccountTop)
        Timer1.Enabled = True
    End Sub
    '**********************************************************************************
    ' 機能      : 入金明細管理処理
    '
    ' 返り値    : なし
    '
    ' 機能説明  : 入金明細データをテーブルにセットする
    '
    ' 備考      : 
    '
    ' 作成日付  : 00/00/00　変更日付：12/11/27
    '**********************************************************************************
    Private Sub ButtonBank_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ButtonBank.Click
        Select Case UndoCounts
            Case Is > 0
                ToolsUndoMenu.Enabled = True
            Case Else
                ToolsUndoMenu.Enabled = False
        End Select
        ' Same pattern as the Account button, using the Deposit view and BankTop.
        InitTable(Deposit)
        SetupBankTable(BankTop)
        Timer1.Enabled = True
    End Sub
    '**********************************************************************************
    ' 機能      : カード明細管理処理
    '
    ' 返り値    : なし
    '
    ' 機能説明  : カード明細データをテーブルにセットする
    '
    ' 備考      :
    '
    ' 作成日付  : 00/00/00　変更日付：12/11/27
    '**********************************************************************************
    Private Sub ButtonCard_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ButtonCard.Click
        Select Case UndoCounts
            Case Is > 0
                ToolsUndoMenu.Enabled = True
            Case Else
                ToolsUndoMenu.Enabled = False
        End Select
        ' Same pattern as the Account button, using the Credit view and CardTop.
        InitTable(Credit)
        SetupCardTable(CardTop)
        Timer1.Enabled = True
    End Sub
    '**********************************************************************************
    ' 機能      : 現金明細管理処理
    '
    ' 返り値    : なし
    '
    ' 機能説明  : 現金収支データをテーブルにセットする
    '
    ' 備考      :
    '
    ' 作成日付  : 00/00/00　変更日付：12/11/27
    '**********************************************************************************
    Private Sub ButtonCash_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ButtonCash.Click
        Select Case UndoCounts
            Case Is > 0
                ToolsUndoMenu.Enabled = True
            Case Else
                ToolsUndoMenu.Enabled = False
        End Select
        ' Same pattern as the Account button, using the Cash view and CashTop.
        InitTable(Cash)
        SetupCashTable(CashTop)
        Timer1.Enabled = True
    End Sub
    '**********************************************************************************
    ' 機能      : 決済予定（ミニ時間軸）.
    '
    ' 返り値    : なし
    '
    ' 機能説明  : 決済予定をテーブルにセットする
    '
    ' 備考      :
    '
    ' 作成日付  : 00/00/00　変更日付：12/11/26
    '**********************************************************************************
    Private Sub ButtonSettle_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ButtonSettle.Click
        ' The settlement view gets only InitTable here, with no Setup...Table call before the
        ' timer is re-enabled.
        ToolsUndoMenu.Enabled = False
        InitTable(Settlement)
        Timer1.Enabled = True
    End Sub
    '**********************************************************************************
    ' 機能      : 資産・負債管理処理
    '
    ' 返り値    : なし
    '
    ' 機能説明  : 資産・負債データをテーブルにセットする
    '
    ' 備考      : 
    '
    ' 作成日付  : 00/00/00　変更日付：12/11/26
    '**********************************************************************************
    Private Sub ButtonAssets_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ButtonAssets.Click
        ' As with the settlement button, only InitTable is called for the assets view.
        ToolsUndoMenu.Enabled = False
        InitTable(Assets)
        Timer1.Enabled = True
    End Sub

    '**********************************************************************************
    ' 機能      : 決済予定（２ヶ月(前・中)）
    '
    ' 返り値    : なし
    '
    ' 機能説明  : 決済予定（前・中）データをテーブルにセットする
    '
    ' 備考      :
    '
    ' 作成日付  : 00/00/00　変更日付：12/12/27
    '**********************************************************************************
    Private Sub ButtonSettleTotal_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ButtonSettleTotal.Click
        ' Summary views never allow Undo. Each one pairs InitTable with its own Setup...Table call
        ' and that view's stored Top.
        ToolsUndoMenu.Enabled = False
        InitTable(TotalSettle)
        SetupSettleTable(TotalSettleTop, True)
        Timer1.Enabled = True
    End Sub
    '**********************************************************************************
    ' 機能      : 資産・負債
    '
    ' 返り値    : なし
    '
    ' 機能説明  : 資産・負債をテーブルにセットする
    '
    ' 備考      : 
    '
    ' 作成日付  : 00/00/00　変更日付：12/11/27
    '**********************************************************************************
    Private Sub ButtonAssetsTotal_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ButtonAssetsTotal.Click
        ToolsUndoMenu.Enabled = False
        InitTable(TotalAssets)
        SetupAssetsTable(TotalAssetsTop)
        Timer1.Enabled = True
    End Sub
    '**********************************************************************************
    ' 機能      : データテーブル
    '
    ' 返り値    : なし
    '
    ' 機能説明  : データテーブルを表示する
    '
    ' 備考      : 
    '
    ' 作成日付  : 00/00/00　変更日付：12/11/27
    '**********************************************************************************
    Private Sub ButtonBalanceSheet_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ButtonDailyTable.Click
        ' This handler is bound to ButtonDailyTable.Click and shows the DataTable view, using the
        ' same Undo rule as the Account button.
        Select Case UndoCounts
            Case Is > 0
                ToolsUndoMenu.Enabled = True
            Case Else
                ToolsUndoMenu.Enabled = False
        End Select
        InitTable(DataTable)
        SetupDataTable(DataTop)
        Timer1.Enabled = True
    End Sub
    '**********************************************************************************
    ' 機能      : 予算状況
    '
    ' 返り値    : なし
    '
    ' 機能説明  : 予算状況をテーブルにセットする
    '
    ' 備考      :
    '
    ' 作成日付  : 00/00/00　変更日付：12/11/27
    '**********************************************************************************
    Private Sub ButtonBudgetTable_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ButtonBudgetTable.Click
        ToolsUndoMenu.Enabled = False
        InitTable(TotalBudgets)
        SetupBudgetTable(TotalBudgetTop)
        Timer1.Enabled = True
    End Sub
    '**********************************************************************************
    ' 機能      : 差額分析
    '
    ' 返り値    : なし
    '
    ' 機能説明  : 差額分析をテーブルにセットする
    '
    ' 備考      :
    '
    ' 作成日付  : 00/00/00　変更日付：12/11/27
    '**********************************************************************************
    Private Sub ButtonDifferTable_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ButtonDifferTable.Click
        ToolsUndoMenu.Enabled = False
        InitTable(TotalDiffer)
        SetupDifferTable(TotalDifferTop)
        Timer1.Enabled = True
    End Sub
    '**********************************************************************************
    ' 機能      : テーブルの印刷
    '
    ' 返り値    : なし
    '
    ' 機能説明  : ボタンがクリックされた時にテーブル印刷処理を呼び出す
    '
    ' 備考      : 追加（00/08/07)
    '
    ' 作成日付  : 00/08/07　変更日付：12/12/06
    '**********************************************************************************
    Private Sub ButtonPrint_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ButtonPrint.Click
        ' Printing is delegated to DoPrintTables; this handler itself only re-enables Timer1
        ' afterwards.
        DoPrintTables()
        Timer1.Enabled = True
    End Sub
    '**********************************************************************************
    ' 機能      : 予算設定（１項目）
    '
    ' 返り値    : なし
    '
    ' 機能説明  : 予算項目の設定を行う
    '
    ' 備考      :
    '
    ' 作成日付  : 00/00/00　変更日付：12/11/28
    '**********************************************************************************
    Private Sub ButtonBudget_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ButtonBudget.Click
        Dim Dresult As DialogResult

        SaveBook()                                      ' Bookの値を保存

        Dresult = SetupBudgetDialog.ShowDialog()

        ' The dialog result picks one of three paths. OK saves the current month and rebuilds the
        ' tables, and Yes only refreshes the Account view through Renewal. Any other result, such
        ' as Cancel, restores the snapshot taken above.
        If Dresult = DialogResult.OK Then
            If SaveMonthlyData(ToMonth, DataFileName(ToMonth - 1)) = True Then
                MakeTables()                            ' 表を作成する
            Else
                ' A failed write of the edited month returns to the snapshot.
                RestoreBook(True)                       ' 読込エラーの時は戻す
            End If
        ElseIf Dresult = DialogResult.Yes Then
            Renewal(Account)                            ' 再表示なら表示を更新する
        Else
            RestoreBook(True)                           ' 読込エラーの時は戻す
        End If
        Timer1.Enabled = True
    End Sub
    '**********************************************************************************
    ' 機能      : 予金繰入の登録
    '
    ' 返り値    : なし
    '
    ' 機能説明  : 預金繰入のデータをセットする
    '
    ' 備考      :
    '
    ' 作成日付  : 00/00/00　変更日付：12/11/28
    '**********************************************************************************
    Private Sub ButtonDeposit_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ButtonDeposit.Click
        Dim Dresult As DialogResult

        SaveBook()                                      ' Bookの値を保存

        Dresult = SetupBankDialog.ShowDialog()

        ' Same three-way result as the budget dialog. After a successful save, this path also
        ' calls SetNormalCondition, and Yes refreshes the Deposit view.
        If Dresult = DialogResult.OK Then
            If SaveMonthlyData(ToMonth, DataFileName(ToMonth - 1)) = True Then
                MakeTables()                            ' 表を作成する
                SetNormalCondition()                    ' ボタンは通常状態
            Else
                RestoreBook(True)                       ' 読込エラーの時は戻す
            End If
        ElseIf Dresult = DialogResult.Yes Then
            Renewal(Deposit)                            ' 再表示なら表示を更新する
        Else
            RestoreBook(True)                           ' 読込エラーの時は戻す
        End If
        Timer1.Enabled = True
    End Sub
    '**********************************************************************************
    ' 機能      : 予金引出の登録
    '
    ' 返り値    : なし
    '
    ' 機能説明  : カード支払のデータをセットする
    '
    ' 備考      :
    '
    ' 作成日付  : 00/00/00　変更日付：12/11/28
    '**********************************************************************************
    Private Sub ButtonCredit_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ButtonCredit.Click
        Dim Dresult As DialogResult

        SaveBook()                                      ' Bookの値を保存

        Dresult = SetupCardDialog.ShowDialog()

        ' Same three-way result as the budget dialog, with Yes refreshing the Credit view.
        If Dresult = DialogResult.OK Then
            If SaveMonthlyData(ToMonth, DataFileName(ToMonth - 1)) = True Then
                MakeTables()                            ' 表を作成する
            Else
                RestoreBook(True)                       ' 読込エラーの時は戻す
            End If
        ElseIf Dresult = DialogResult.Yes Then
            Renewal(Credit)                             ' 再表示なら表示を更新する
        Else
            RestoreBook(True)                           ' 読込エラーの時は戻す
        End If
        Timer1.Enabled = True
    End Sub
    '**********************************************************************************
    ' 機能      : 科目設定
    '
    ' 返り値    : なし
    '
    ' 機能説明  : 科目の設定を行う
    '
    ' 備考      :
    '
    ' 作成日付  : 00/00/00　変更日付：12/12/27
    '**********************************************************************************
    Private Sub ButtonItems_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ButtonItems.Click
        ' The items dialog opens only when CodeCounts is above zero. Its result is not checked,
        ' and the current month is saved whenever the dialog closes.
        If CodeCounts > 0 Then
            SetupItemDialog.ShowDialog()
            SaveMonthlyData(ToMonth, DataFileName(ToMonth - 1))
        Else
            MsgBox("科目の設定がありません。", MsgBoxStyle.Exclamation)
        End If
        Timer1.Enabled = True
    End Sub
    '**********************************************************************************
    ' 機能      : 翌月繰越し
    '
    ' 返り値    : なし
    '
    ' 機能説明  : 翌月の繰越し処理を呼び出し
    '
    ' 備考      :
    '
    ' 作成日付  : 00/00/00　変更日付：02/03/19
    '**********************************************************************************
    Private Sub ButtonCarryMonth_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ButtonCarryMonth.Click
        ' No snapshot is taken here; CarryMonth takes its own before doing anything else.
        CarryMonth()
    End Sub
    '**********************************************************************************
    ' 機能      : 再表示
    '
    ' 返り値    : なし
    '
    ' 機能説明  : 決められた処理を行う
    '
    ' 備考      :
    '
    ' 作成日付  : 00/00/00　変更日付：12/11/28
    '**********************************************************************************
    Private Sub ButtonRedraw_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ButtonRedraw.Click
        DoRedraw()
    End Sub
    ''' <summary>
    ''' InitTable always runs, but the display routine for DispStatus runs only when DataValid is
    ''' True. When the data is not valid, only the initialised table is left. Unlike the view
    ''' buttons, no Setup...Table call is made here.
    ''' </summary>
    Private Sub DoRedraw()
        InitTable(DispStatus)                       ' テーブルを初期化する

        If DataValid = True Then                    ' データに問題がなければ処理する
            Select Case DispStatus
                Case Account
                    DisplayAccount()                ' 表示、処理を行う
                Case Deposit
                    DisplayBank()                   ' 銀行・現金入出金　一覧表示・処理を行う
                Case Credit
                    DisplayCard()                   ' クレジット収支一覧 表示・処理を行う
                Case Cash
                    DisplayCash()                   ' 現金収支一覧 表示・処理を行う
                Case DataTable
                    DisplayDataTable()              ' データテーブル 表示
                Case Settlement
                    DisplaySettle()                 ' 決済状況（手持ち）
                Case Assets
                    DisplayAssets()                 ' 資産・負債状況
                Case TotalSettle
                    DisplaySettleTotals()           ' 決済　総括
                Case TotalAssets
                    DisplayAssetsTotals()           ' 資金・負債　総括
                Case TotalBudgets
                    DisplayBudgetTotals()           ' 予算　総括
                Case TotalDiffer
                    DisplayDifferTotals()           ' 予算対収支差額　総括
            End Select
        End If
    End Sub

    '**********************************************************************************
    ' 機能      : 終了メニュー
    '
    ' 返り値    : なし
    '
    ' 機能説明  : 終了処理
    '
    ' 備考      :
    '
    ' 作成日付  : 00/00/00　変更日付：12/11/26
    '**********************************************************************************
    Private Sub ButtonExit_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ButtonExit.Click
        ' The settings file is written first, then Application.Exit closes the application's
        ' forms.
        WriteIniFile()          ' 設定ファイル書き込み
        Application.Exit()      ' アプリケーションを終了する
    End Sub

    '**********************************************************************************
    ' 機能      : １～１２月のボタンクリック
    '
    ' 返り値    : なし
    '
    ' 機能説明  : 月を変更する
    '
    ' 備考      :
    '
    ' 作成日付  : 00/00/00　変更日付：02/03/19
    '**********************************************************************************
    Private Sub Button1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Button1.Click
        ' All twelve month buttons forward their month number to ChangeMonth.
        ChangeMonth(1)      ' 1月への変更
    End Sub
    Private Sub Button2_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Button2.Click
        ChangeMonth(2)      ' 2月への変更
    End Sub
    Private Sub Button3_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Button3.Click
        ChangeMonth(3)      ' 3月への変更
    End Sub
    Private Sub Button4_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Button4.Click
        ChangeMonth(4)      ' 4月への変更
    End Sub
    Private Sub Button5_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Button5.Click
        ChangeMonth(5)      ' 5月への変更
    End Sub
    Private Sub Button6_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Button6.Click
        ChangeMonth(6)      ' 6月への変更
    End Sub
    Private Sub Button7_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Button7.Click
        ChangeMonth(7)      ' 7月への変更
    End Sub
    Private Sub Button8_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Button8.Click
        ChangeMonth(8)      ' 8月への変更
    End Sub
    Private Sub Button9_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Button9.Click
        ChangeMonth(9)      ' 9月への変更
    End Sub
    Private Sub Button10_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Button10.Click
        ChangeMonth(10)     ' 10月への変更
    End Sub
    Private Sub Button11_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Button11.Click
        ChangeMonth(11)     ' 11月への変更
    End Sub
    Private Sub Button12_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Button12.Click
        ChangeMonth(12)     ' 12月への変更
    End Sub
    ''' <summary>
    ''' SetMonthButton(mm) decides whether the switch happens. On False, the month held in ToMonth
    ''' before the call is selected again and the carry controls are left as they were. On success,
    ''' months 1 to 11 enable only the month carry and month 12 only the year carry, with white
    ''' marking the enabled button and light gray the disabled one. Example: Button12 enables
    ''' ButtonCarryYear and greys ButtonCarryMonth.
    ''' </summary>
    Private Sub ChangeMonth(ByVal mm As Integer)
        Dim nm As Integer

        nm = ToMonth                    ' 現在の月を保存する
        If SetMonthButton(mm) = False Then
            SetMonthButton(nm)           ' 戻す
        Else
            If mm < 12 Then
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
        End If

    End Sub

    '**********************************************************************************
    ' 機能      : 情報ウインドウ消去
    '
    ' 返り値    : なし
    '
    ' 機能説明  : 情報ウインドウを消去後、Timer1をアクティブにする
    '
    ' 備考      :
    '
    ' 作成日付  : 00/00/00　変更日付：12/12/17
    '**********************************************************************************
    Private Sub LogoPictureBox_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles LogoPictureBox.Click
        ' Clicking the logo hides it before the version display's ten seconds run out. The waiting
        ' loop in HelpVersionMenu_Click hides it again when it finishes.
        LogoPictureBox.Visible = False
        Label1.Visible = False
        Timer1.Enabled = True
    End Sub

    '**********************************************************************************
    ' 機能      : コンボボックス選択
    '
    ' 返り値    : なし
    '
    ' 機能説明  : コンボボックスの選択行をTopに持ってきて表示する
    '
    ' 備考      :
    '
    ' 作成日付  : 00/00/00　変更日付：02/03/19
    '**********************************************************************************
    Private Sub ComboBox1_SelectedIndexChanged_1(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ComboBox1.SelectedIndexChanged
        ' SelectedIndexChanged also fires when code changes the selection, so the handler does
        ' nothing until DispReady is True.
        If DispReady = True Then                        ' 表示準備ができていればする
            Select Case DispStatus
                Case Account
                    ' Each list view stores the chosen index in its own ...Combo field, resets its
                    ' Top to -1, then rebuilds and redraws the table. The data table view stores
                    ' no index. The settlement, assets and total views are ignored apart from
                    ' re-enabling Timer1.
                    AccountCombo = ComboBox1.SelectedIndex      ' コンボボックスの位置を保存
                    AccountTop = -1
                    SetupAccountTable(AccountTop)
                    DisplayAccount()                ' 表示、処理を行う

                Case Deposit
                    BankCombo = ComboBox1.SelectedIndex         ' コンボボックスの位置を保存
                    BankTop = -1
                    SetupBankTable(BankTop)
                    DisplayBank()                   ' 銀行・現金入出金　一覧表示・処理を行う

                Case Credit
                    CardCombo = ComboBox1.SelectedIndex         ' コンボボックスの位置を保存
                    CardTop = -1
                    SetupCardTable(CardTop)
                    DisplayCard()                   ' クレジット収支一覧 表示・処理を行う

                Case Cash
                    CashCombo = ComboBox1.SelectedIndex         ' コンボボックスの位置を保存
                    CashTop = -1
                    SetupCashTable(CashTop)
                    DisplayCash()                   ' 現金収支一覧 表示・処理を行う

                Case DataTable
                    DataTop = -1
                    SetupDataTable(DataTop)
                    DisplayDataTable()              ' データテーブル 表示

            End Select
            Timer1.Enabled = True
        End If
    End Sub

    '**********************************************************************************
    ' 機能      : コンボボックス書き込み時処理
    '
    ' 返り値    : なし
    '
    ' 機能説明  : Indexの設定は，ComboBox1_SelectedIndexChanged_1で行う
    '
    ' 備考      :
    '
    ' 作成日付  : 00/00/00　変更日付：12/12/26
    '**********************************************************************************
    Private Sub ComboBox1_LostFocus(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ComboBox1.LostFocus
        Timer1.Enabled = True
    End Sub

    '**********************************************************************************
    ' 機能      : スクロールバー処理
    '
    ' 返り値    : なし
    '
    ' 機能説明  : 現在のウインドウをスクロールさせる
    '
    ' 備考      :
    '
    ' 作成日付  : 00/00/00　変更日付：12/04/12
    '**********************************************************************************
    Private Sub VScrollBar1_Scroll(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.ScrollEventArgs) Handles VScrollBar1.Scroll
        Dim n As Integer

        ' A scroll-bar drag passes its value straight on, without the bottom limit the wheel
        ' handler applies.
        n = VScrollBar1.Value
        ScrollTable1(n)             ' テーブルのスクロール
    End Sub
    Private Sub PictureBox1_MouseWheel(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles PictureBox1.MouseWheel
        Dim n As Integer

        If VScrollBar1.Visible = True Then
            ' Only the sign of Delta is used, so every wheel event moves MouseWheelScrollLines
            ' positions however large Delta is. Example: Value 10 with 3 lines per notch gives 7
            ' when rolling up (positive Delta) and 13 when rolling down.
            n = VScrollBar1.Value - Math.Sign(eventArgs.Delta) * SystemInformation.MouseWheelScrollLines

            ' The result is first kept inside Minimum and Maximum, before the tighter bottom limit
            ' below is applied.
            If n > VScrollBar1.Maximum Then
                n = VScrollBar1.Maximum
            End If
            If n < VScrollBar1.Minimum Then
                n = VScrollBar1.Minimum
            End If
            If n >= VScrollBar1.Minimum Then
                ' The value is held a further ScrollBottomHeight + 2 below Maximum. With Maximum
                ' 100 and ScrollBottomHeight 20, the wheel stops at 78.
                If n > VScrollBar1.Maximum - ScrollBottomHeight - 2 Then
                    n = VScrollBar1.Maximum - ScrollBottomHeight - 2
                End If
                ' Setting Value from code does not raise the Scroll event, so ScrollTable1 is
                ' called directly.
                VScrollBar1.Value = n           ' ScrollTable（引数を整数nとする）を呼び出す
                ScrollTable1(n)                 ' テーブルのスクロール
            End If
        End If
    End Sub
    ''' <summary>
    ''' Each view keeps its own TopPos, and its display routine runs only when n differs from it, so
    ''' repeated wheel events at a limit cause no redraw. This routine serves the first scroll bar
    ''' only.
    ''' </summary>
    Private Sub ScrollTable1(ByVal n As Integer)
        Select Case DispStatus
            Case Account
                ' 現在のTopの位置と違うか
                If AccountTopPos <> n Then
                    AccountTopPos = n               ' TopPosを現在のトップにする
                    DisplayAccount()                ' 表示、処理を行う
                End If
            Case Deposit
                ' 現在のTopの位置と違うか
                If BankTopPos <> n Then
                    BankTopPos = n                  ' TopPosを現在のトップにする
                    DisplayBank()                   ' 銀行・現金入出金　一覧表示・処理を行う
                End If
            Case Credit
                ' 現在のTopの位置と違うか
                If CardTopPos <> n Then
                    CardTopPos = n                  ' TopPosを現在のトップにする
                    DisplayCard()                   ' クレジット収支一覧 表示・処理を行う
                End If
            Case Cash
                ' 現在のTopの位置と違うか
                If CashTopPos <> n Then
                    CashTopPos = n                  ' TopPosを現在のトップにする
                    DisplayCash()                   ' 現金収支一覧 表示・処理を行う
                End If
            Case DataTable
                ' 現在のTopの位置と違うか
                If DataTopPos <> n Then
                    DataTopPos = n                  ' TopPosを現在のトップにする
                    DisplayDataTable()              ' データテーブル 表示
                End If
            ' The settlement view's first list follows SettleInTopPos; its second list follows
            ' SettlePayTopPos in ScrollTable2.
            Case Settlement
                ' 現在のTopの位置と違うか
                If SettleInTopPos <> n Then
                    SettleInTopPos = n                  ' TopPosを現在のトップにする
                    DisplaySettle()                 ' 決済状況（手持ち）
                End If
            Case Assets
                ' 現在のTopの位置と違うか
                If AssetTopPos <> n Then
                    AssetTopPos = n                 ' TopPosを現在のトップにする
                    DisplayAssets()                 ' 資産・負債状況
                End If
            Case TotalSettle
                ' 現在のTopの位置と違うか
                If TotalSettleTopPos <> n Then
                    TotalSettleTopPos = n           ' TopPosを現在のトップにする
                    DisplaySettleTotals()           ' 決済　総括
                End If
            Case TotalAssets
                ' 現在のTopの位置と違うか
                If TotalAssetsTopPos <> n Then
                    TotalAssetsTopPos = n           ' TopPosを現在のトップにする
                    DisplayAssetsTotals()           ' 資金・負債　総括
                End If
            Case TotalBudgets
                ' 現在のTopの位置と違うか
                If TotalBudgetTopPos <> n Then
                    TotalBudgetTopPos = n           ' TopPosを現在のトップにする
                    DisplayBudgetTotals()           ' 予算　総括
                End If
            Case TotalDiffer
                ' 現在のTopの位置と違うか
                If TotalBudgetTopPos <> n Then
                    TotalBudgetTopPos = n           ' TopPosを現在のトップにする
                    DisplayDifferTotals()           ' 予算対収支差額　総括
                End If
        End Select
    End Sub
    Private Sub VScrollBar2_Scroll(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.ScrollEventArgs) Handles VScrollBar2.Scroll
        Dim n As Integer

        ' Second scroll bar: same as VScrollBar1_Scroll, but routed to ScrollTable2.
        n = VScrollBar2.Value
        ScrollTable2(n)             ' テーブルのスクロール
    End Sub
    Private Sub PictureBox2_MouseWheel(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles PictureBox2.MouseWheel
        Dim n As Integer

        If VScrollBar2.Visible = True Then
            ' Same wheel steps and limits as PictureBox1_MouseWheel, applied to VScrollBar2 with
            ' the same ScrollBottomHeight.
            n = VScrollBar2.Value - Math.Sign(eventArgs.Delta) * SystemInformation.MouseWheelScrollLines

            If n > VScrollBar2.Maximum Then
                n = VScrollBar2.Maximum
            End If
            If n < VScrollBar2.Minimum Then
                n = VScrollBar2.Minimum
            End If
            If n >= VScrollBar2.Minimum Then
                If n > VScrollBar2.Maximum - ScrollBottomHeight - 2 Then
                    n = VScrollBar2.Maximum - ScrollBottomHeight - 2
                End If
                VScrollBar2.Value = n           ' ScrollTable（引数を整数nとする）を呼び出す
                ScrollTable2(n)
            End If
        End If
    End Sub
    ''' <summary>
    ''' Only the settlement and assets views have a second list, tracked by SettlePayTopPos and
    ''' DebtTopPos. For any other DispStatus the value is ignored.
    ''' </summary>
    Private Sub ScrollTable2(ByVal n As Integer)
        Select Case DispStatus
            Case Settlement
                ' 現在のTopの位置と違うか
                If SettlePayTopPos <> n Then
                    SettlePayTopPos = n                 ' TopPosを現在のトップにする
                    DisplaySettle()                 ' 決済状況（手持ち）
                End If
            Case Assets
                ' 現在のTopの位置と違うか
                If DebtTopPos <> n Then
                    DebtTopPos = n                  ' TopPosを現在のトップにする
                    DisplayAssets()                 ' 資産・負債状況
                End If
        End Select
    End Sub
    ''' <summary>
    ''' Moves stored positions back after entry dNo is deleted. Only the first row in each table
    ''' with that No counts: the view's Top drops by one, not below -1. When that row's Display is
    ''' 1, its TopPos also drops by one, not below 0. Example: CardTop 5 and CardTopPos 0 with a
    ''' matching card row whose Display is 1 become CardTop 4 and CardTopPos 0.
    ''' </summary>
    Private Sub AdjustTopDelete(ByVal dNo As String)
        Dim i As Integer

        For i = 0 To BookLines - 1 Step 1
            ' Exit For stops at the first match, so a No repeated within one table moves that
            ' view's positions only once.
            If BookTable(i).No = dNo Then
                AccountTop = AccountTop - 1
                If AccountTop < -1 Then
                    AccountTop = -1
                End If
                If BookTable(i).Display = 1 Then
                    AccountTopPos = AccountTopPos - 1
                    If AccountTopPos < 0 Then
                        AccountTopPos = 0
                    End If
                End If
                Exit For
            End If
        Next i
        ' The same adjustment is repeated separately for the deposit, card and cash tables. A
        ' number found in several tables therefore moves the positions of each of those views.
        For i = 0 To NoteLines - 1 Step 1
            If NoteTable(i).No = dNo Then
                BankTop = BankTop - 1
                If BankTop < -1 Then
                    BankTop = -1
                End If
                If NoteTable(i).Display = 1 Then
                    BankTopPos = BankTopPos - 1
                    If BankTopPos < 0 Then
                        BankTopPos = 0
                    End If
                End If
                Exit For
            End If
        Next i
        For i = 0 To CardLines - 1 Step 1
            If CardTable(i).No = dNo Then
                CardTop = CardTop - 1
                If CardTop < -1 Then
                    CardTop = -1
                End If
                If CardTable(i).Display = 1 Then
                    CardTopPos = CardTopPos - 1
                    If CardTopPos < 0 Then
                        CardTopPos = 0
                    End If
                End If
                Exit For
            End If
        Next i
        For i = 0 To CashLines - 1 Step 1
            If CashTable(i).No = dNo Then
                CashTop = CashTop - 1
                If CashTop < -1 Then
                    CashTop = -1
                End If
                If CashTable(i).Display = 1 Then
                    CashTopPos = CashTopPos - 1
                    If CashTopPos < 0 Then
                        CashTopPos = 0
                    End If
                End If
                Exit For
            End If
        Next i

    End Sub
End Class
