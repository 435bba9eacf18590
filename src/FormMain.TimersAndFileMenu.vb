' Drives the main window: startup, a one-shot refresh timer that draws whichever table is
' selected, and the File menu handlers for new, open, close, save, CSV export, print setup and
' printing. Timer0 runs once at startup and then starts Timer1. Timer1 switches itself off on each
' tick, so any handler that changes data or comes back from a dialog sets Timer1.Enabled = True to
' ask for one redraw. DispStatus picks the view everywhere. The per-view orientations and printer
' settings are persisted through WriteIniFile.
Option Strict Off
Option Explicit On
Partial Public Class FormMain
    Inherits System.Windows.Forms.Form

#Region "形式"
    '起動タイマー
    Private Sub Timer0_Tick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Timer0.Tick
        ' The startup timer is one-shot: disabling it first keeps this setup from running again on
        ' a later tick.
        Timer0.Enabled = False
        LogoPictureBox.Visible = False
        Label1.Visible = False

        'コントロールの初期化
        ControlInitialize()

        ' Month button 0 is selected before any book is read. FileNew and FileClose use the same
        ' call as their fallback when there is no usable month.
        SetMonthButton(0)

        'フォームの要素を表示
        PictureBox1.Visible = True
        PictureBox2.Visible = True
        MenuStrip1.Visible = True
        PanelButtons.Visible = True
        PanelTitle.Visible = True
        PanelData.Visible = True
        SelMonthPanel.Visible = True
        LabelTable.Visible = True

        'テーブルの表示
        InitTable(Account)

        'カタログファイルを読む
        If CatalogFileName <> "" Then ReadBook(CatalogFolder & CatalogFileName)

        'テーブルのセットアップ
        DisplayModule.SetupAccountTable(-1)

        '更新タイマー始動
        Timer1.Interval = 10
        ' The 10 ms interval makes the first refresh follow almost at once, after the startup
        ' handler has returned.
        Timer1.Enabled = True
    End Sub

    '更新タイマー
    Private Sub Timer1_Tick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Timer1.Tick
        ' Disabled on entry so that each tick draws exactly once. Callers re-arm it to request the
        ' next redraw.
        Timer1.Enabled = False
        ' Repaints still pending (under Mono, those after a file dialog) are done first, so that
        ' they do not erase the table drawn below.
        Application.DoEvents()

        ' While the startup logo is still showing, Timer0 has not finished, so nothing is drawn.
        ' Because the timer is already off, this tick is simply dropped.
        If LogoPictureBox.Visible Then Exit Sub

        'テーブルの表示
        InitTable(DispStatus)

        ' With no valid data only the empty frame from InitTable is shown.
        If DataValid Then
            Select Case DispStatus
                ' For the scrolling views, the Setup call lays out the rows from that view's saved
                ' top row and runs only when DispReady is False. A redraw after an edit therefore
                ' keeps the existing layout and just refills the values.
                Case Account
                    'テーブルのセットアップ
                    If DispReady = False Then DisplayModule.SetupAccountTable(AccountTop)

                    '収支を表示
                    DisplayModule.DisplayAccount()
                Case Deposit
                    'テーブルのセットアップ
                    If DispReady = False Then SetupBankTable(BankTop)

                    '預貯金を表示
                    DisplayModule.DisplayBank()
                Case Credit
                    'テーブルのセットアップ
                    If DispReady = False Then SetupCardTable(CardTop)

                    '超過金を表示
                    DisplayModule.DisplayCard()
                Case Cash
                    'テーブルのセットアップ
                    If DispReady = False Then SetupCashTable(CashTop)

                    '現金を表示
                    DisplayModule.DisplayCash()
                Case DataTable
                    'テーブルのセットアップ
                    If DispReady = False Then SetupDataTable(DataTop)

                    '総合を表示
                    DisplayModule.DisplayDataTable()
                ' The settlement and assets views have no setup step and are redrawn in full on
                ' every tick.
                Case Settlement
                    '月末残高を表示
                    DisplaySettle()
                Case Assets
                    '資産を表示
                    DisplayAssets()
                Case TotalSettle
                    'テーブルのセットアップ
                    If DispReady = False Then SetupSettleTable(TotalSettleTop, True)

                    '合計月末を表示
                    DisplaySettleTotals()
                Case TotalAssets
                    'テーブルのセットアップ
                    If DispReady = False Then SetupAssetsTable(TotalAssetsTop)

                    '合計資産を表示
                    DisplayAssetsTotals()
                Case TotalBudgets
                    'テーブルのセットアップ
                    If DispReady = False Then SetupBudgetTable(TotalBudgetTop)

                    '合計予算を表示
                    DisplayBudgetTotals()
                Case TotalDiffer
                    'テーブルのセットアップ
                    If DispReady = False Then SetupDifferTable(TotalDifferTop)

                    '合計差額を表示
                    DisplayDifferTotals()
            End Select
        End If
    End Sub
