''' <summary>
''' Draws one printed page of per-item ledger tables from PrintItemsTables, using module-level state
''' shared with the rest of the program: ItemsCount selects the current item, PrintRow counts rows
''' used on the page, and PrintTop is the table's top edge. PrintCodePage is the entry point. It
''' draws the title block, then for each item a gray title row, a header row, data rows via
''' PrintCodeDataLine and a total row. The row helpers draw at PrintRow and then add one to it. It
''' returns the data index within the current item from which the next page resumes, or -1 to stop.
''' ItemsCount keeps its value between calls, so consecutive calls continue where the previous page
''' ended.
''' </summary>
Module PrintCodeTableModule
    ''' <summary>
    ''' dNo is the row index within the current item to start from, where 0 means the item starts
    ''' with its title row; Counts is how many PrintItemsTables entries to walk. Row r of the table
    ''' spans y from PrintTop + PrintLineHeight*(r-1) to PrintTop + PrintLineHeight*r, so with
    ''' PrintTop 100 and PrintLineHeight 20, row 3 spans 140 to 160.
    ''' </summary>
    Public Function PrintCodePage(ByVal dNo As Integer, ByVal Counts As Integer,
                              ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) _
                              As Integer

        '全体集計
        If SkipNoData = True Then
            ' Moves past items that have no rows before anything is drawn, and returns -1 with a
            ' blank page if every remaining item is empty.
            Do While PrintItemsTables(ItemsCount).Counts = 0
                ItemsCount = ItemsCount + 1
                If ItemsCount >= Counts Then Return -1
            Loop
        End If

        '項目位置初期設定
        PrintTop = TopMargin

        '------------------------------------------------------------
        '  用紙１ページ印刷処理
        '------------------------------------------------------------
        If PageNumber = 1 Then          '先頭ページであればタイトル印刷

            'タイトル
            Dim titleFont As Font = New Font(myFont.Name, 12)
            ' The title is placed 1.2 of its own heights above TopMargin, in the margin above the
            ' table-name line drawn later at TopMargin.
            Dim strTitle As String = 家計簿.FormMain.LabelTitle.Text
            Dim lgHeight As Integer = e.Graphics.MeasureString(strTitle, titleFont).Height
            e.Graphics.DrawString(strTitle, titleFont, Brushes.Black, LeftMargin, TopMargin - lgHeight * 1.2)
            titleFont.Dispose()

            'カレントデータ（追加印刷）
            If AddCurrentDate = True Then
                titleFont = New Font(myFont.Name, PrtFontSize + 1)
                strTitle = DateStrings(CurrentYear, CurrentMonth, CurrentDay)
                ' The date is right-aligned: its x is the table's right edge minus the text width.
                ' The edge sum is a Short, so it must stay within the Short range.
                Dim lgWidth As Integer = (LeftMargin + PrintWidth) - _
                                  e.Graphics.MeasureString(strTitle, titleFont).Width
                e.Graphics.DrawString(strTitle, titleFont, Brushes.Black, _
                                         lgWidth, TopMargin - e.Graphics.MeasureString(strTitle, titleFont).Height * 1.5)
                titleFont.Dispose()
            End If

        End If

        'テーブル名
        Dim strTableName As String = TableName
        Dim lgLeft As Integer = LeftMargin
        e.Graphics.DrawString(strTableName, PrtFont, Brushes.Black, LeftMargin, TopMargin)

        'ページ番号
        Dim strPage As String = "Page " & Format(PageNumber)
        ' The page label is right-aligned: x is the table's right edge minus the label's measured
        ' width.
        lgLeft = (LeftMargin + PrintWidth) - e.Graphics.MeasureString(strPage, PrtFont).Width
        e.Graphics.DrawString(strPage, PrtFont, Brushes.Black, lgLeft, TopMargin)

        '位置変更
        PrintTop = PrintTop + e.Graphics.MeasureString(strPage, PrtFont).Height * 1.2

        '------------------------------------------------------------
        '(1)先頭の罫線印刷 
        '------------------------------------------------------------
        PrintTopLine(sender, e)

        '------------------------------------------------------------
        '   先頭ページの場合（項目の開始行）
        '------------------------------------------------------------
        PrintRow = 1
        ' The title row is drawn only when an item starts fresh; on a continuation page (dNo > 0)
        ' the item goes straight to the header, which is repeated on every page.
        If dNo = 0 Then PrintCodeTitle(ItemsCount, sender, e)


        '先頭のデータのみ、データがある場合はヘッダー出力
        PrintTableHeader(sender, e)

        '------------------------------------------------------------
        '(2)データ行印刷とヘッダー再設定
        '------------------------------------------------------------
        Do While PrintRow <= PrintLines
            ' Draws rows until the item runs out. PrintCodeDataLine returns the next index, so dNo
            ' reaches the item's Counts when all its rows are drawn.
            Do While dNo < PrintItemsTables(ItemsCount).Counts
                'データ行印刷
                dNo = PrintCodeDataLine(dNo, sender, e)

                ' Example with PrintLines 40 and a 50-row item starting on a fresh page: title on
                ' row 1, header on row 2, data on rows 3 to 39, then 37 is returned. The next page
                ' draws the header on row 1, the remaining 13 rows on rows 2 to 14, and the total
                ' on row 15.
                If PrintRow >= PrintLines Then
                    If dNo < PrintItemsTables(ItemsCount).Counts Then Return dNo
                    '項目集計の印刷
                    PrintItemsTotal(sender, e)
                    ' When the item's last row lands on the page's last usable line, its total is
                    ' drawn below it here and -1 is returned, instead of continuing to the next
                    ' item.
                    Return -1       '印刷終了
                End If
            Loop

            '項目集計の印刷
            PrintItemsTotal(sender, e)

            'Noの初期化
            dNo = 0

            '改ページする場合はここで終了
            If ChangePage = True Then Return -1

            '次項目へ
            ItemsCount = ItemsCount + 1
            ' ItemsCount now points at the next item. The rest of this iteration either starts
            ' that item on this page or leaves it for the next page.
            If ItemsCount >= Counts Then Return -1

            '0件をスキップ処理
            If SkipNoData = True Then
                ' Same skipping of empty items as at entry, applied between items.
                Do While PrintItemsTables(ItemsCount).Counts = 0
                    ItemsCount = ItemsCount + 1
                    If ItemsCount >= Counts Then Return -1
                Loop
            End If

            '空き行が残っていれば次項目印刷、なければ改ページ
            If PrintRow < PrintLines - 1 Then
                '次項目のタイトル
                PrintCodeTitle(ItemsCount, sender, e)

                'ヘッダー印刷
                PrintTableHeader(sender, e)

            Else
                ' A new item needs two free rows, one for the title and one for the header.
                ' Without them, 0 is returned, so the next call starts this item from its title
                ' row.
                Return dNo      '改ページ
            End If
        Loop

        Return dNo

    End Function

    ''' <summary>
    ''' Drawn at PrintTop after it has moved below the table-name line. This is the only top edge;
    ''' every row helper draws just its own bottom edge, which doubles as the next row's top.
    ''' </summary>
    Private Sub PrintTopLine(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs)
        '------------------------------------------------------------
        '  項目の上部印刷（タイトル行の上部罫線）
        '------------------------------------------------------------
        e.Graphics.DrawLine(Pens.Black, LeftMargin, PrintTop, _
                                    tColPos(tCols), PrintTop)

    End Sub

    Private Sub PrintTableHeader(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs)
        '------------------------------------------------------------
        '  ヘッダーの印刷処理
        '------------------------------------------------------------
        Dim i As Integer
        Dim Txt As String
        Dim lgLeft, lgTop, lgTop2, lgHit, lgHit2 As Integer

        'ヘッダー上
        lgTop = PrintLineHeight * (PrintRow - 1) + PrintTop
        lgTop2 = lgTop + PrintLineHeight
        '表の中の罫線
        For i = 0 To tCols - 1
            lgHit = tColPos(i)
            lgHit2 = lgHit
            e.Graphics.DrawLine(Pens.Black, lgHit, lgTop, lgHit2, lgTop2)
        Next

        lgTop = PrintLineHeight * (PrintRow - 1) + PrintTop
        lgTop2 = lgTop + PrintLineHeight

        '縦の罫線左(１行目）
        lgHit = tColPos(0)
        lgHit2 = lgHit
        e.Graphics.DrawLine(Pens.Black, lgHit, lgTop, lgHit2, lgTop2)

        '縦の罫線右(１行目）
        lgHit = tColPos(tCols)
        lgHit2 = lgHit
        e.Graphics.DrawLine(Pens.Black, lgHit, lgTop, lgHit2, lgTop2)


        '横線
        lgLeft = LeftMargin
        lgHit2 = tColPos(tCols)
        lgTop = PrintLineHeight * PrintRow + PrintTop
        lgTop2 = lgTop
        ' The row's bottom edge runs from LeftMargin to the table's right edge, matching the top
        ' line.
        e.Graphics.DrawLine(Pens.Black, lgLeft, lgTop, lgHit2, lgTop2)

        ' Text offsets scale with PrtFont.Size through PixelCount: 0.3 inward from the column
        ' boundary and 0.5 down from the row top.
        Dim lgAdd As Integer = PixelCount(PrtFont.Size, 0.3)
        Dim lgDLead As Integer = PixelCount(PrtFont.Size, 0.5)

        lgTop = PrintLineHeight * (PrintRow - 1) + PrintTop + lgDLead
        For i = 0 To tCols - 1
            lgLeft = tColPos(i) + lgAdd
            Txt = atColTitle(i)
            e.Graphics.DrawString(Txt, PrtFont, Brushes.Black, lgLeft, lgTop)
        Next

        '項目行カウントアップ
        PrintRow = PrintRow + 1

    End Sub

    Private Sub PrintCodeTitle(ByVal iCount As Integer, ByVal sender As Object, _
                           ByVal e As System.Drawing.Printing.PrintPageEventArgs)
        '------------------------------------------------------------
        '  科目のタイトル印刷（下線付灰色）
        '------------------------------------------------------------
        Dim Pen As Pen = Pens.Black

        Dim lgTop As Integer = PrintLineHeight * (PrintRow - 1) + PrintTop
        Dim lgHeight As Integer = PrintLineHeight
        Dim lgLeft As Integer = LeftMargin
        Dim lgWidth As Integer = tColPos(tCols) - LeftMargin
        ' The gray fill is drawn before the outline, so the fill does not paint over the border.
        e.Graphics.FillRectangle(Brushes.LightGray, lgLeft, lgTop, lgWidth, lgHeight)

        lgTop = PrintLineHeight * (PrintRow - 1) + PrintTop
        lgHeight = PrintLineHeight
        lgLeft = LeftMargin
        lgWidth = tColPos(tCols) - LeftMargin
        e.Graphics.DrawRectangle(Pen, lgLeft, lgTop, _
                                    lgWidth, lgHeight)

        Dim lgAdd As Integer = PixelCount(PrtFont.Size, 0.3)
        Dim lgDLead As Integer = PixelCount(PrtFont.Size, 0.5)
        lgTop = PrintLineHeight * (PrintRow - 1) + lgDLead + PrintTop
        ' The code goes in column 2 and the budget in column 3. Columns 0 and 1 stay blank on the
        ' title row.
        lgLeft = tColPos(2) + lgAdd
        Dim Txt As String = PrintItemsTables(iCount).Code
        e.Graphics.DrawString(Txt, PrtFont, Brushes.Black, lgLeft, lgTop)

        lgTop = PrintLineHeight * (PrintRow - 1) + lgDLead + PrintTop
        lgLeft = tColPos(3) + lgAdd
        ' Format with no pattern prints the budget without thousands separators, unlike the
        ' "#,##0" amounts in data and total rows.
        Txt = "月初予算 : " & Format(PrintItemsTables(iCount).Budget)
        e.Graphics.DrawString(Txt, PrtFont, Brushes.Black, lgLeft, lgTop)

        '項目カウントアップ
        PrintRow = PrintRow + 1

    End Sub

    Private Function PrintCodeDataLine(ByVal No As Integer, ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) As Integer
        '------------------------------------------------------------
        '   データ行を印刷（罫線付）
        '------------------------------------------------------------

        Dim i As Integer
        Dim Txt, Txt1, Mans As String
        Dim lgLeft, lgTop, lgTop2, lgHit, lgHit2 As Integer

        '罫線
        lgTop = PrintLineHeight * (PrintRow - 1) + PrintTop
        lgTop2 = lgTop + PrintLineHeight

        '表の中の罫線
        For i = 0 To tCols - 1
            lgHit = tColPos(i)
            lgHit2 = lgHit
            e.Graphics.DrawLine(Pens.Black, lgHit, lgTop, lgHit2, lgTop2)
        Next

        lgTop = PrintLineHeight * (PrintRow - 1) + PrintTop
        lgTop2 = lgTop + PrintLineHeight

        '縦の罫線左(１行目）
        lgHit = tColPos(0)
        lgHit2 = lgHit
        e.Graphics.DrawLine(Pens.Black, lgHit, lgTop, lgHit2, lgTop2)

        '縦の罫線右(１行目）
        lgHit = tColPos(tCols)
        lgHit2 = lgHit
        e.Graphics.DrawLine(Pens.Black, lgHit, lgTop, lgHit2, lgTop2)

        '横線
        lgLeft = LeftMargin
        lgHit2 = tColPos(tCols)
        lgTop = PrintLineHeight * PrintRow + PrintTop
        lgTop2 = lgTop
        e.Graphics.DrawLine(Pens.Black, lgLeft, lgTop, lgHit2, lgTop2)

        Dim lgAdd As Integer = PixelCount(PrtFont.Size, 0.1)
        Dim lgDLead As Integer = PixelCount(PrtFont.Size, 0.5)

        '日付
        Txt = Format(PrintItemsTables(ItemsCount).Day(No))
        lgTop = PrintLineHeight * (PrintRow - 1) + PrintTop + lgDLead
        ' Centers the day in a width of tColSize(0)*2, then shifts it right by PixelCount(size,
        ' 0.8). With tColPos(0) 50, tColSize(0) 10 and a text width of 8, x is 50 + (20 - 8)/2 =
        ' 56 plus that shift.
        lgLeft = CInt(tColPos(0) + (tColSize(0) * 2 - _
                    e.Graphics.MeasureString(Txt, PrtFont).Width) / 2 + _
                    PixelCount(PrtFont.Size, 0.8))
        e.Graphics.DrawString(Txt, PrtFont, Brushes.Black, lgLeft, lgTop)

        '曜日計算
        Txt1 = DayName(ToYear, ToMonth, PrintItemsTables(ItemsCount).Day(No))
        ' The weekday is computed from ToYear and ToMonth plus the row's day, so every row is
        ' treated as falling in that one month.
        lgLeft = tColPos(1) + PixelCount(PrtFont.Size, 0.25)
        e.Graphics.DrawString(Txt1, PrtFont, Brushes.Black, lgLeft, lgTop)

        '項目
        Txt = PrintItemsTables(ItemsCount).Item(No)
        lgLeft = tColPos(2) + lgAdd
        e.Graphics.DrawString(Txt, PrtFont, Brushes.Black, lgLeft, lgTop)

        '入力金額
        Dim MansGrp = PrintItemsTables(ItemsCount).PayGrp(No)
        Dim MansCode = PrintItemsTables(ItemsCount).PayCode(No)

        ' Each payment group has its own source for the name. An empty name from a lookup becomes
        ' a group-specific placeholder, and a group matching none of the four constants gets a
        ' generic one.
        If MansGrp = clCash Then         '現金の場合
            Mans = "現金"

        ElseIf MansGrp = clItem Then         '科目の場合

            Mans = GetCodeName(MansCode)            '科目名取得
            If Mans = "" Then Mans = "未定義科目"

        ElseIf MansGrp = clBank Then     '銀行の場合

            Mans = GetBankName(MansCode)            '銀行名取得
            If Mans = "" Then Mans = "未定義口座"

        ElseIf MansGrp = clCard Then     'カードの場合

            Mans = GetCardName(MansCode)            'カード名取得
            If Mans = "" Then Mans = "未定義カード"

        Else
            Mans = "未定義受/払"
        End If

        lgLeft = tColPos(3) + lgAdd
        e.Graphics.DrawString(Mans, PrtFont, Brushes.Black, lgLeft, lgTop)

        'InOut
        If PrintItemsTables(ItemsCount).InOut(No) = 1 Then
            ' InOut 1 puts the amount in column 4, and any other value puts it in column 5. RSet
            ' pads the formatted number with leading spaces to tColSize*2 characters. For example,
            ' with tColSize(4) 6, "12,345" gets 6 leading spaces to fill 12.
            Txt = RSet(Format(PrintItemsTables(ItemsCount).Account(No), "#,##0"), tColSize(4) * 2)
            lgLeft = tColPos(4) - lgAdd
            e.Graphics.DrawString(Txt, PrtFont, Brushes.Black, lgLeft, lgTop)
        Else
            Txt = RSet(Format(PrintItemsTables(ItemsCount).Account(No), "#,##0"), tColSize(5) * 2)
            lgLeft = tColPos(5) - lgAdd
            e.Graphics.DrawString(Txt, PrtFont, Brushes.Black, lgLeft, lgTop)
        End If


        '残高(マイナスの場合にマイナス表示とする）
        Txt = RSet(Format(PrintItemsTables(ItemsCount).Residual(No), "#,##0"), tColSize(6) * 2)
        lgLeft = tColPos(6) - lgAdd
        ' The text is the same either way; only the brush changes, so a negative residual such as
        ' -500, shown as "-500", is drawn in red.
        If PrintItemsTables(ItemsCount).Residual(No) >= 0 Then
            e.Graphics.DrawString(Txt, PrtFont, Brushes.Black, lgLeft, lgTop)
        Else
            e.Graphics.DrawString(Txt, PrtFont, Brushes.Red, lgLeft, lgTop)
        End If

        'コメント
        Txt = PrintItemsTables(ItemsCount).Comment(No)
        lgLeft = tColPos(7) + lgAdd
        e.Graphics.DrawString(Txt, PrtFont, Brushes.Black, lgLeft, lgTop)

        '項目カウントアップ
        PrintRow = PrintRow + 1

        ' The caller compares this index with the item's Counts to decide whether rows remain.
        Return No + 1
    End Function

    Private Sub PrintItemsTotal(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs)
        '------------------------------------------------------------
        '  項目の集計行印刷
        '------------------------------------------------------------
        Dim i As Integer
        Dim Txt As String
        Dim lgLeft, lgTop, lgTop2, lgHit, lgHit2 As Integer

        '罫線印刷

        lgTop = PrintLineHeight * (PrintRow - 1) + PrintTop
        lgTop2 = lgTop + PrintLineHeight

        '表の中の罫線
        For i = 3 To 6
            ' Only boundaries 3 to 6 get vertical lines. Columns 0 to 2 therefore run together as
            ' one cell, as does everything from column 6 to the right edge.
            lgHit = tColPos(i)
            lgHit2 = lgHit
            e.Graphics.DrawLine(Pens.Black, lgHit, lgTop, lgHit2, lgTop2)
        Next

        lgTop = PrintLineHeight * (PrintRow - 1) + PrintTop
        lgTop2 = lgTop + PrintLineHeight

        '縦の罫線左(１行目）
        lgHit = tColPos(0)
        lgHit2 = lgHit
        e.Graphics.DrawLine(Pens.Black, lgHit, lgTop, lgHit2, lgTop2)

        '縦の罫線右(１行目）
        lgHit = tColPos(tCols)
        lgHit2 = lgHit
        e.Graphics.DrawLine(Pens.Black, lgHit, lgTop, lgHit2, lgTop2)

        '横線
        lgLeft = LeftMargin
        lgHit2 = tColPos(tCols)
        lgTop = PrintLineHeight * PrintRow + PrintTop
        lgTop2 = lgTop
        e.Graphics.DrawLine(Pens.Black, lgLeft, lgTop, lgHit2, lgTop2)

        Dim lgAdd As Integer = PixelCount(PrtFont.Size, 0.1)
        Dim lgDLead As Integer = PixelCount(PrtFont.Size, 0.5)

        ' 計
        lgTop = PrintLineHeight * (PrintRow - 1) + PrintTop + lgDLead
        lgLeft = tColPos(3) + lgAdd
        ' The label sits in column 3, immediately left of the income and expense totals in columns
        ' 4 and 5.
        Txt = "　合　　　　計"
        e.Graphics.DrawString(Txt, PrtFont, Brushes.Black, lgLeft, lgTop)

        'InTotals
        If PrintItemsTables(ItemsCount).InTotals <> 0 Then
            ' A zero total leaves its cell blank; a negative one is drawn in red.
            Txt = RSet(Format(PrintItemsTables(ItemsCount).InTotals, "#,##0"), tColSize(4) * 2)
            lgLeft = tColPos(4) - lgAdd
            If PrintItemsTables(ItemsCount).InTotals >= 0 Then
                e.Graphics.DrawString(Txt, PrtFont, Brushes.Black, lgLeft, lgTop)
            Else
                e.Graphics.DrawString(Txt, PrtFont, Brushes.Red, lgLeft, lgTop)
            End If
        End If

        'OutTotals
        If PrintItemsTables(ItemsCount).OutTotals <> 0 Then
            ' The expense total follows the same blank-if-zero and red-if-negative rules as the
            ' income total, in column 5.
            Txt = RSet(Format(PrintItemsTables(ItemsCount).OutTotals, "#,##0"), tColSize(5) * 2)
            lgLeft = tColPos(5) - lgAdd
            If PrintItemsTables(ItemsCount).OutTotals >= 0 Then
                e.Graphics.DrawString(Txt, PrtFont, Brushes.Black, lgLeft, lgTop)
            Else
                e.Graphics.DrawString(Txt, PrtFont, Brushes.Red, lgLeft, lgTop)
            End If
        End If

        '項目カウントアップ
        PrintRow = PrintRow + 1

    End Sub

End Module
