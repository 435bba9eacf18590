' Runs once when the main form loads and prepares everything the later views, printing and charts
' read from the form's shared fields. It hides the working panels, takes the version numbers from
' the assembly, makes sure the settings folder exists, fills the era table and tax rate, and reads
' the settings before the calendar and printer setup. It then fills the per-table column widths
' and headings, sums the widths to size a font for the data panel, and turns the widths into pixel
' column edges. Last, it lays out the data panel, scroll bars and button column from the line
' height, creates drawing surfaces, and starts the timer.
Partial Public Class FormMain
    Inherits System.Windows.Forms.Form

    Private Sub FormMain_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim textWidth As Integer
        Dim p As String
        Dim msg As String
        Dim i As Integer
        Dim k As Double

        ' 初期化
        MyDir = "C:\" & My.Application.Info.Title
        ' The form's own size at load time is used as the screen size for every layout step below,
        ' so the data panel, graph area and logo all follow the form's starting size, not the
        ' monitor's.
        ScreenWidth = Me.Width
        ScreenHeight = Me.Height
        ' Every working panel starts hidden, so only the logo and version label show until other
        ' code makes the data views visible.
        MenuStrip1.Visible = False
        PanelButtons.Visible = False
        PanelTitle.Visible = False
        PanelData.Visible = False
        SelMonthPanel.Visible = False
        LabelTable.Visible = False
        ComboPanel.Visible = False

        ' このプロジェクトのバージョン取得
        p = My.Application.Info.Version.ToString
        MajorVersion = GetBefore(p, "."c)
        p = GetFollow(p, "."c)
        MinorVersion = GetBefore(p, "."c)
        p = GetFollow(p, "."c)
        EditionNo = GetBefore(p, "."c)
        p = GetFollow(p, "."c)
        RevisionNo = GetBefore(p, "."c)

        ' ログオウンドウは画面中央
        LogoPictureBox.Left = (ScreenWidth - LogoPictureBox.Width) / 2
        LogoPictureBox.Top = (ScreenHeight - LogoPictureBox.Height) / 2
        ' The version label sits 20 pixels above the logo's bottom edge so it overlaps the
        ' picture; its Left is set again further down once its text width is known.
        Label1.Top = LogoPictureBox.Top + LogoPictureBox.Height - 20
        Label1.Left = LogoPictureBox.Left

        ' The title bar shows only the major and minor numbers, e.g. "TitleV1.2"; the full
        ' four-part number goes into Label1 near the end of this method.
        Me.Text = My.Application.Info.Title & "V" & Format(MajorVersion) & "." & Format(MinorVersion)

        ' 初期設定フォルダーが無ければ作成する
        IniFileName = MyDir & "\" & My.Application.Info.Title & ".ini"
        ' The settings file path is built before the folder check, so the settings read below
        ' depends on this folder existing.
        Try
            If My.Computer.FileSystem.DirectoryExists(MyDir) = False Then
                My.Computer.FileSystem.CreateDirectory(MyDir)
            End If
        Catch ex As Exception
            ' Any failure to create the folder is shown to the user, and End then stops the whole
            ' application at once, so nothing below runs without a settings folder.
            MessageBox.Show(ex.Message, "フォルダー作成", MessageBoxButtons.OK, MessageBoxIcon.Hand)
            End
        End Try

        ' 元号設定
        YearCounts = 4                                      ' 元号数
        ' YearName and YearBegin are parallel arrays sized from YearCounts, so adding an era means
        ' raising YearCounts and filling the same index in both arrays.
        ReDim YearName(YearCounts - 1)
        ReDim YearBegin(YearCounts - 1)
        YearName(0) = "明治"
        YearBegin(0) = 1868                                 ' 明治元年から計算
        YearName(1) = "大正"
        YearBegin(1) = 1912                                 ' 大正元年から計算
        YearName(2) = "昭和"
        YearBegin(2) = 1926                                 ' 昭和元年から計算
        YearName(3) = "平成"
        YearBegin(3) = 1989                                 ' 平成元年から計算

        ' 税率
        TaxRate = 0.08                                      ' 消費税

        ' 初期設定の読み込み
        ReadIniFile()

        ' 暦メニュー設定
        If CalenderType = CalenderWestern Then ' 西暦
            ToolsCalenderWesternMenu.Checked = True
            ToolsCalenderJapaneseMenu.Checked = False
        Else                                                      ' 和暦
            ToolsCalenderWesternMenu.Checked = False
            ToolsCalenderJapaneseMenu.Checked = True
        End If

        ' プリンター初期設定
        PrinterInitialize()

        ' The menu check marks are set again after PrinterInitialize, so they match CalenderType
        ' as it stands after that call as well as after ReadIniFile.
        If CalenderType = CalenderWestern Then ' 西暦
            ToolsCalenderWesternMenu.Checked = True
            ToolsCalenderJapaneseMenu.Checked = False
        Else                                                      ' 和暦
            ToolsCalenderWesternMenu.Checked = False
            ToolsCalenderJapaneseMenu.Checked = True
        End If

        ' DataValid and DispReady start False, so nothing is treated as loaded or ready to draw
        ' until other code sets them.
        DataValid = False                                   ' データ無し
        DispReady = False                                   ' 表示準備未完成
        LabelTitle.Text = "家計簿"
        LabelTable.Text = "出納帳"
        ' The selected year, month and day start at today's date and act as the base for choosing
        ' which month to show.
        CurrentYear = DateTime.Now.Year                     ' 選択年基準年
        CurrentMonth = DateTime.Now.Month                   ' 選択月基準月
        CurrentDay = DateTime.Now.Day                       ' 選択日基準日

        ' 曜日
        DayOfWeek(0) = "日"
        ' The index matches .NET's DayOfWeek numbering, with Sunday at 0 (set just above) through
        ' Saturday at 6, so a date's DayOfWeek value can index this array directly.
        DayOfWeek(1) = "月"
        DayOfWeek(2) = "火"
        DayOfWeek(3) = "水"
        DayOfWeek(4) = "木"
        DayOfWeek(5) = "金"
        DayOfWeek(6) = "土"

        ' 出納帳
        aColSize(0) = 2
        ' Widths are counted in character cells, not pixels; they are summed into a per-table
        ' character count below and turned into pixel edges once the font size is known.
        aColSize(1) = 2
        aColSize(2) = 2
        aColSize(3) = 2
        aColSize(4) = 10
        aColSize(5) = 12
        aColSize(6) = 12
        aColSize(7) = 6
        aColSize(8) = 6
        aColSize(9) = 6
        aColSize(10) = 8
        ' The count must match the number of filled widths, because the summing and column-edge
        ' loops below run from 0 to count minus 1.
        aCols = 11
        ' The "p" arrays hold the print layout of the same table, with fewer columns than the
        ' screen layout, and get their own character total below.
        apColSize(0) = 2
        apColSize(1) = 2
        apColSize(2) = 10
        apColSize(3) = 12
        apColSize(4) = 12
        apColSize(5) = 6
        apColSize(6) = 6
        apColSize(7) = 6
        apColSize(8) = 9
        apCols = 9

        ' 預金出納帳
        bColSize(0) = 2
        bColSize(1) = 2
        bColSize(2) = 2
        bColSize(3) = 2
        bColSize(4) = 12
        bColSize(5) = 12
        bColSize(6) = 12
        bColSize(7) = 5
        bColSize(8) = 5
        bColSize(9) = 6
        bColSize(10) = 8
        ' The deposit ledger's screen widths add up to 68 characters, the same as the cash book
        ' above.
        bCols = 11
        bpColSize(0) = 2
        bpColSize(1) = 2
        bpColSize(2) = 12
        bpColSize(3) = 12
        bpColSize(4) = 12
        bpColSize(5) = 6
        bpColSize(6) = 6
        bpColSize(7) = 6
        bpColSize(8) = 8
        bpCols = 9

        ' カード出納帳
        cColSize(0) = 2
        cColSize(1) = 2
        cColSize(2) = 2
        cColSize(3) = 2
        cColSize(4) = 12
        cColSize(5) = 12
        cColSize(6) = 12
        cColSize(7) = 5
        cColSize(8) = 5
        cColSize(9) = 6
        cColSize(10) = 8
        cCols = 11
        cpColSize(0) = 2
        cpColSize(1) = 2
        cpColSize(2) = 12
        cpColSize(3) = 12
        cpColSize(4) = 12
        cpColSize(5) = 6
        cpColSize(6) = 6
        cpColSize(7) = 6
        cpColSize(8) = 8
        cpCols = 9

        ' 決済/資産集計
        stColSize(0) = 14
        stColSize(1) = 6
        stColSize(2) = 6
        stColSize(3) = 6
        ' The settlement/assets table has four columns whose widths add up to 32, well under the
        ' ledgers' 68, so it never sets the line width.
        stCols = 4
        stpColSize(0) = 14
        stpColSize(1) = 6
        stpColSize(2) = 6
        stpColSize(3) = 6
        stCols = 4

        ' 現金出納帳
        csColSize(0) = 2
        csColSize(1) = 2
        csColSize(2) = 2
        csColSize(3) = 2
        csColSize(4) = 16
        csColSize(5) = 16
        csColSize(6) = 6
        csColSize(7) = 6
        csColSize(8) = 8
        csColSize(9) = 8
        ' This cash-ledger layout has ten columns adding up to 68 characters, so it too fits the
        ' same line width as the other ledgers.
        csCols = 10
        cspColSize(0) = 2
        cspColSize(1) = 2
        cspColSize(2) = 15
        cspColSize(3) = 15
        cspColSize(4) = 7
        cspColSize(5) = 7
        cspColSize(6) = 8
        cspColSize(7) = 9
        cspCols = 8

        ' 検索
        yColSize(0) = 11.5
        ' Fractional widths are allowed; the summary layout is 11.5 + 12 × 5.1 + 6 = 78.7
        ' characters, wider than the ledgers, and sizes its own font below.
        yColSize(1) = 5.1
        yColSize(2) = 5.1
        yColSize(3) = 5.1
        yColSize(4) = 5.1
        yColSize(5) = 5.1
        yColSize(6) = 5.1
        yColSize(7) = 5.1
        yColSize(8) = 5.1
        yColSize(9) = 5.1
        yColSize(10) = 5.1
        yColSize(11) = 5.1
        yColSize(12) = 5.1
        ' The last column holds the yearly total and is slightly wider than the twelve month
        ' columns.
        yColSize(13) = 6
        yCols = 14
        ypColSize(0) = 12
        ypColSize(1) = 5.5
        ypColSize(2) = 5.5
        ypColSize(3) = 5.5
        ypColSize(4) = 5.5
        ypColSize(5) = 5.5
        ypColSize(6) = 5.5
        ypColSize(7) = 5.5
        ypColSize(8) = 5.5
        ypColSize(9) = 5.5
        ypColSize(10) = 5.5
        ypColSize(11) = 5.5
        ypColSize(12) = 5.5
        ypColSize(13) = 7
        ypCols = 14

        ' 資産検索
        ysColSize(0) = 12
        ysColSize(1) = 5.5
        ysColSize(2) = 5.5
        ysColSize(3) = 5.5
        ysColSize(4) = 5.5
        ysColSize(5) = 5.5
        ysColSize(6) = 5.5
        ysColSize(7) = 5.5
        ysColSize(8) = 5.5
        ysColSize(9) = 5.5
        ysColSize(10) = 5.5
        ysColSize(11) = 5.5
        ysColSize(12) = 5.5
        ysCols = 13
        ' The asset print widths add up to 13.5 + 12 × 6 = 85.5 characters.
        yspColSize(0) = 13.5
        yspColSize(1) = 6.0
        yspColSize(2) = 6.0
        yspColSize(3) = 6.0
        yspColSize(4) = 6.0
        yspColSize(5) = 6.0
        yspColSize(6) = 6.0
        yspColSize(7) = 6.0
        yspColSize(8) = 6.0
        yspColSize(9) = 6.0
        yspColSize(10) = 6.0
        yspColSize(11) = 6.0
        yspColSize(12) = 6.0
        yspCols = 13

        ' 科目集計
        tColSize(0) = 2
        tColSize(1) = 2
        tColSize(2) = 12
        tColSize(3) = 12
        tColSize(4) = 7
        tColSize(5) = 7
        tColSize(6) = 8
        tColSize(7) = 9
        tCols = 8

        ' 科目/予算
        bgColSize(0) = 2
        bgColSize(1) = 2
        bgColSize(2) = 14
        bgColSize(3) = 3
        bgColSize(4) = 10

        ' 口座リスト
        bkColSize(0) = 2
        bkColSize(1) = 2
        bkColSize(2) = 13
        bkColSize(3) = 7
        bkColSize(4) = 7

        ' カードリスト
        cdColSize(0) = 2
        cdColSize(1) = 2
        cdColSize(2) = 13
        cdColSize(3) = 13
        cdColSize(4) = 7
        cdColSize(5) = 7

        ' 日次仕訳帳
        dtColSize(0) = 18
        dtColSize(1) = 12
        dtColSize(2) = 6
        dtColSize(3) = 18
        dtColSize(4) = 10

        ' 仕訳
        dColSize(0) = 2.5
        ' The journal entry layout adds up to 2.5 + 2 + 2 + 12 + 11 + 6 + 12 + 9 = 56.5
        ' characters.
        dColSize(1) = 2
        dColSize(2) = 2
        dColSize(3) = 12
        dColSize(4) = 11
        dColSize(5) = 6
        dColSize(6) = 12
        dColSize(7) = 9
        dCols = 8

        ' 検索/仕訳帳
        ddColSize(0) = 3
        ddColSize(1) = 3
        ddColSize(2) = 2
        ddColSize(3) = 2
        ddColSize(4) = 14
        ddColSize(5) = 12
        ddColSize(6) = 8
        ddColSize(7) = 14
        ddColSize(8) = 10
        ddCols = 9

        ' 出納帳
        aColTitle(0) = ""
        ' Each heading is meant for the column of the same index in the matching width array;
        ' full-width spaces pad the headings so they spread across wide columns.
        aColTitle(1) = "伝"
        aColTitle(2) = "日"
        aColTitle(3) = "曜"
        aColTitle(4) = "科　　　　　目"
        aColTitle(5) = "品　　　　　名"
        aColTitle(6) = "受取・支払方法"
        ' Leading spaces in the amount headings push them right, toward where the numbers appear.
        aColTitle(7) = " 収　　入"
        aColTitle(8) = " 支　　出"
        aColTitle(9) = "残　　　高 "
        aColTitle(10) = "備　　　考"

        ' 預金出納帳
        bColTitle(0) = ""
        bColTitle(1) = "伝"
        bColTitle(2) = "日"
        bColTitle(3) = "曜"
        bColTitle(4) = "口　　座　　名"
        bColTitle(5) = "科　　　　　目"
        bColTitle(6) = "品　　　　　名"
        bColTitle(7) = "預　　入"
        bColTitle(8) = "引　　出"
        bColTitle(9) = "残　　　高 "
        bColTitle(10) = "備　　　考"

        ' カード出納帳
        cColTitle(0) = ""
        cColTitle(1) = "伝"
        cColTitle(2) = "日"
        cColTitle(3) = "曜"
        cColTitle(4) = "カ ー ド 名"
        cColTitle(5) = "科　　　　　目"
        cColTitle(6) = "品　　　　　名"
        cColTitle(7) = "精　　算"
        cColTitle(8) = "支　　払"
        cColTitle(9) = "残　　高 "
        cColTitle(10) = "備　　　考"

        ' 現金出納帳
        csColTitle(0) = ""
        csColTitle(1) = "伝"
        csColTitle(2) = "日"
        csColTitle(3) = "曜"
        csColTitle(4) = "科　　　　　　　目"
        csColTitle(5) = "品　　　　　　　名"
        csColTitle(6) = " 収　　入"
        csColTitle(7) = " 支　　出"
        csColTitle(8) = "残　　　　高 "
        csColTitle(9) = "備　　　考"

        ' 集計
        yColTitle(0) = "科　　　　　　　目"
        ' Month headings are padded to the same length so that " 10 月" lines up with "  1 月" in
        ' the narrow month columns.
        yColTitle(1) = "  1 月"
        yColTitle(2) = "  2 月"
        yColTitle(3) = "  3 月"
        yColTitle(4) = "  4 月"
        yColTitle(5) = "  5 月"
        yColTitle(6) = "  6 月"
        yColTitle(7) = "  7 月"
        yColTitle(8) = "  8 月"
        yColTitle(9) = "  9 月"
        yColTitle(10) = " 10 月"
        yColTitle(11) = " 11 月"
        yColTitle(12) = " 12 月"
        yColTitle(13) = " 合  計"

        ' 資産集計
        ysColTitle(0) = "口　座　/　カード"
        ysColTitle(1) = "  1 月"
        ysColTitle(2) = "  2 月"
        ysColTitle(3) = "  3 月"
        ysColTitle(4) = "  4 月"
        ysColTitle(5) = "  5 月"
        ysColTitle(6) = "  6 月"
        ysColTitle(7) = "  7 月"
        ysColTitle(8) = "  8 月"
        ysColTitle(9) = "  9 月"
        ysColTitle(10) = " 10 月"
        ysColTitle(11) = " 11 月"
        ysColTitle(12) = " 12 月"

        ' 収入予実
        inColTitle(0) = " 科　　　　　　　目"
        ' These headings have four entries, which matches the four-column settlement layout.
        inColTitle(1) = " 月初予算"
        inColTitle(2) = " 収入合計"
        inColTitle(3) = " 予実差額"

        ' 支出予実
        outColTitle(0) = " 科　　　　　　　目"
        outColTitle(1) = " 月初予算"
        outColTitle(2) = " 支出合計"
        outColTitle(3) = " 科目残高"

        ' 決済/資産集計
        stColTitle(0) = " 項　　　　　　　目"
        stColTitle(1) = " 月初資産"
        stColTitle(2) = " 当月増減"
        stColTitle(3) = " 資産合計"

        ' 負債集計
        dbColTitle(0) = " 項　　　　　　　目"
        dbColTitle(1) = " 月初負債"
        dbColTitle(2) = " 当月返済"
        dbColTitle(3) = " 負債合計"

        ' 科目集計仕訳
        atColTitle(0) = "日"
        atColTitle(1) = "曜"
        atColTitle(2) = " 品　　　　名"
        atColTitle(3) = " 受取/支払方法"
        atColTitle(4) = " 収　　入"
        atColTitle(5) = " 支　　出"
        atColTitle(6) = " 残　　高"
        atColTitle(7) = " 備　　考"

        ' 口座科目集計仕訳
        btColTitle(0) = "日"
        btColTitle(1) = "曜"
        btColTitle(2) = " 科　　　　目"
        btColTitle(3) = " 品　　　　名"
        btColTitle(4) = " 預　　金"
        btColTitle(5) = " 支　　払"
        btColTitle(6) = " 残　　高"
        btColTitle(7) = " 備　　考"

        ' カード科目集計仕訳
        ctColTitle(0) = "日"
        ctColTitle(1) = "曜"
        ctColTitle(2) = " 科　　　　目"
        ctColTitle(3) = " 品　　　　名"
        ctColTitle(4) = " 清　　算"
        ctColTitle(5) = " 支　　払"
        ctColTitle(6) = " 残　　高"
        ctColTitle(7) = " 備　　考"

        ' 科目/予算
        bgColTitle(0) = ""
        bgColTitle(1) = "ＩＤ"
        bgColTitle(2) = "   科 目 名 称"
        bgColTitle(3) = " 収支"
        bgColTitle(4) = "   予 算 金 額"

        ' 口座リスト
        bkColTitle(0) = ""
        bkColTitle(1) = "ＩＤ"
        bkColTitle(2) = "   口 座 名 称"
        bkColTitle(3) = "   月 初 残 高"
        bkColTitle(4) = "   口 座 残 高"

        ' カードリスト
        cdColTitle(0) = ""
        cdColTitle(1) = "ＩＤ"
        cdColTitle(2) = "   カード 名 称"
        cdColTitle(3) = "   口 座 名 称"
        cdColTitle(4) = "  月 初 残 高"
        cdColTitle(5) = "  カード 残 高"

        ' 日次仕訳帳
        dtColTitle(0) = "借　　　　　方"
        dtColTitle(1) = "品　　　　　名"
        dtColTitle(2) = "金　　額"
        dtColTitle(3) = "貸　　　　　方"
        dtColTitle(4) = "備　　　　　考"

        ' 仕訳
        dColTitle(0) = ""
        dColTitle(1) = "番号"
        dColTitle(2) = "日"
        dColTitle(3) = "曜"
        dColTitle(4) = "借　　　　　　　方"
        dColTitle(5) = "品　　　　　　名"
        dColTitle(6) = "金　　額"
        dColTitle(7) = "貸　　　　　　　方"
        dColTitle(8) = "備　　　　考"

        ' 出納帳仕訳
        aChars = 0
        ' Each table's character total is the plain sum of its widths; the cash book gives
        ' 2+2+2+2+10+12+12+6+6+6+8 = 68.
        For i = 0 To aCols - 1
            aChars = aChars + aColSize(i)
        Next i
        ' CharsInLine starts at the cash book's total and is raised to any larger total that
        ' follows, so it ends up as the widest of the ledger layouts compared here.
        CharsInLine = aChars

        ' 預金出納帳仕訳
        bChars = 0
        For i = 0 To bCols - 1
            bChars = bChars + bColSize(i)
        Next i
        ' The deposit ledger also totals 68, so with the current widths this branch leaves
        ' CharsInLine unchanged.
        If bChars > CharsInLine Then
            CharsInLine = bChars
        End If

        ' カード出納帳仕訳
        cChars = 0
        For i = 0 To cCols - 1
            cChars = cChars + cColSize(i)
        Next i
        If cChars > CharsInLine Then
            CharsInLine = cChars
        End If

        ' 現金出納帳仕訳
        csChars = 0
        For i = 0 To csCols - 1
            csChars = csChars + csColSize(i)
        Next i
        If csChars > CharsInLine Then
            CharsInLine = csChars
        End If

        ' 決済/資産集計
        stChars = 0
        For i = 0 To stCols - 1
            stChars = stChars + stColSize(i)
        Next i
        If stChars > CharsInLine Then
            CharsInLine = stChars
        End If

        ' 集計
        yChars = 0
        ' yChars here is 78.7; it is summed again further down with the same loop and the same
        ' result.
        For i = 0 To yCols - 1
            yChars = yChars + yColSize(i)
        Next i
        If ysChars > CharsInLine Then
            CharsInLine = ysChars
        End If

        ' 資産集計
        ysChars = 0                                         ' 資産集計
        ' This running total is set back to 0 and summed again in the print section below.
        For i = 0 To ysCols - 1
            ysChars = ysChars + ysColSize(i)
        Next

        ' 仕訳印刷欄
        apChars = 0
        ' The print totals are worked out here but not compared with CharsInLine, so they do not
        ' affect the screen font size; the cash book print layout totals 65.
        For i = 0 To apCols - 1
            apChars = apChars + apColSize(i)
        Next i

        ' 預金出納帳印刷
        bpChars = 0
        For i = 0 To bpCols - 1
            bpChars = bpChars + bpColSize(i)
        Next i

        ' カード出納帳印刷
        cpChars = 0
        For i = 0 To cpCols - 1
            cpChars = cpChars + cpColSize(i)
        Next i

        ' 現金出納帳印刷
        cspChars = 0
        For i = 0 To cspCols - 1
            cspChars = cspChars + cspColSize(i)
        Next i

        ' 科目集計
        tChars = 0
        For i = 0 To tCols - 1
            tChars = tChars + tColSize(i)
        Next i

        ' 集計 印刷
        yChars = 0
        ' The summary totals end as yChars = 78.7 and, below, ysChars = 78; the separate summary
        ' and asset font sizes are computed from these two values.
        For i = 0 To yCols - 1
            yChars = yChars + yColSize(i)
        Next i

        ' 集計 印刷(縦)
        ypChars = 0
        ' The portrait print total is 12 + 12 × 5.5 + 7 = 85 characters.
        For i = 0 To yCols - 1
            ypChars = ypChars + ypColSize(i)
        Next i

        ' 資産集計 印刷
        ysChars = 0
        For i = 0 To ysCols - 1
            ysChars = ysChars + ysColSize(i)
        Next i

        ' 収支予実/月度
        yspChars = 0
        ' The loop count comes from ysCols (13), which is also how many entries yspColSize has.
        For i = 0 To ysCols - 1
            yspChars = yspChars + yspColSize(i)
        Next i

        ' 仕訳印刷
        dChars = 0
        For i = 0 To dCols - 1
            dChars = dChars + dColSize(i)
        Next i

        ' 検索/仕訳帳印刷
        ddChars = 0
        For i = 0 To ddCols - 1
            ddChars = ddChars + ddColSize(i)
        Next

        ' 標準の表示フォント
        myFont = New System.Drawing.Font("ＭＳ 明朝", 11.25)
        ' The height of an 11.25-point MS Mincho font, in pixels, serves as the base character
        ' width for the size calculation below.
        FontWidth = myFont.Height

        ' 必要な文字数（1 行にはCharsInLine 文字）が 画面に収まる文字サイズを設定
        ' （タイトル行の幅にも収める）
        PanelData.Width = ScreenWidth - PanelButtons.Width - VScrollBar1.Width - 25
        ' The data panel takes the width left after the button column, the scroll bar and a
        ' 25-pixel margin, and the height left below the table label minus 50.
        PanelData.Height = Me.Height - LabelTable.Top - LabelTable.Height - 50
        ' The font size scales the 10-point case to the free width: with a 1500-pixel panel, a
        ' 17-pixel scroll bar, FontWidth 15 and 68 characters, 1483 × 10 / 1020 = 14.54, rounded
        ' to 14.5.
        myFontSize = Math.Round((PanelData.Width - VScrollBar1.Width) * 10 / (FontWidth * CharsInLine), 1)   ' 表示を0.1刻みにする
        ' Narrow panels are held at 10 points: a 1000-pixel panel gives 983 × 10 / 1020 = 9.64,
        ' rounded to 9.6, which becomes 10, so a row may then be wider than the panel.
        If myFontSize < 10 Then myFontSize = 10
        myFont = New System.Drawing.Font("ＭＳ 明朝", myFontSize)

        ' The summary and asset views get their own sizes from a fixed 15-pixel base, not rounded
        ' or clamped; for a 1200-pixel panel, 1170 × 10 / (15 × 78.7) ≈ 9.91.
        SettleFontSize = (PanelData.Width - 30) * 10 / (15 * yChars)
        AssetsFontSize = (PanelData.Width - 30) * 10 / (15 * ysChars)

        ' 出納帳
        aColPos(0) = 0
        ' Column edges are running sums, so the array needs count + 1 entries: entry 0 is the left
        ' edge, entry i is where column i begins, and the last entry is the row's right edge.
        For i = 1 To aCols
            aColPos(i) = aColPos(i - 1) + PixelCount(myFontSize, aColSize(i - 1))
        Next i

        ' 預金出納帳
        bColPos(0) = 0
        For i = 1 To bCols
            bColPos(i) = bColPos(i - 1) + PixelCount(myFontSize, bColSize(i - 1))
        Next i

        ' カード出納帳
        cColPos(0) = 0
        For i = 1 To cCols
            cColPos(i) = cColPos(i - 1) + PixelCount(myFontSize, cColSize(i - 1))
        Next i

        ' 現金出納帳
        csColPos(0) = 0
        For i = 1 To csCols
            csColPos(i) = csColPos(i - 1) + PixelCount(myFontSize, csColSize(i - 1))
        Next i

        ' 決済/資産集計
        stColPos(0) = 0
        For i = 1 To stCols
            stColPos(i) = stColPos(i - 1) + PixelCount(myFontSize, stColSize(i - 1))
        Next i

        ' 科目/予算
        bgColPos(0) = 0
        For i = 1 To bgCols
            bgColPos(i) = bgColPos(i - 1) + PixelCount(myFontSize, bgColSize(i - 1))
        Next i

        ' 口座リスト
        bkColPos(0) = 0
        For i = 1 To bkCols
            bkColPos(i) = bkColPos(i - 1) + PixelCount(myFontSize, bkColSize(i - 1))
        Next i

        ' カードリスト
        cdColPos(0) = 0
        For i = 1 To cdCols
            cdColPos(i) = cdColPos(i - 1) + PixelCount(myFontSize, cdColSize(i - 1))
        Next i

        ' 日次仕訳帳
        dtColPos(0) = 0
        For i = 1 To dtCols
            dtColPos(i) = dtColPos(i - 1) + PixelCount(myFontSize, dtColSize(i - 1))
        Next i

        ' 集計
        yColPos(0) = 0
        ' The summary edges use SettleFontSize instead of the main font size, so they line up only
        ' with text drawn at that size.
        For i = 1 To yCols
            yColPos(i) = yColPos(i - 1) + PixelCount(SettleFontSize, yColSize(i - 1))
        Next i

        ' 資産集計
        ysColPos(0) = 0
        ' The asset summary edges likewise use AssetsFontSize.
        For i = 1 To ysCols
            ysColPos(i) = ysColPos(i - 1) + PixelCount(AssetsFontSize, ysColSize(i - 1))
        Next i
        ' 仕訳
        ddColPos(0) = 0
        ' The search/journal layout reuses the main font size, like the ledger tables.
        For i = 1 To ddCols
            ddColPos(i) = ddColPos(i - 1) + PixelCount(myFontSize, ddColSize(i - 1))
        Next i

        ' 印刷用フォント
        PrtFont = myFont

        ' アプリケーションパレット
        Palletes = 36
        ' The palette has exactly 36 entries, indexed 0 to 35, so any code choosing a colour by
        ' index must stay below Palletes.
        ReDim Pallete(Palletes - 1)
        Pallete(0) = Color.FromArgb(64, 0, 0)
        Pallete(1) = Color.FromArgb(93, 128, 93)
        Pallete(2) = Color.FromArgb(180, 64, 255)
        Pallete(3) = Color.FromArgb(255, 0, 0)            ' Red
        Pallete(4) = Color.FromArgb(176, 153, 153)        ' Dark pink
        Pallete(5) = Color.FromArgb(255, 128, 128)        ' Middle pink
        Pallete(6) = Color.FromArgb(255, 174, 174)        ' Light pink
        Pallete(7) = Color.FromArgb(191, 0, 0)
        Pallete(8) = Color.FromArgb(255, 162, 255)        ' Middle purple
        Pallete(9) = Color.FromArgb(138, 0, 0)            ' Dark red
        Pallete(10) = Color.FromArgb(140, 80, 80)         ' Gray red
        Pallete(11) = Color.FromArgb(255, 175, 0)
        Pallete(12) = Color.FromArgb(190, 125, 125)
        Pallete(13) = Color.FromArgb(57, 57, 166)
        Pallete(14) = Color.FromArgb(180, 180, 0)
        Pallete(15) = Color.FromArgb(0, 0, 122)
        Pallete(16) = Color.FromArgb(120, 124, 0)
        Pallete(17) = Color.FromArgb(68, 142, 142)
        Pallete(18) = Color.FromArgb(161, 164, 70)
        Pallete(19) = Color.FromArgb(0, 255, 0)           ' Green
        Pallete(20) = Color.FromArgb(128, 83, 128)
        Pallete(21) = Color.FromArgb(0, 128, 0)           ' Dark green
        Pallete(22) = Color.FromArgb(136, 61, 61)
        Pallete(23) = Color.FromArgb(0, 64, 0)
        Pallete(24) = Color.FromArgb(148, 0, 148)
        Pallete(25) = Color.FromArgb(0, 100, 0)
        Pallete(26) = Color.FromArgb(120, 154, 100)
        Pallete(27) = Color.FromArgb(128, 0, 64)
        Pallete(28) = Color.FromArgb(0, 255, 255)         ' Cyan
        Pallete(29) = Color.FromArgb(255, 0, 255)         ' Magenta
        Pallete(30) = Color.FromArgb(128, 175, 175)
        Pallete(31) = Color.FromArgb(0, 140, 128)
        Pallete(32) = Color.FromArgb(64, 128, 196)
        Pallete(33) = Color.FromArgb(0, 0, 255)
        Pallete(34) = Color.FromArgb(128, 128, 255)       ' Middle blue
        Pallete(35) = Color.FromArgb(0, 0, 176)           ' Purple blue

        PanelDataWidth = PanelData.Width
        PanelDataHeight = PanelData.Height
        ' A line is 1.8 character units tall at the chosen font size; every vertical size below
        ' comes from this value.
        LineHeight = PixelCount(myFontSize, 1.8)            ' 先に縦行数決定必要
        ' Two lines are kept back from what fits: 600 pixels at a 25-pixel line gives Int(24) − 2
        ' = 22 data lines.
        LinesInPage = Int(PanelDataHeight / LineHeight) - 2
        ' The panel is then shrunk to a whole number of lines: one title line plus the data lines,
        ' plus 12 pixels; the 22-line case gives 23 × 25 + 12 = 587.
        PanelDataHeight = (LinesInPage + 1) * LineHeight + 12

        PanelData.Height = PanelDataHeight

        ' The title strip takes the panel width minus the scroll bar, with one spare pixel, and is
        ' exactly one line high at the top.
        TitleBox1.Width = PanelDataWidth - VScrollBar1.Width - 1
        TitleBox1.Height = LineHeight
        TitleBox1.Top = 0
        TitleBox1.Left = 0

        ' The drawing area sits right under the title strip and holds exactly LinesInPage lines,
        ' so scrolling moves by whole rows.
        PictureBox1.Width = TitleBox1.Width
        PictureBox1.Height = LinesInPage * LineHeight
        PictureBox1.Top = TitleBox1.Top + TitleBox1.Height
        PictureBox1.Left = 0

        VScrollBar1.Height = PictureBox1.Height
        VScrollBar1.Top = PictureBox1.Top
        ' The scroll bar is placed against the drawing area's right edge and matches its height,
        ' not the title strip's.
        VScrollBar1.Left = PictureBox1.Left + PictureBox1.Width

        TitleBox2.Width = PanelDataWidth - VScrollBar1.Width - 1
        TitleBox2.Height = LineHeight
        TitleBox2.Top = 0
        TitleBox2.Left = 0

        ' The second title strip, picture box and scroll bar take the same sizes and positions as
        ' the first set, computed from TitleBox1 and PictureBox1.
        PictureBox2.Width = TitleBox1.Width
        PictureBox2.Height = LinesInPage * LineHeight
        PictureBox2.Top = TitleBox1.Top + TitleBox1.Height
        PictureBox2.Left = 0

        VScrollBar2.Height = PictureBox2.Height
        VScrollBar2.Top = PictureBox2.Top
        VScrollBar2.Left = PictureBox2.Left + PictureBox1.Width
        ' The month picker is pinned 20 pixels in from the right edge of the form.
        SelMonthPanel.Left = ScreenWidth - SelMonthPanel.Width - 20

        ' ボタンサイズ設定
        ' すべてのボタンの左端を合わせる
        ButtonCSV.Left = ButtonOpen.Left
        ' All buttons share ButtonOpen's left edge, so moving ButtonOpen in the designer moves the
        ' whole column.
        ButtonAccount.Left = ButtonOpen.Left
        ButtonBank.Left = ButtonOpen.Left
        ButtonCard.Left = ButtonOpen.Left
        ButtonSettle.Left = ButtonOpen.Left
        ButtonAssets.Left = ButtonOpen.Left
        ButtonCash.Left = ButtonOpen.Left
        ButtonSettleTotal.Left = ButtonOpen.Left
        ButtonAssetsTotal.Left = ButtonOpen.Left
        ButtonDailyTable.Left = ButtonOpen.Left
        ButtonBudgetTable.Left = ButtonOpen.Left
        ButtonDifferTable.Left = ButtonOpen.Left
        ButtonPrint.Left = ButtonOpen.Left
        ButtonBudget.Left = ButtonOpen.Left
        ButtonDeposit.Left = ButtonOpen.Left
        ButtonCredit.Left = ButtonOpen.Left
        ButtonItems.Left = ButtonOpen.Left
        ButtonCarryMonth.Left = ButtonOpen.Left
        ButtonCarryYear.Left = ButtonOpen.Left
        ButtonRedraw.Left = ButtonOpen.Left
        ButtonExit.Left = ButtonOpen.Left
        ' すべてのボタンの縦サイズを調整
        ' 全部のボタンを表示するために縦スクロール不要にしたい
        k = (PanelDataHeight - 48 - 48) / 26
        ' The height is what is left after 96 pixels of margin, split into 26 parts to cover the
        ' 22 buttons and their gaps, and capped at 32; a 587-pixel panel gives 491 / 26 ≈ 18.9.
        If k > 32 Then k = 32
        ' Control heights are integers, so the fractional k is rounded when assigned; 18.9 becomes
        ' 19.
        ButtonOpen.Height = k
        ButtonCSV.Height = k
        ButtonAccount.Height = k
        ButtonBank.Height = k
        ButtonCard.Height = k
        ButtonSettle.Height = k
        ButtonAssets.Height = k
        ButtonCash.Height = k
        ButtonSettleTotal.Height = k
        ButtonAssetsTotal.Height = k
        ButtonDailyTable.Height = k
        ButtonBudgetTable.Height = k
        ButtonDifferTable.Height = k
        ButtonPrint.Height = k
        ButtonBudget.Height = k
        ButtonDeposit.Height = k
        ButtonCredit.Height = k
        ButtonItems.Height = k
        ButtonCarryMonth.Height = k
        ButtonCarryYear.Height = k
        ButtonRedraw.Height = k
        ButtonExit.Height = k

        ' Each button below sits 4 pixels under the one above it, so changing one height or gap
        ' shifts every button after it.
        ButtonOpen.Top = 0

        ButtonCSV.Top = ButtonOpen.Top + ButtonOpen.Height + 4
        ' The four divider lines split the buttons into groups; each runs from x 10 to 150 and
        ' sits 4 pixels below the last button of its group, with the next button 4 pixels lower.
        LineShape1.X1 = 10
        LineShape1.X2 = 150
        LineShape1.Y1 = ButtonCSV.Top + ButtonCSV.Height + 4
        LineShape1.Y2 = LineShape1.Y1
        ' This button's position follows the divider line's Y, not the button above, so the
        ' divider sits inside the gap.
        ButtonAccount.Top = LineShape1.Y1 + 4
        ButtonBank.Top = ButtonAccount.Top + ButtonAccount.Height + 4
        ButtonCard.Top = ButtonBank.Top + ButtonBank.Height + 4
        ButtonSettle.Top = ButtonCard.Top + ButtonCard.Height + 4
        ButtonAssets.Top = ButtonSettle.Top + ButtonSettle.Height + 4
        ButtonCash.Top = ButtonAssets.Top + ButtonAssets.Height + 4
        ButtonSettleTotal.Top = ButtonCash.Top + ButtonCash.Height + 4
        ButtonAssetsTotal.Top = ButtonSettleTotal.Top + ButtonSettleTotal.Height + 4
        ButtonDailyTable.Top = ButtonAssetsTotal.Top + ButtonAssetsTotal.Height + 4
        ButtonBudgetTable.Top = ButtonDailyTable.Top + ButtonDailyTable.Height + 4
        ButtonDifferTable.Top = ButtonBudgetTable.Top + ButtonBudgetTable.Height + 4
        ButtonPrint.Top = ButtonDifferTable.Top + ButtonDifferTable.Height + 4
        LineShape2.X1 = 10
        LineShape2.X2 = 150
        LineShape2.Y1 = ButtonPrint.Top + ButtonPrint.Height + 4
        LineShape2.Y2 = LineShape2.Y1
        ButtonBudget.Top = LineShape2.Y1 + 4
        ButtonDeposit.Top = ButtonBudget.Top + ButtonBudget.Height + 4
        ButtonCredit.Top = ButtonDeposit.Top + ButtonDeposit.Height + 4
        ButtonItems.Top = ButtonCredit.Top + ButtonCredit.Height + 4
        LineShape3.X1 = 10
        LineShape3.X2 = 150
        LineShape3.Y1 = ButtonItems.Top + ButtonItems.Height + 4
        LineShape3.Y2 = LineShape3.Y1
        ButtonCarryMonth.Top = LineShape3.Y1 + 4
        ButtonCarryYear.Top = ButtonCarryMonth.Top + ButtonCarryMonth.Height + 4
        LineShape4.X1 = 10
        LineShape4.X2 = 150
        LineShape4.Y1 = ButtonCarryYear.Top + ButtonCarryYear.Height + 4
        LineShape4.Y2 = LineShape4.Y1
        ButtonRedraw.Top = LineShape4.Y1 + 4
        ButtonExit.Top = ButtonRedraw.Top + ButtonRedraw.Height + 4
        ' The panel ends 4 pixels below the Exit button, so its height follows the computed button
        ' height and always holds the whole stack.
        PanelButtons.Height = ButtonExit.Top + ButtonExit.Height + 4            ' 最後に一定数加算

        msg = "Version V" & Format(MajorVersion) & "." & Format(MinorVersion) & "." _
            & Format(EditionNo, "0000") & "." & Format(RevisionNo)
        Label1.Text = msg
        ' The label width is estimated as half the message length in character units at size 9,
        ' counting a character as half a unit.
        textWidth = PixelCount(9, Len(msg) / 2)
        ' Subtracting that width from the logo's right edge right-aligns the version text under
        ' the logo.
        Label1.Left = LogoPictureBox.Left + LogoPictureBox.Width - textWidth

        ' グラフ表示用
        GraphPictureBoxWidth = ScreenWidth - 20
        ' The graph area leaves a 20-pixel side margin and 110 pixels of vertical space below the
        ' form's starting size.
        GraphPictureBoxHeight = ScreenHeight - 110

        ' 科目(表/月)
        AccountCombo = 0                    ' 科目コンボ選択番号
        ' The combo selections all start at index 0, the first entry.
        BankCombo = 0                       ' 口座コンボ選択番号
        CardCombo = 0                       ' カードコンボ選択番号
        CashCombo = 0                       ' 現金コンボ選択番号
        ' A top index of −1 means no list or data row has been chosen as the first shown row yet.
        AccountTop = -1                     ' 科目目録先頭
        BankTop = -1                        ' 口座目録先頭
        CardTop = -1                        ' カード目録先頭
        CashTop = -1                        ' 現金目録先頭
        DataTop = -1                        ' 仕訳ルック起点ｉｎｄｅｘ

        ShowTop = -1                        '              起点
        ShowLeft = -1                       ' スクロールカラム起点
        ' −1 means no data row is selected.
        SelectedData = -1
        UndoCounts = 0                      ' 入力時 戻し回数
        ' With UndoCounts at 0, ReDim makes arrays with one element at index 0, because VB array
        ' bounds are inclusive.
        ReDim UndoData(UndoCounts)          ' 入力時 戻しデータ
        ReDim UndoRow(UndoCounts)           ' 入力時 戻し行

        ' Graphics from CreateGraphics draw straight onto the control, and what they draw is not
        ' kept when the control repaints, so views drawn through g1–g4 have to be redrawn after a
        ' repaint.
        g1 = PictureBox1.CreateGraphics
        g2 = PictureBox2.CreateGraphics
        g3 = TitleBox1.CreateGraphics
        g4 = TitleBox2.CreateGraphics

        ' The timer is started last, so its first Tick comes about two seconds after all the state
        ' above is in place.
        Timer0.Interval = 2000              ' タイマー間隔 2000 ミリ秒
        Timer0.Enabled = True               ' タイマー作動
    End Sub

End Class