#End Region

#Region "ファイル"
    ''' <summary>
    ''' The book is reread only when MakeNewBook reports success. The ini file is written and a
    ''' redraw requested in either case.
    ''' </summary>
    Private Sub FileNewMenu_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles FileNewMenu.Click
        If MakeNewBook() Then
            ReadBook(CatalogFolder & CatalogFileName)
            ToMonth = 1
            ' The view opens on month 1. If SetMonthButton reports it cannot select month 1,
            ' button 0 is used instead, as at startup.
            If SetMonthButton(1) = False Then SetMonthButton(0)
        End If
        WriteIniFile()
        Timer1.Enabled = True
    End Sub

    Private Sub FileOpenMenu_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles FileOpenMenu.Click
        ' The current book is saved before ReadBook replaces it, so unsaved edits are not lost
        ' when another book is opened.
        SaveBook()

        ' An empty path is passed here, unlike the startup and new-book paths, which pass
        ' CatalogFolder & CatalogFileName.
        ReadBook("")

        DoRedraw()
    End Sub

    ''' <summary>
    ''' Puts the form back into the no-book state: DataValid False stops Timer1 from drawing data,
    ''' and DispReady False forces a fresh table layout next time.
    ''' </summary>
    Private Sub FileCloseMenu_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles FileCloseMenu.Click
        DataValid = False
        DispReady = False
        CatalogFolder = ""
        CatalogFileName = ""
        ' DataFileName has one entry per month, indexed by month minus one (0 to 11).
        For i As Integer = 0 To 11
            DataFileName(i) = ""
        Next
        DataCounts = 0
        CodeCounts = 0
        ItemCounts = 0
        BankCounts = 0
        CardCounts = 0

        ' The cleared catalog folder and name are written out, so the next start sees an empty
        ' CatalogFileName and skips ReadBook.
        WriteIniFile()

        SetMonthButton(0)
        'コントロールの初期化
        ControlInitialize()
    End Sub

    Private Sub FileSaveMenu_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles FileSaveMenu.Click
        ' Only the month shown is saved. ToMonth runs 1 to 12, so for ToMonth = 3 the file name
        ' comes from DataFileName(2).
        SaveMonthlyData(ToMonth, DataFileName(ToMonth - 1))

        Timer1.Enabled = True
    End Sub

    Private Sub FileSaveAsMenu_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles FileSaveAsMenu.Click
        ' An empty name is passed, unlike the month save, which passes the stored file name.
        SaveAllData("")

        Timer1.Enabled = True
    End Sub

    Private Sub FileSaveAsCSVMenu_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles FileSaveAsCSVMenu.Click
        ' Each view has its own CSV writer. The DataTable view has no case here, so in that view
        ' this menu writes nothing and only requests a redraw.
        Select Case DispStatus
            Case Account
                '収支ファイルをCSVファイルに出力
                SaveCSVAccount()
            Case Deposit
                '預貯金ファイルをCSVファイルに出力
                SaveCSVBank()
            Case Credit
                '超過金ファイルをCSVファイルに出力
                SaveCSVCard()
            Case Cash
                '現金ファイルをCSVファイルに出力
                SaveCSVCash()
            Case Settlement
                '月末ファイルをCSVファイルに出力
                SaveCSVSettle()
            Case Assets
                '資産ファイルをCSVファイルに出力
                SaveCSVAsset()
            Case TotalSettle
                '合計月末ファイルをCSVファイルに出力
                SaveCSVSettleTotals()
            Case TotalAssets
                '合計資産ファイルをCSVファイルに出力
                SaveCSVAssetsTotals()
            Case TotalBudgets
                '合計予算ファイルをCSVファイルに出力
                SaveCSVBudgetsTotals()
            Case TotalDiffer
                '合計差額ファイルをCSVファイルに出力
                SaveCSVDifferTotals()
        End Select

        Timer1.Enabled = True
    End Sub

    '印刷前にプリンターを初期化
    Private Sub PrinterInitialize()
        ' New PageSettings and PrinterSettings objects drop any state left from an earlier dialog
        ' before the stored margins, orientation and printer are applied.
        PageSetupDialog1.PageSettings = New System.Drawing.Printing.PageSettings
        PageSetupDialog1.PrinterSettings = New System.Drawing.Printing.PrinterSettings
        PageSetupDialog1.ShowNetwork = False
        PageSetupDialog1.Document = PrintDocument1

        ' PageSettings.Margins are in hundredths of an inch. EnableMetric lets the dialog show
        ' them in millimetres while the stored values keep the hundredths unit.
        PageSetupDialog1.EnableMetric = True
        PageSetupDialog1.PageSettings.Margins.Left = LeftMargin
        PageSetupDialog1.PageSettings.Margins.Right = RightMargin
        PageSetupDialog1.PageSettings.Margins.Top = TopMargin
        PageSetupDialog1.PageSettings.Margins.Bottom = BottomMargin
        PageSetupDialog1.PageSettings.Landscape = PrtLandscape

        ' An empty stored name leaves the new PrinterSettings on its default printer.
        If PrinterName <> "" Then
            PageSetupDialog1.PrinterSettings.PrinterName = PrinterName
        End If
    End Sub

    Private Sub FileSetPrintConditionMenu_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles FileSetPrintConditionMenu.Click
        PrintDialog1.Document = PrintDocument1
        ' Same as ShowDialog = OK: page setup is offered only after the user confirms the print
        ' dialog. Cancelling either dialog keeps all stored settings.
        If Not (PrintDialog1.ShowDialog <> System.Windows.Forms.DialogResult.OK) Then
            PrinterName = PageSetupDialog1.PrinterSettings.PrinterName
            If PageSetupDialog1.ShowDialog = DialogResult.OK Then
                '余白は２５．４ミリ(254)単位で返される
                TopMargin = PageSetupDialog1.PageSettings.Margins.Top
                If System.Math.Round(TopMargin * (0.254), 0) < 10 Then
                    MsgBox("上マージンは１０mm以上です。", MsgBoxStyle.Exclamation)
                    TopMargin = 39
                    PageSetupDialog1.PageSettings.Margins.Top = TopMargin
                End If
                ' The bottom margin gets the same 10 mm floor and the same replacement value. Left
                ' and right margins are taken as they are, with no check.
                BottomMargin = PageSetupDialog1.PageSettings.Margins.Bottom
                If System.Math.Round(BottomMargin * (0.254), 0) < 10 Then
                    MsgBox("下マージンは１０mm以上です。", MsgBoxStyle.Exclamation)
                    BottomMargin = 39
                    PageSetupDialog1.PageSettings.Margins.Bottom = BottomMargin
                End If
                LeftMargin = PageSetupDialog1.PageSettings.Margins.Left
                RightMargin = PageSetupDialog1.PageSettings.Margins.Right
                PrtLandscape = PageSetupDialog1.PageSettings.Landscape
                ' PaperSize reports the sheet in portrait. In landscape, width and height are
                ' swapped so that PaperWidth is always the horizontal extent on the printed page.
                If PrtLandscape = False Then
                    PaperWidth = PageSetupDialog1.PageSettings.PaperSize.Width
                    PaperHeight = PageSetupDialog1.PageSettings.PaperSize.Height
                Else
                    PaperHeight = PageSetupDialog1.PageSettings.PaperSize.Width
                    PaperWidth = PageSetupDialog1.PageSettings.PaperSize.Height
                End If
                PrinterName = PageSetupDialog1.PrinterSettings.PrinterName

                '印刷可能域を計算する
                PrintWidth = PaperWidth - LeftMargin - RightMargin
                PrintHeight = PaperHeight - TopMargin - BottomMargin

                ' Settings are persisted only when both dialogs were confirmed.
                WriteIniFile()
            End If
        End If
        Timer1.Enabled = True
    End Sub

    Private Sub FilePrintTableMenu_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles FilePrintTableMenu.Click
        DoPrintTables()

        Timer1.Enabled = True
    End Sub

    '印刷 (テーブル)
    Private Sub DoPrintTables()
        ' Each view keeps its own orientation. It is loaded into PrtLandscape before printing, and
        ' the value PrintTables returns is stored back, so the next print of that view starts from
        ' it. All of them are saved by WriteIniFile at the end.
        Select Case DispStatus
            Case Account
                ' The four scrolling views check DispLines, the rows currently displayed. The
                ' other views check the record counts their tables are built from.
                If DispLines > 0 Then
                    PrtLandscape = AccountDirection
                    AccountDirection = PrintTables(DispStatus)
                Else
                    MsgBox("印刷データがありません。", MsgBoxStyle.Information)
                End If
            Case Deposit
                If DispLines > 0 Then
                    PrtLandscape = DepositDirection
                    DepositDirection = PrintTables(DispStatus)
                Else
                    MsgBox("印刷データがありません。", MsgBoxStyle.Information)
                End If
            Case Credit
                If DispLines > 0 Then
                    PrtLandscape = CreditDirection
                    CreditDirection = PrintTables(DispStatus)
                Else
                    MsgBox("印刷データがありません。", MsgBoxStyle.Information)
                End If
            Case Cash
                If DispLines > 0 Then
                    PrtLandscape = CashDirection
                    CashDirection = PrintTables(DispStatus)
                Else
                    MsgBox("印刷データがありません。", MsgBoxStyle.Information)
                End If
            Case DataTable
                ' The overall table is printed by PrintDataTable rather than PrintTables, and it
                ' needs at least one data record.
                If DataCounts > 0 Then
                    PrtLandscape = TableDirection
                    TableDirection = PrintDataTable()
                Else
                    MsgBox("印刷データがありません。", MsgBoxStyle.Information)
                End If
            Case Settlement
                If CodeCounts > 0 Then
                    PrtLandscape = SettleDirection
                    SettleDirection = PrintTables(DispStatus)
                Else
                    MsgBox("印刷データがありません。", MsgBoxStyle.Information)
                End If
            Case Assets
                ' Assets can be printed when either bank or card entries exist. The totals views
                ' check the Max counts, which cover all months rather than the current one.
                If (BankCounts > 0) Or (CardCounts > 0) Then
                    PrtLandscape = AssetDirection
                    AssetDirection = PrintTables(DispStatus)
                Else
                    MsgBox("印刷データがありません。", MsgBoxStyle.Information)
                End If
            Case TotalSettle
                If MaxCodeCounts > 0 Then
                    PrtLandscape = TotalSDirection
                    TotalSDirection = PrintTables(DispStatus)
                Else
                    MsgBox("印刷データがありません。", MsgBoxStyle.Information)
                End If
            Case TotalAssets
                If (MaxBankCounts > 0) Or (MaxCardCounts > 0) Then
                    PrtLandscape = TotalADirection
                    TotalADirection = PrintTables(DispStatus)
                Else
                    MsgBox("印刷データがありません。", MsgBoxStyle.Information)
                End If
            Case TotalBudgets
                If MaxCodeCounts > 0 Then
                    PrtLandscape = TotalBDirection
                    TotalBDirection = PrintTables(DispStatus)
                Else
                    MsgBox("印刷データがありません。", MsgBoxStyle.Information)
                End If
            Case TotalDiffer
                If MaxCodeCounts > 0 Then
                    PrtLandscape = TotalDDirection
                    TotalDDirection = PrintTables(DispStatus)
                Else
                    MsgBox("印刷データがありません。", MsgBoxStyle.Information)
                End If
        End Select

        ' Runs even when nothing was printed, in which case it rewrites the unchanged directions.
        WriteIniFile()
    End Sub

    Private Sub FilePrintItemMenu_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles FilePrintItemMenu.Click
        '科目明細を印刷
        Dim strCode As String
        Dim cnt1 As Integer
        Dim cnt2 As Integer
        Dim cnt3 As Integer
        Dim strName1 As String

        ' Printing goes ahead only if at least one code has a nonzero Account. The tables below
        ' still include every code, including those at zero.
        cnt1 = 0
        For cnt2 = 0 To CodeCounts - 1
            If Code(cnt2).Account > 0 Then
                cnt1 = cnt1 + 1
            End If
        Next
        If cnt1 = 0 Then
            MsgBox("印刷するデータがありません。", MsgBoxStyle.Information)
            ' The early exit must re-arm the refresh timer itself, because the common re-arm at
            ' the end is skipped.
            Timer1.Enabled = True
            Exit Sub
        End If

        If PrintCodeDialog.ShowDialog = System.Windows.Forms.DialogResult.OK Then
            PrintItemsCounts = CodeCounts
            TotalItemsLines = 0
            ' One print table per code, in the same order as the Code array, so
            ' PrintItemsTables(i) describes Code(i).
            ReDim PrintItemsTables(CodeCounts - 1)

            '科目名を抽出
            For cnt1 = 0 To CodeCounts - 1
                '科目名抽出
                cnt3 = 0
                ' First pass: count the book lines in group clItem whose code maps to this code's
                ' name, to size the detail arrays.
                strCode = Code(cnt1).Name
                For cnt2 = 0 To BookLines - 1
                    If BookTable(cnt2).Group = clItem Then
                        strName1 = GetCodeName(BookTable(cnt2).Code)
                        If strName1 = strCode Then cnt3 = cnt3 + 1
                    End If
                Next
                ' With no matching lines cnt3 is 0, and ReDim to −1 gives empty arrays, so Counts
                ' stays 0 and the code prints with no detail lines.
                ReDim PrintItemsTables(cnt1).Day(cnt3 - 1)
                ReDim PrintItemsTables(cnt1).Item(cnt3 - 1)
                ReDim PrintItemsTables(cnt1).Account(cnt3 - 1)
                ReDim PrintItemsTables(cnt1).InOut(cnt3 - 1)
                ReDim PrintItemsTables(cnt1).PayCode(cnt3 - 1)
                ReDim PrintItemsTables(cnt1).PayGrp(cnt3 - 1)
                ReDim PrintItemsTables(cnt1).Residual(cnt3 - 1)
                ReDim PrintItemsTables(cnt1).Comment(cnt3 - 1)
                PrintItemsTables(cnt1).Code = strCode
                PrintItemsTables(cnt1).Group = Code(cnt1).Group
                PrintItemsTables(cnt1).Budget = Code(cnt1).Budget
                PrintItemsTables(cnt1).InTotals = 0
                PrintItemsTables(cnt1).OutTotals = 0
                '書込み
                cnt3 = 0
                For cnt2 = 0 To BookLines - 1
                    If BookTable(cnt2).Group = clItem Then
                        strName1 = GetCodeName(BookTable(cnt2).Code)
                        If strName1 = strCode Then
                            PrintItemsTables(cnt1).Day(cnt3) = BookTable(cnt2).Day
                            PrintItemsTables(cnt1).Item(cnt3) = BookTable(cnt2).Item
                            PrintItemsTables(cnt1).Account(cnt3) = BookTable(cnt2).Account
                            PrintItemsTables(cnt1).InOut(cnt3) = BookTable(cnt2).InOut
                            PrintItemsTables(cnt1).PayCode(cnt3) = BookTable(cnt2).PayCode
                            PrintItemsTables(cnt1).PayGrp(cnt3) = BookTable(cnt2).PayGrp
                            PrintItemsTables(cnt1).Residual(cnt3) = BookTable(cnt2).Residual
                            PrintItemsTables(cnt1).Comment(cnt3) = BookTable(cnt2).Comment
                            If BookTable(cnt2).InOut = 1 Then
                                PrintItemsTables(cnt1).InTotals = PrintItemsTables(cnt1).InTotals + BookTable(cnt2).Account
                            Else
                                PrintItemsTables(cnt1).OutTotals = PrintItemsTables(cnt1).OutTotals + BookTable(cnt2).Account
                            End If
                            cnt3 = cnt3 + 1
                        End If
                    End If
                Next
                ' Counts equals the array length, since both passes apply the same test.
                PrintItemsTables(cnt1).Counts = cnt3
            Next
            TableName = "科目別出納帳"
            ' TableName is set first because it is the heading used for this print run.
            PrintCodeTables(DocumentCodeTable, CodeCounts)
        End If

        Timer1.Enabled = True
    End Sub

    Private Sub FilePrintBankMenu_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles FilePrintBankMenu.Click
        Dim strData As String
        Dim cnt1 As Integer
        Dim cnt2 As Integer
        Dim cnt3 As Integer

        ' A bank counts as printable only when its current balance differs from its initial
        ' balance. If none has moved, there is nothing to print.
        cnt1 = 0
        For cnt2 = 0 To BankCounts - 1
            If Bank(cnt2).InitialAccount <> Bank(cnt2).CurrentAccount Then
                cnt1 = cnt1 + 1
            End If
        Next
        If cnt1 = 0 Then
            MsgBox("印刷するデータがありません。", MsgBoxStyle.Information)
            Timer1.Enabled = True
            Exit Sub
        End If

        If PrintBankDialog.ShowDialog = System.Windows.Forms.DialogResult.OK Then
            PrintItemsCounts = BankCounts
            TotalItemsLines = 0
            ' Bank print tables reuse the same structure as the code ledger, one per bank in Bank
            ' array order.
            ReDim PrintItemsTables(BankCounts - 1)

            '口座名を抽出
            For cnt1 = 0 To BankCounts - 1
                '口座名抽出
                cnt3 = 0
                strData = Bank(cnt1).Name
                ' Note lines are matched only by the bank name their code resolves to, with no
                ' group filter, unlike the code ledger.
                For cnt2 = 0 To NoteLines - 1
                    If GetBankName(NoteTable(cnt2).Code) = strData Then cnt3 = cnt3 + 1
                Next
                ReDim PrintItemsTables(cnt1).Day(cnt3 - 1)
                ReDim PrintItemsTables(cnt1).Item(cnt3 - 1)
                ReDim PrintItemsTables(cnt1).Account(cnt3 - 1)
                ReDim PrintItemsTables(cnt1).InOut(cnt3 - 1)
                ReDim PrintItemsTables(cnt1).PayCode(cnt3 - 1)
                ReDim PrintItemsTables(cnt1).PayGrp(cnt3 - 1)
                ReDim PrintItemsTables(cnt1).Residual(cnt3 - 1)
                ReDim PrintItemsTables(cnt1).Comment(cnt3 - 1)
                PrintItemsTables(cnt1).Code = strData
                ' For banks, the Budget field carries the initial balance, the starting figure for
                ' that bank's ledger.
                PrintItemsTables(cnt1).Budget = Bank(cnt1).InitialAccount
                PrintItemsTables(cnt1).InTotals = 0
                PrintItemsTables(cnt1).OutTotals = 0
                '書込み
                cnt3 = 0
                For cnt2 = 0 To NoteLines - 1
                    If GetBankName(NoteTable(cnt2).Code) = strData Then
                        PrintItemsTables(cnt1).Day(cnt3) = NoteTable(cnt2).Day
                        PrintItemsTables(cnt1).Item(cnt3) = NoteTable(cnt2).Item
                        PrintItemsTables(cnt1).Account(cnt3) = NoteTable(cnt2).Account
                        PrintItemsTables(cnt1).InOut(cnt3) = NoteTable(cnt2).InOut
                        PrintItemsTables(cnt1).PayCode(cnt3) = NoteTable(cnt2).PayCode
                        PrintItemsTables(cnt1).PayGrp(cnt3) = NoteTable(cnt2).PayGrp
                        PrintItemsTables(cnt1).Residual(cnt3) = NoteTable(cnt2).Residual
                        PrintItemsTables(cnt1).Comment(cnt3) = NoteTable(cnt2).Comment
                        ' Totals follow the same rule as the code ledger: InOut = 1 is money in
                        ' and anything else is money out.
                        If NoteTable(cnt2).InOut = 1 Then
                            PrintItemsTables(cnt1).InTotals = PrintItemsTables(cnt1).InTotals + NoteTable(cnt2).Account
                        Else
                            PrintItemsTables(cnt1).OutTotals = PrintItemsTables(cnt1).OutTotals + NoteTable(cnt2).Account
                        End If
                        cnt3 = cnt3 + 1
                    End If
                Next
                PrintItemsTables(cnt1).Counts = cnt3
            Next
            TableName = "口座別出納帳"
            ' Printed under its own heading and document, with one section per bank.
            PrintCodeTables(DocumentBankTable, BankCounts)
        End If

        ' Re-arms the refresh timer after the dialog, whether the user printed or cancelled.
        Timer1.Enabled = True
    End Sub
#End Region

End Class
