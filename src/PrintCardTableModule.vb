' Lays out one printed page of a card ledger report with System.Drawing. PrintCardPage draws the
' page heading, then, for each entry of PrintItemsTables starting at ItemsCount, it draws a shaded
' code title row, a column header row, one grid row per transaction and a totals row, using the
' helper routines below. All routines share module-level state: PrintRow is a 1-based row cursor
' that each helper draws at and then advances, PrintTop is the y origin of the grid, and
' ItemsCount selects the entry being printed. PrintCardPage returns the transaction index to
' resume from on the next page, or -1 when it stops, so resuming relies on ItemsCount and
' PageNumber keeping their values between calls.
Option Strict Off
Option Explicit On

Module PrintCardTableModule

    ''' <summary>
    ''' dNo is the first transaction of the current entry to print on this page; 0 means the entry
    ''' starts on this page. Counts is the number of entries, and reaching it ends the report with
    ''' -1.
    ''' </summary>
    Public Function PrintCardPage(ByVal dNo As Integer, ByVal Counts As Integer, ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) As Integer
        Dim dsp As String
        Dim wFnt As System.Drawing.Font
        Dim wLen As Integer
        Dim Left As Integer

        ' Leading entries with no transactions are skipped; if every remaining entry is empty,
        ' nothing is drawn and -1 is returned.
        If SkipNoData = True Then
            Do While PrintItemsTables(ItemsCount).Counts = 0
                ItemsCount = ItemsCount + 1
                If ItemsCount >= Counts Then
                    Return -1
                End If
            Loop
        End If

        ' PrintTop is reset for each page. The page-1 title and date are drawn above TopMargin,
        ' inside the top margin, raised by 1.2 and 1.5 text heights.
        PrintTop = TopMargin
        If PageNumber = 1 Then
            '■テーブル名の表示 [LabelF.Caption]
            wFnt = New System.Drawing.Font(myFont.Name, 12)
            dsp = FormMain.LabelTitle.Text
            wLen = e.Graphics.MeasureString(dsp, wFnt).Height
            e.Graphics.DrawString(dsp, wFnt, Brushes.Black, LeftMargin, TopMargin - wLen * 1.2)
            wFnt.Dispose()

            If AddCurrentDate = True Then
                wFnt = New System.Drawing.Font(myFont.Name, PrtFontSize + 1)
                dsp = DateStrings(CurrentYear, CurrentMonth, CurrentDay)
                ' Right-aligns the date: its x is the right edge of the print area minus the
                ' measured text width.
                Left = (LeftMargin + PrintWidth) - e.Graphics.MeasureString(dsp, wFnt).Width
                e.Graphics.DrawString(dsp, wFnt, Brushes.Black, Left, TopMargin - e.Graphics.MeasureString(dsp, wFnt).Height * 1.5)
                wFnt.Dispose()
            End If

        End If

        '●テーブル名の表示 [LabelF.Caption]
        dsp = TableName
        Left = LeftMargin
        e.Graphics.DrawString(dsp, PrtFont, Brushes.Black, Left, TopMargin)

        '●ページのタイトルの表示
        dsp = "Page " & Format(PageNumber, "")
        Left = (LeftMargin + PrintWidth) - e.Graphics.MeasureString(dsp, PrtFont).Width
        e.Graphics.DrawString(dsp, PrtFont, Brushes.Black, Left, TopMargin)

        ' The grid starts 1.2 text heights of the page label below TopMargin.
        PrintTop = PrintTop + e.Graphics.MeasureString(dsp, PrtFont).Height * 1.2

        PrintTopLine(sender, e)

        ' Row numbering restarts on every page. Row n spans y from PrintTop +
        ' PrintLineHeight*(n-1) to PrintTop + PrintLineHeight*n; with PrintLineHeight 20 and
        ' PrintTop 100, row 3 spans 140 to 160.
        PrintRow = 1

        'コード行単位の処理(但し、ページの先頭行及び各コードの先頭で処理)
        If dNo = 0 Then
            ' An entry continued from the previous page (dNo > 0) gets only the column header
            ' here, not its title row again.
            Call PrintCodeTitle(ItemsCount, sender, e)
        End If

        'テーブルヘッダーの出力
        Call PrintTableHeader(sender, e)

        Do While Not PrintRow > PrintLines

            ' Prints transactions until the entry is exhausted or the page is full.
            Do While dNo < PrintItemsTables(ItemsCount).Counts
                '明細行のメイン処理
                dNo = PrintCodeDataLine(dNo, sender, e)

                ' When the page fills and transactions remain, their index is returned so the next
                ' page resumes there. If the row just drawn was the entry's last, its totals row
                ' is drawn in the next row and -1 is returned.
                If PrintRow >= PrintLines Then
                    If dNo < PrintItemsTables(ItemsCount).Counts Then
                        Return dNo
                    Else
                        PrintItemsTotal(sender, e)
                        Return -1
                    End If

                End If
            Loop

            ' The entry finished with room to spare, so its totals row closes it. dNo is reset so
            ' the next entry starts from its first transaction.
            PrintItemsTotal(sender, e)

            dNo = 0 '初期化

            ' With ChangePage set, the page ends after each entry's totals row.
            If ChangePage = True Then
                Return -1
            End If

            ItemsCount = ItemsCount + 1
            If ItemsCount >= Counts Then
                Return -1
            End If

            If SkipNoData = True Then
                Do While PrintItemsTables(ItemsCount).Counts = 0
                    ItemsCount = ItemsCount + 1
                    If ItemsCount >= Counts Then
                        Return -1
                    End If
                Loop
            End If

            ' A new entry needs two rows for its title and header plus one for data. With
            ' PrintLines 40, PrintRow 38 passes (title 38, header 39, first transaction 40) but 39
            ' does not. In that case dNo (now 0) is returned, so the entry starts with its title
            ' on the next page.
            If PrintRow < PrintLines - 1 Then
                Call PrintCodeTitle(ItemsCount, sender, e)

                'テーブルヘッダーの出力
                Call PrintTableHeader(sender, e)
            Else
                Return dNo
            End If

        Loop
        Return dNo
    End Function

    '印刷上部の横線を出力する関数
    Private Sub PrintTopLine(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs)
        Dim spx, spy, epx, epy As Integer

        '●各項目間の横線を引く（データ行全体）
        spx = LeftMargin
        ' The grid's right edge is tColPos(tCols), the boundary after the last column. The line
        ' sits at PrintTop above row 1, and PrintRow is not advanced.
        epx = tColPos(tCols)
        spy = PrintTop
        epy = spy
        e.Graphics.DrawLine(Pens.Black, spx, spy, epx, epy)
    End Sub

    'テーブルヘッダーの出力
    Private Sub PrintTableHeader(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs)
        Dim dsp As String
        Dim i, spx, spy, epx, epy, xoffset, yoffset As Integer

        ' No top edge is drawn for the header row. It comes from the line below the previous row
        ' or from the top line drawn above row 1.
        spy = (PrintLineHeight * (PrintRow - 1)) + PrintTop
        epy = spy + PrintLineHeight

        '各項目間の縦線を引く（ヘッダー行右端まで）
        For i = 0 To tCols - 1
            spx = tColPos(i) : epx = spx
            e.Graphics.DrawLine(Pens.Black, spx, spy, epx, epy)
        Next

        '各項目間の縦線を引く（左右のマージン線）
        spy = (PrintLineHeight * (PrintRow - 1)) + PrintTop
        epy = spy + PrintLineHeight
        ' tColPos(0) repeats the loop's first line; tColPos(tCols) adds the right border that the
        ' loop leaves out.
        spx = tColPos(0) : epx = spx
        e.Graphics.DrawLine(Pens.Black, spx, spy, epx, epy)
        spx = tColPos(tCols) : epx = spx
        e.Graphics.DrawLine(Pens.Black, spx, spy, epx, epy)

        '●各項目間の横線を引く（ヘッダー行最下段）
        spx = LeftMargin : epx = tColPos(tCols)
        spy = (PrintLineHeight * PrintRow) + PrintTop
        epy = spy
        e.Graphics.DrawLine(Pens.Black, spx, spy, epx, epy)

        '●見出しの印刷
        xoffset = PixelCount(PrtFont.Size, 0.3)
        yoffset = PixelCount(PrtFont.Size, 0.5)
        spy = (PrintLineHeight * (PrintRow - 1)) + PrintTop + yoffset
        For i = 0 To tCols - 1
            spx = tColPos(i) + xoffset
            dsp = ctColTitle(i)
            e.Graphics.DrawString(dsp, PrtFont, Brushes.Black, spx, spy)
        Next

        ' Advancing PrintRow lets the next routine draw in the following row.
        PrintRow = PrintRow + 1

    End Sub

    'コード行単位の処理
    Private Sub PrintCodeTitle(ByVal iCount As Integer, ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs)
        Dim spx, spy, width, height, xoffset, yoffset As Integer
        Dim wStr As String

        ' The band spans the full grid width. It is filled before it is outlined so the gray does
        ' not cover the border.
        spy = PrintLineHeight * (PrintRow - 1) + PrintTop
        height = PrintLineHeight
        spx = LeftMargin
        width = tColPos(tCols) - LeftMargin
        e.Graphics.FillRectangle(Brushes.LightGray, spx, spy, width, height)

        spy = PrintLineHeight * (PrintRow - 1) + PrintTop
        height = PrintLineHeight
        spx = LeftMargin
        width = tColPos(tCols) - LeftMargin
        e.Graphics.DrawRectangle(Pens.Black, spx, spy, width, height)

        xoffset = PixelCount(PrtFont.Size, 0.3)
        yoffset = PixelCount(PrtFont.Size, 0.5)
        spy = PrintLineHeight * (PrintRow - 1) + yoffset + PrintTop

        ' The entry's code goes in column 2, and the label with the entry's Budget goes in column
        ' 3.
        spx = tColPos(2) + xoffset
        wStr = PrintItemsTables(iCount).Code
        e.Graphics.DrawString(wStr, PrtFont, Brushes.Black, spx, spy)

        spy = PrintLineHeight * (PrintRow - 1) + yoffset + PrintTop
        spx = tColPos(3) + xoffset

        wStr = "月初負債 : " + Format(PrintItemsTables(iCount).Budget, "")
        e.Graphics.DrawString(wStr, PrtFont, Brushes.Black, spx, spy)

        PrintRow = PrintRow + 1
    End Sub

    'コード行単位の処理
    Private Function PrintCodeDataLine(ByVal No As Integer, ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) As Integer
        Dim pno, pgrp As Integer
        Dim dsp As String
        Dim wDate As String
        Dim i, spx, spy, epx, epy, xoffset, yoffset As Integer

        ' Draws transaction No of entry ItemsCount as one grid row at PrintRow and returns No + 1,
        ' which PrintCardPage uses as its next index.
        spy = (PrintLineHeight * (PrintRow - 1)) + PrintTop
        epy = spy + PrintLineHeight

        '各項目間の縦線を引く（データ行右端まで）
        For i = 0 To tCols - 1
            spx = tColPos(i) : epx = spx
            e.Graphics.DrawLine(Pens.Black, spx, spy, epx, epy)
        Next

        '各項目間の縦線を引く（左右のマージン線）
        spy = (PrintLineHeight * (PrintRow - 1)) + PrintTop
        epy = spy + PrintLineHeight
        spx = tColPos(0) : epx = spx
        e.Graphics.DrawLine(Pens.Black, spx, spy, epx, epy)
        spx = tColPos(tCols) : epx = spx
        e.Graphics.DrawLine(Pens.Black, spx, spy, epx, epy)

        '●各項目間の横線を引く
        spx = LeftMargin : epx = tColPos(tCols)
        spy = (PrintLineHeight * PrintRow) + PrintTop
        epy = spy
        e.Graphics.DrawLine(Pens.Black, spx, spy, epx, epy)

        xoffset = PixelCount(PrtFont.Size, 0.1)
        yoffset = PixelCount(PrtFont.Size, 0.5)

        '●日付データの印刷
        dsp = Format(PrintItemsTables(ItemsCount).Day(No), "")
        spy = (PrintLineHeight * (PrintRow - 1)) + PrintTop + yoffset
        ' Centres the day number in column 0 using half the difference between tColSize(0)*2 and
        ' the measured text width, then shifts it right by a further PixelCount(size, 0.8).
        spx = tColPos(0) + ((tColSize(0) * 2) - e.Graphics.MeasureString(dsp, PrtFont).Width) / 2 + PixelCount(PrtFont.Size, 0.8)
        e.Graphics.DrawString(dsp, PrtFont, Brushes.Black, spx, spy)

        ' The weekday comes from DayName with ToYear and ToMonth and the transaction's day, so
        ' every row uses the same year and month.
        wDate = DayName(ToYear, ToMonth, PrintItemsTables(ItemsCount).Day(No))
        spx = tColPos(1) + PixelCount(PrtFont.Size, 0.25)
        e.Graphics.DrawString(wDate, PrtFont, Brushes.Black, spx, spy)

        '●相手科目データの印刷
        pgrp = PrintItemsTables(ItemsCount).PayGrp(No)
        pno = PrintItemsTables(ItemsCount).PayCode(No)
        If pgrp = clCash Then
            dsp = "現金"
        ElseIf pgrp = clItem Then
            dsp = GetCodeName(pno)
            If dsp = "" Then
                dsp = "未定義科目"
            End If
        ElseIf pgrp = clBank Then
            dsp = GetBankName(pno)
            If dsp = "" Then
                dsp = "未定義口座"
            End If
        ElseIf pgrp = clCard Then
            dsp = GetCardName(pno)
            If dsp = "" Then
                dsp = "未定義カード"
            End If
        Else
            dsp = "未定義科目"
        End If
        spx = tColPos(2) + xoffset
        e.Graphics.DrawString(dsp, PrtFont, Brushes.Black, spx, spy)

        '●備考データの印刷
        dsp = PrintItemsTables(ItemsCount).Item(No)
        spx = tColPos(3) + xoffset
        e.Graphics.DrawString(dsp, PrtFont, Brushes.Black, spx, spy)

        '●入出金データの印刷
        If PrintItemsTables(ItemsCount).InOut(No) = 1 Then
            dsp = RSet(Format(PrintItemsTables(ItemsCount).Account(No), "#,##0"), tColSize(4) * 2)
            spx = tColPos(4) - xoffset
            e.Graphics.DrawString(dsp, PrtFont, Brushes.Black, spx, spy)
        Else
            dsp = RSet(Format(PrintItemsTables(ItemsCount).Account(No), "#,##0"), tColSize(5) * 2)
            spx = tColPos(5) - xoffset
            e.Graphics.DrawString(dsp, PrtFont, Brushes.Black, spx, spy)
        End If

        '●負債残高の印刷
        dsp = RSet(Format(PrintItemsTables(ItemsCount).Residual(No), "#,##0"), tColSize(6) * 2)
        spx = tColPos(6) - xoffset
        ' A negative balance is printed in red.
        If PrintItemsTables(ItemsCount).Residual(No) >= 0 Then
            e.Graphics.DrawString(dsp, PrtFont, Brushes.Black, spx, spy)
        Else
            e.Graphics.DrawString(dsp, PrtFont, Brushes.Red, spx, spy)
        End If

        '●入金コメントの印刷
        dsp = PrintItemsTables(ItemsCount).Comment(No)
        spx = tColPos(7) + xoffset
        e.Graphics.DrawString(dsp, PrtFont, Brushes.Black, spx, spy)

        PrintRow = PrintRow + 1
        Return No + 1
    End Function

    '項目の小計を印刷する関数
    Private Sub PrintItemsTotal(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs)
        Dim spx, spy, epx, epy, xoffset, yoffset As Integer
        Dim dsp As String
        Dim i As Integer


        ' Inner lines are drawn only at columns 3 to 6. As a result, columns 0 to 2 form one cell,
        ' and column 6 runs on to the right border.
        spy = PrintLineHeight * (PrintRow - 1) + PrintTop
        epy = spy + PrintLineHeight

        '各項目間の縦線を引く（データ行右端まで）
        For i = 3 To 6
            spx = tColPos(i) : epx = spx
            e.Graphics.DrawLine(Pens.Black, spx, spy, epx, epy)
        Next

        '各項目間の縦線を引く（左右のマージン線）
        spy = PrintLineHeight * (PrintRow - 1) + PrintTop
        epy = spy + PrintLineHeight
        spx = tColPos(0) : epx = spx
        e.Graphics.DrawLine(Pens.Black, spx, spy, epx, epy)
        spx = tColPos(tCols) : epx = spx
        e.Graphics.DrawLine(Pens.Black, spx, spy, epx, epy)

        '●各項目間の横線を引く
        spx = LeftMargin : epx = tColPos(tCols)
        spy = (PrintLineHeight * PrintRow) + PrintTop
        epy = spy
        e.Graphics.DrawLine(Pens.Black, spx, spy, epx, epy)

        ' Totals are read from the entry at ItemsCount, so this has to run before PrintCardPage
        ' advances ItemsCount.
        xoffset = PixelCount(PrtFont.Size, 0.1)
        yoffset = PixelCount(PrtFont.Size, 0.5)

        spy = (PrintLineHeight * (PrintRow - 1)) + PrintTop + yoffset
        spx = tColPos(3) + xoffset
        dsp = "　合　　　　計"
        e.Graphics.DrawString(dsp, PrtFont, Brushes.Black, spx, spy)


        ' A zero total leaves its cell blank, and a negative total is printed in red.
        If PrintItemsTables(ItemsCount).InTotals <> 0 Then
            dsp = RSet(Format(PrintItemsTables(ItemsCount).InTotals, "#,##0"), tColSize(4) * 2)
            spx = tColPos(4) - xoffset
            If PrintItemsTables(ItemsCount).InTotals >= 0 Then
                e.Graphics.DrawString(dsp, PrtFont, Brushes.Black, spx, spy)
            Else
                e.Graphics.DrawString(dsp, PrtFont, Brushes.Red, spx, spy)
            End If
        End If

        If PrintItemsTables(ItemsCount).OutTotals <> 0 Then
            dsp = RSet(Format(PrintItemsTables(ItemsCount).OutTotals, "#,##0"), tColSize(5) * 2)
            spx = tColPos(5) - xoffset
            If PrintItemsTables(ItemsCount).OutTotals >= 0 Then
                e.Graphics.DrawString(dsp, PrtFont, Brushes.Black, spx, spy)
            Else
                e.Graphics.DrawString(dsp, PrtFont, Brushes.Red, spx, spy)
            End If
        End If

        ' The totals row takes a row like any other, so it counts against PrintLines.
        PrintRow = PrintRow + 1


    End Sub

End Module
