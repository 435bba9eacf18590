' Prints one page of a record table from a PrintPageEventArgs handler, using module-level print
' state (PrintTop, PrintRow, PageNumber, margins, column positions) that it shares with other
' code. PrintDataPage draws the page heading, calls PrintTopLine and PrintTableHeader, then
' repeatedly calls PrintDataLine, which draws a grid row only for records that pass the print
' filters. It returns the index of the next unread record, so a caller can pass that value back in
' for the following page. PrintTop and PrintRow are reset at the start of each page, and all row
' geometry is computed from them afterwards.
Imports System.Drawing.Printing

Module PrintDataTableModule

    ''' <summary>
    ''' Draws one page starting at record index dNo and returns the index where the next page should
    ''' resume. PrintTop is reset to TopMargin first so that row positions do not carry over from
    ''' the previous page.
    ''' </summary>
    Public Function PrintDataPage(ByVal dNo As Integer, ByVal Counts As Integer, ByVal sender As Object, ByVal e As PrintPageEventArgs) As Integer

        'プリンタで印刷
        Dim work As Integer
        Dim x As Integer
        Dim myChar As String
        Dim myFont As System.Drawing.Font

        '初期化
        PrintTop = TopMargin

        x = 0

        '１ページ目ならタイトルを表示
        If PageNumber = 1 Then
            '枠外上部にタイトルを表示
            myFont = New Font(CommonModule.myFont.Name, 12)
            myChar = FormMain.LabelTitle.Text
            work = CInt(e.Graphics.MeasureString(myChar, myFont).Height)
            ' The title sits 1.2 of its own line heights above TopMargin, which keeps it outside
            ' the table frame that starts at TopMargin.
            e.Graphics.DrawString(myChar, myFont, Brushes.Black, CSng(LeftMargin), CSng(TopMargin - work * 1.2))
            myFont.Dispose()
            '枠外右側に印刷日付を表示
            If AddCurrentDate Then
                myFont = New Font(CommonModule.myFont.Name, PrtFontSize + 1)
                myChar = DateStrings(CurrentYear, CurrentMonth, CurrentDay)
                ' Right-aligns the date: its left edge is the frame's right edge minus the text
                ' width.
                work = CInt(LeftMargin + PrintWidth - e.Graphics.MeasureString(myChar, myFont).Width)
                e.Graphics.DrawString(myChar, myFont, Brushes.Black, CSng(work), CSng(TopMargin - e.Graphics.MeasureString(myChar, myFont).Height * 1.5))
                myFont.Dispose()
            End If
        End If

        '枠内上部にタイトル、ページ数表示
        myChar = TableName
        x = LeftMargin
        e.Graphics.DrawString(myChar, PrtFont, Brushes.Black, CSng(x), CSng(TopMargin))

        myChar = "Page " & Format(PageNumber)
        ' Same right-alignment as the date; for example, LeftMargin 50, PrintWidth 700 and a text
        ' width of 40 give x = 710.
        x = CInt(LeftMargin + PrintWidth - e.Graphics.MeasureString(myChar, PrtFont).Width)
        e.Graphics.DrawString(myChar, PrtFont, Brushes.Black, CSng(x), CSng(TopMargin))

        '印刷開始位置
        PrintTop += e.Graphics.MeasureString(myChar, PrtFont).Height * 1.2

        '上部罫線の印刷
        PrintTopLine(sender, e)

        '印刷行を１行目に設定
        PrintRow = 1

        '見出し行の印刷
        PrintTableHeader(sender, e)

        '印刷行の内容を出力
        'ページ終りまたはデータ取得件数に達するまでデータ印刷
        Do While PrintRow <= PrintLines And dNo < DataCounts
            '一行印刷ルーチン
            dNo = PrintDataLine(dNo, sender, e)
        Loop

        ' dNo advances on every record but PrintRow only on printed ones, so filtered-out records
        ' take no space. The loop fills PrintLines rows or stops at DataCounts, and the returned
        ' dNo is where the next page resumes.
        Return dNo

    End Function

    ''' <summary>
    ''' Draws the horizontal rule across the full table width at the current PrintTop, which is
    ''' already below the heading line.
    ''' </summary>
    Private Sub PrintTopLine(ByVal sender As Object, ByVal e As PrintPageEventArgs)

        Dim y1, y2 As Integer
        Dim x1, x2 As Integer
        '印刷位置の計算
        y1 = PrintTop
        y2 = y1
        x1 = LeftMargin
        x2 = dColPos(dCols)
        '印刷
        e.Graphics.DrawLine(Pens.Black, x1, y1, x2, y2)


    End Sub

    ''' <summary>
    ''' Draws the column-title row in slot PrintRow (1 after PrintDataPage resets it) and then moves
    ''' PrintRow to 2, so data begins on the second slot.
    ''' </summary>
    Private Sub PrintTableHeader(ByVal sender As Object, ByVal e As PrintPageEventArgs)

        Dim y, y1, y2 As Integer
        Dim x, x1, x2 As Integer
        Dim i As Integer
        Dim myChar As String

        '印刷位置の計算
        y1 = PrintLineHeight * (PrintRow - 1) + PrintTop
        ' Row slot n spans one line height down from PrintTop + PrintLineHeight*(n-1); for
        ' example, height 20, PrintTop 100 and row 1 give 100 to 120.
        y2 = y1 + PrintLineHeight
        For i = 0 To dCols - 1
            x1 = dColPos(i)
            x2 = x1
            e.Graphics.DrawLine(Pens.Black, x1, y1, x2, y2)
        Next

        '項目行
        y1 = PrintLineHeight * (PrintRow - 1) + PrintTop
        y2 = y1 + PrintLineHeight
        x1 = dColPos(0)
        x2 = x1
        e.Graphics.DrawLine(Pens.Black, x1, y1, x2, y2)
        ' The loop stops at dCols - 1, so the closing right border at dColPos(dCols) has to be
        ' drawn separately.
        x1 = dColPos(dCols)
        x2 = x1
        e.Graphics.DrawLine(Pens.Black, x1, y1, x2, y2)

        x1 = LeftMargin
        x2 = dColPos(dCols)
        ' Bottom rule of this slot, which is also the top edge of the next one.
        y1 = PrintLineHeight * PrintRow + PrintTop
        y2 = y1
        e.Graphics.DrawLine(Pens.Black, x1, y1, x2, y2)


        '項目名の印刷
        Dim cPitch As Integer
        Dim lPitch As Integer
        ' Insets derived from the font size: cPitch moves text right of a column line, and lPitch
        ' drops it below the row's top rule.
        cPitch = PixelCount(PrtFont.Size, 0.25)
        lPitch = PixelCount(PrtFont.Size, 0.5)
        y = PrintLineHeight * (PrintRow - 1) + PrintTop + lPitch
        For i = 0 To dCols - 1
            x = dColPos(i) + cPitch
            ' Titles are indexed from 1 while column positions start at 0, so column i shows
            ' dColTitle(i + 1).
            myChar = dColTitle(i + 1)
            e.Graphics.DrawString(myChar, PrtFont, Brushes.Black, CSng(x), CSng(y))
        Next

        '印刷行の更新
        PrintRow += 1

    End Sub

    ''' <summary>
    ''' Draws record No as one grid row only if it passes the filters, and always returns No + 1 so
    ''' the caller steps through every record.
    ''' </summary>
    Private Function PrintDataLine(ByVal No As Integer, ByVal sender As Object, ByVal e As PrintPageEventArgs) As Integer

        Dim y, y1, y2 As Integer
        Dim x, x1, x2 As Integer
        Dim i As Integer
        Dim myChar As String

        ' The 1-based record number and the day must lie in their ranges. PrintCodeID -1 turns off
        ' the code filter; otherwise either the first or second group/code pair must match
        ' PrintCodeGroup and PrintCodeID (And binds tighter than Or). An empty PrintItemName
        ' accepts every item.
        If No + 1 >= FirstPrintNumber And No + 1 <= LastPrintNumber And _
              Data(No).Day >= FirstPrintDate And Data(No).Day <= LastPrintDate AndAlso _
              (PrintCodeID = -1 Or Data(No).Group1 = PrintCodeGroup And Data(No).Code1 = PrintCodeID Or _
                Data(No).Group2 = PrintCodeGroup And Data(No).Code2 = PrintCodeID) AndAlso _
              (PrintItemName = "" Or PrintItemName = Data(No).Item) Then

            '印刷位置の計算
            y1 = PrintLineHeight * (PrintRow - 1) + PrintTop
            y2 = y1 + PrintLineHeight
            For i = 0 To dCols - 1
                x1 = dColPos(i)
                x2 = x1
                e.Graphics.DrawLine(Pens.Black, x1, y1, x2, y2)
            Next

            '項目行
            y1 = PrintLineHeight * (PrintRow - 1) + PrintTop
            y2 = y1 + PrintLineHeight
            x1 = dColPos(0)
            x2 = x1
            e.Graphics.DrawLine(Pens.Black, x1, y1, x2, y2)
            x1 = dColPos(dCols)
            x2 = x1
            e.Graphics.DrawLine(Pens.Black, x1, y1, x2, y2)

            x1 = LeftMargin
            x2 = dColPos(tCols)
            y1 = PrintLineHeight * PrintRow + PrintTop
            y2 = y1
            e.Graphics.DrawLine(Pens.Black, x1, y1, x2, y2)

            '項目行の印刷
            Dim code As Integer
            Dim group As Integer
            Dim cPitch, lPitch As Integer
            Dim dname As String
            cPitch = PixelCount(PrtFont.Size, 0.25)
            lPitch = PixelCount(PrtFont.Size, 0.5)

            '科目別項目行の印刷
            '//------No
            myChar = Format(Data(No).No)
            y = PrintLineHeight * (PrintRow - 1) + PrintTop + lPitch
            ' Centers the number within dColSize(0)*2 from the column line, plus a font-based
            ' offset; for example, position 50, size 20 and text width 16 give 50 + 12 plus the
            ' offset.
            x = CInt(dColPos(0) + ((dColSize(0) * 2 - e.Graphics.MeasureString(myChar, PrtFont).Width) / 2) + PixelCount(PrtFont.Size, 1))
            e.Graphics.DrawString(myChar, PrtFont, Brushes.Black, CSng(x), CSng(y))

            '//------日付
            myChar = Format(Data(No).Day)
            y = PrintLineHeight * (PrintRow - 1) + PrintTop + lPitch
            x = CInt(dColPos(1) + ((dColSize(1) * 2 - e.Graphics.MeasureString(myChar, PrtFont).Width) / 2) + PixelCount(PrtFont.Size, 0.8))
            e.Graphics.DrawString(myChar, PrtFont, Brushes.Black, CSng(x), CSng(y))

            '//------曜日
            dname = DayName(ToYear, ToMonth, Data(No).Day)
            ' The weekday above comes from ToYear and ToMonth, with only the day number taken from
            ' the record.
            x = dColPos(2) + PixelCount(PrtFont.Size, 0.25)
            e.Graphics.DrawString(dname, PrtFont, Brushes.Black, CSng(x), CSng(y))

            '//------業種（受/払）
            group = Data(No).Group1
            code = Data(No).Code1
            ' Cash gets a fixed label, while item, bank and card codes are looked up by name. An
            ' empty lookup or an unknown group yields an undefined-label text instead of a blank
            ' cell.
            If group = clCash Then   '現金
                myChar = "現金"
            ElseIf group = clItem Then   '科目
                myChar = GetCodeName(code)
                If myChar = "" Then myChar = "未定義科目"
            ElseIf group = clBank Then   '口座
                myChar = GetBankName(code)
                If myChar = "" Then myChar = "未定義口座"
            ElseIf group = clCard Then   'カード
                myChar = GetCardName(code)
                If myChar = "" Then myChar = "未定義カード"
            Else
                myChar = "未定義受/払"
            End If
            x = dColPos(3) + cPitch
            e.Graphics.DrawString(myChar, PrtFont, Brushes.Black, CSng(x), CSng(y))

            '//------項目名
            myChar = Data(No).Item
            x = dColPos(4) + cPitch
            e.Graphics.DrawString(myChar, PrtFont, Brushes.Black, CSng(x), CSng(y))

            '//------金額（受取）
            myChar = RSet(Format(Data(No).Account, "#,##0"), CInt(dColSize(5) * 2))
            ' The amount was padded on the left to dColSize(5)*2 characters so that figures line
            ' up on the right; drawing starts cPitch to the left of the column line.
            x = dColPos(5) - cPitch
            e.Graphics.DrawString(myChar, PrtFont, Brushes.Black, CSng(x), CSng(y))

            '//------業種（払）
            group = Data(No).Group2
            code = Data(No).Code2
            ' Same label mapping as the first side, applied to Group2 and Code2.
            If group = clCash Then   '現金
                myChar = "現金"
            ElseIf group = clItem Then   '科目
                myChar = GetCodeName(code)
                If myChar = "" Then myChar = "未定義科目"
            ElseIf group = clBank Then   '口座
                myChar = GetBankName(code)
                If myChar = "" Then myChar = "未定義口座"
            ElseIf group = clCard Then   'カード
                myChar = GetCardName(code)
                If myChar = "" Then myChar = "未定義カード"
            Else
                myChar = "未定義受/払"
            End If
            x = dColPos(6) + cPitch
            e.Graphics.DrawString(myChar, PrtFont, Brushes.Black, CSng(x), CSng(y))

            '//------定期項目
            myChar = Data(No).Comment
            x = dColPos(7) + cPitch
            e.Graphics.DrawString(myChar, PrtFont, Brushes.Black, CSng(x), CSng(y))

            '印刷行の更新
            PrintRow += 1

        End If

        ' Returned whether or not the row was printed. Only printed rows advanced PrintRow, so a
        ' skipped record leaves its slot free for the next one.
        Return No + 1

    End Function


End Module
