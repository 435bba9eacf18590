' Draws one printed page of a bank ledger table, in which each entry of PrintItemsTables is an
' item with its own list of dated rows. PrintBankPage is called once per page with dNo, the row
' index to resume at inside the current item, and returns either that index for the next page or
' -1. All methods share module-level state, chiefly ItemsCount (the current item), PrintRow (the
' next row slot on the page) and PrintTop (the y origin of the table). Each helper draws at the y
' position PrintLineHeight * (PrintRow - 1) + PrintTop and then advances PrintRow by one. A page
' is drawn in this order: top rule, optional item title bar, column header, data rows, and a
' totals row when an item ends.
Option Strict Off
Option Explicit On

Module PrintBankTableModule
    '
    Public Function PrintBankPage(dNo As Integer, Counts As Integer, sender As Object, e As System.Drawing.Printing.PrintPageEventArgs) As Integer
        '
        '   Output Bank Table Data
        '
        PrintBankPage = -1

        ' Skips leading items whose Counts is 0; if every remaining item is empty, the function
        ' exits with its initial -1.
        If SkipNoData = True Then
            Do While PrintItemsTables(ItemsCount).Counts = 0
                ItemsCount = ItemsCount + 1
                If ItemsCount >= Counts Then
                    Exit Function
                End If
            Loop
        End If

        ' PrintTop is reset on every page and then pushed down below the page label, so all row
        ' positions are measured from the lowered value.
        PrintTop = TopMargin

        ' 表題印刷
        Dim pFont As Font
        Dim Xpos As Integer
        Dim strBuf As String

        ' The report title and the optional date are drawn only on the first page, above
        ' TopMargin, at 1.2 and 1.5 text heights respectively.
        If PageNumber = 1 Then
            pFont = New Font(myFont.Name, 12)
            strBuf = FormMain.LabelTitle.Text
            Dim YPos As Integer = e.Graphics.MeasureString(strBuf, pFont).Height
            e.Graphics.DrawString(strBuf, pFont, Brushes.Black, LeftMargin, TopMargin - YPos * 1.2)
            pFont.Dispose()

            If AddCurrentDate Then
                pFont = New Font(myFont.Name, PrtFontSize + 1)
                strBuf = DateStrings(CurrentYear, CurrentMonth, CurrentDay)
                ' Right-aligns the date: its left edge is placed at the page's right edge minus
                ' the measured text width.
                Xpos = LeftMargin + PrintWidth - e.Graphics.MeasureString(strBuf, pFont).Width
                e.Graphics.DrawString(strBuf, pFont, Brushes.Black, Xpos, TopMargin - e.Graphics.MeasureString(strBuf, pFont).Height * 1.5)
                pFont.Dispose()
            End If

        End If

        strBuf = TableName
        Xpos = LeftMargin
        e.Graphics.DrawString(strBuf, PrtFont, Brushes.Black, Xpos, TopMargin)

        '    大福帳印刷
        strBuf = "Page " & Format(PageNumber, "")
        Xpos = LeftMargin + PrintWidth - e.Graphics.MeasureString(strBuf, PrtFont).Width
        e.Graphics.DrawString(strBuf, PrtFont, Brushes.Black, Xpos, TopMargin)

        ' Moves the table start down by 1.2 times the "Page n" text height, leaving a gap under
        ' the header text.
        PrintTop = PrintTop + e.Graphics.MeasureString(strBuf, PrtFont).Height * 1.2

        PrintTopLine(sender, e)
        ' Row slots are 1-based, so PrintRow = 1 puts the first row at exactly PrintTop.
        PrintRow = 1

        ' The item title bar appears only when the item starts on this page (dNo = 0); a continued
        ' item gets just the column header.
        If dNo = 0 Then PrintCodeTitle(ItemsCount, sender, e)

        PrintTableHeader(sender, e)

        Do While PrintRow <= PrintLines
            ' Runs when the current item has no rows left, including an item with Counts = 0 when
            ' SkipNoData is off, in which case a totals row is printed straight away.
            Do While dNo >= PrintItemsTables(ItemsCount).Counts
                PrintItemsTotal(sender, e)
                ' Resets the index so that the next item, or the next page, starts from that
                ' item's first row.
                dNo = 0
                ' If ChangePage is set, the function returns -1 right after the totals row,
                ' without moving to the next item.
                If ChangePage Then
                    Exit Function
                End If

                ItemsCount = ItemsCount + 1
                If ItemsCount >= Counts Then
                    Exit Function
                End If
                If SkipNoData = True Then
                    Do While PrintItemsTables(ItemsCount).Counts = 0
                        ItemsCount = ItemsCount + 1
                        If ItemsCount >= Counts Then
                            Exit Function
                        End If
                    Loop
                End If
                ' The next item's title bar and header need two free slots. For example, with
                ' PrintLines = 40 and PrintRow = 39, the check 39 < 39 fails, so the function
                ' returns 0 and the new item starts on the next page with its title.
                If PrintRow < PrintLines - 1 Then
                    PrintCodeTitle(ItemsCount, sender, e)
                    PrintTableHeader(sender, e)
                Else
                    PrintBankPage = dNo
                    Exit Function
                End If
            Loop
            '
            dNo = PrintCodeDataLine(dNo, sender, e)
            ' When the page is full, a pending row is carried to the next page by returning dNo.
            ' If the item has just ended, its totals row is drawn below the last slot and -1 is
            ' returned.
            If PrintRow >= PrintLines Then
                If dNo < PrintItemsTables(ItemsCount).Counts Then
                    Exit Do
                Else
                    PrintItemsTotal(sender, e)
                    PrintBankPage = -1
                    Exit Function
                End If
            End If
        Loop

        ' Reached when the loop exits with rows still pending; dNo is the first row the next page
        ' must print.
        PrintBankPage = dNo

    End Function

    Private Sub PrintTopLine(sender As Object, e As System.Drawing.Printing.PrintPageEventArgs)
        ' Draws a horizontal rule across the full table width, from LeftMargin to the right edge
        ' tColPos(tCols).
        e.Graphics.DrawLine(Pens.Black, LeftMargin, PrintTop, tColPos(tCols), PrintTop)
    End Sub

    ''' <summary>
    ''' Draws the column-title row: vertical separators, both outer edges, a bottom rule, and each
    ''' btColTitle entry inset from its column's left edge.
    ''' </summary>
    Private Sub PrintTableHeader(sender As Object, e As System.Drawing.Printing.PrintPageEventArgs)
        '
        '   カラムタイトル表
        '
        Dim i As Integer
        Dim strBuf As String
        Dim Xpos As Integer
        Dim Xpos2 As Integer
        Dim Ypos As Integer
        Dim Ypos2 As Integer
        Dim xOffset As Integer
        Dim yOffset As Integer

        '   タイトル・白抜き用黒枠 用枠線座標計算
        Ypos = PrintLineHeight * (PrintRow - 1) + PrintTop
        Ypos2 = Ypos + PrintLineHeight

        '   タイトル・白抜き用黒枠 の描画
        For i = 0 To tCols - 1
            ' tColPos holds tCols + 1 edges; this loop draws the left edge of each column, and the
            ' right outer edge is drawn separately below.
            Xpos = tColPos(i)
            e.Graphics.DrawLine(Pens.Black, Xpos, Ypos, Xpos, Ypos2)
        Next i

        '   タイトル用 左右端線引き
        Ypos = PrintLineHeight * (PrintRow - 1) + PrintTop
        Ypos2 = Ypos + PrintLineHeight
        Xpos = tColPos(0)
        e.Graphics.DrawLine(Pens.Black, Xpos, Ypos, Xpos, Ypos2)

        Xpos = tColPos(tCols)
        e.Graphics.DrawLine(Pens.Black, Xpos, Ypos, Xpos, Ypos2)

        '   タイトル・白抜き用黒枠 上線の描画
        Xpos = LeftMargin
        Xpos2 = tColPos(tCols)
        ' The bottom rule sits at PrintRow * PrintLineHeight + PrintTop, which is the top of the
        ' next row slot.
        Ypos = PrintLineHeight * PrintRow + PrintTop
        Ypos2 = Ypos
        e.Graphics.DrawLine(Pens.Black, Xpos, Ypos, Xpos2, Ypos2)

        xOffset = PixelCount(PrtFont.Size, 0.3)
        yOffset = PixelCount(PrtFont.Size, 0.5)

        Ypos = PrintLineHeight * (PrintRow - 1) + PrintTop + yOffset
        For i = 0 To tCols - 1
            Xpos = tColPos(i) + xOffset
            strBuf = btColTitle(i)
            e.Graphics.DrawString(strBuf, PrtFont, Brushes.Black, Xpos, Ypos)
        Next i
        PrintRow = PrintRow + 1

    End Sub

    ''' <summary>
    ''' Draws a light-gray bar across the full width with an outline, holding the item's Code in
    ''' column 2 and its opening balance in column 3.
    ''' </summary>
    Private Sub PrintCodeTitle(iCount As Integer, sender As Object, e As System.Drawing.Printing.PrintPageEventArgs)
        '
        '   カラムタイトル表
        '
        Dim Xpos As Integer
        Dim Ypos As Integer
        Dim strBuf As String
        Dim xOffset As Integer
        Dim yOffset As Integer

        '   タイトル・白抜き用黒枠 用枠線座標計算
        Ypos = PrintLineHeight * (PrintRow - 1) + PrintTop
        ' The fill is drawn before the outline so that the border stays visible on top of the
        ' gray.
        e.Graphics.FillRectangle(Brushes.LightGray, LeftMargin, Ypos, tColPos(tCols) - LeftMargin, PrintLineHeight)

        Ypos = PrintLineHeight * (PrintRow - 1) + PrintTop
        e.Graphics.DrawRectangle(Pens.Black, LeftMargin, Ypos, tColPos(tCols) - LeftMargin, PrintLineHeight)

        xOffset = PixelCount(PrtFont.Size, 0.3)
        yOffset = PixelCount(PrtFont.Size, 0.5)

        Ypos = PrintLineHeight * (PrintRow - 1) + yOffset + PrintTop
        Xpos = tColPos(2) + xOffset
        strBuf = PrintItemsTables(iCount).Code
        e.Graphics.DrawString(strBuf, PrtFont, Brushes.Black, Xpos, Ypos)

        Ypos = PrintLineHeight * (PrintRow - 1) + yOffset + PrintTop
        Xpos = tColPos(3) + xOffset
        strBuf = "月初資産 : " & Format(PrintItemsTables(iCount).Budget, "")
        e.Graphics.DrawString(strBuf, PrtFont, Brushes.Black, Xpos, Ypos)

        PrintRow = PrintRow + 1

    End Sub

    ''' <summary>
    ''' Prints row No of item ItemsCount with grid lines, then advances PrintRow and returns No + 1
    ''' so the caller can step through the rows.
    ''' </summary>
    Private Function PrintCodeDataLine(No As Integer, sender As Object, e As System.Drawing.Printing.PrintPageEventArgs) As Integer
        '
        '   Journal Data 印刷
        '
        Dim Code As Integer
        Dim GrpID As Integer
        Dim i As Integer
        Dim Xpos As Integer
        Dim Xpos2 As Integer
        Dim Ypos As Integer
        Dim Ypos2 As Integer
        Dim Xname As String
        Dim strBuf As String
        Dim xOffset As Integer
        Dim yOffset As Integer

        '   枠線座標計算
        Ypos = PrintLineHeight * (PrintRow - 1) + PrintTop
        Ypos2 = Ypos + PrintLineHeight

        '   枠線の描画
        For i = 0 To tCols - 1
            Xpos = tColPos(i)
            e.Graphics.DrawLine(Pens.Black, Xpos, Ypos, Xpos, Ypos2)
        Next i

        '   左右端線引き
        Ypos = PrintLineHeight * (PrintRow - 1) + PrintTop
        Ypos2 = Ypos + PrintLineHeight
        Xpos = tColPos(0)
        e.Graphics.DrawLine(Pens.Black, Xpos, Ypos, Xpos, Ypos2)

        Xpos = tColPos(tCols)
        e.Graphics.DrawLine(Pens.Black, Xpos, Ypos, Xpos, Ypos2)

        '   上線の描画
        Xpos = LeftMargin
        Xpos2 = tColPos(tCols)
        Ypos = PrintLineHeight * PrintRow + PrintTop
        Ypos2 = Ypos
        e.Graphics.DrawLine(Pens.Black, Xpos, Ypos, Xpos2, Ypos2)

        '文字列取り出し
        xOffset = PixelCount(PrtFont.Size, 0.1)
        yOffset = PixelCount(PrtFont.Size, 0.5)

        strBuf = Format(PrintItemsTables(ItemsCount).Day(No), "")

        Ypos = PrintLineHeight * (PrintRow - 1) + PrintTop + yOffset
        ' Centers the day number horizontally on tColSize(0) * 2 less the text width, halved, and
        ' then shifts it right by a further PixelCount offset.
        Xpos = CType(tColPos(0) + (tColSize(0) * 2 - e.Graphics.MeasureString(strBuf, PrtFont).Width) / 2 _
                             + PixelCount(PrtFont.Size, 0.8), Integer)
        e.Graphics.DrawString(strBuf, PrtFont, Brushes.Black, Xpos, Ypos)

        ' The weekday name is derived from ToYear and ToMonth together with the row's day, so
        ' every row is assumed to fall in that month.
        Xname = DayName(ToYear, ToMonth, PrintItemsTables(ItemsCount).Day(No))
        Xpos = tColPos(1) + PixelCount(PrtFont.Size, 0.25)
        e.Graphics.DrawString(Xname, PrtFont, Brushes.Black, Xpos, Ypos)

        GrpID = PrintItemsTables(ItemsCount).PayGrp(No)
        Code = PrintItemsTables(ItemsCount).PayCode(No)
        ' Chooses the counterpart label by group. Cash uses a fixed text, while item, bank and
        ' card codes are looked up by name, and an empty name or an unknown group prints an
        ' "undefined" label.
        If GrpID = clCash Then
            strBuf = "現金"
        ElseIf GrpID = clItem Then
            strBuf = GetCodeName(Code)
            If strBuf = "" Then strBuf = "未定義科目"
        ElseIf GrpID = clBank Then
            strBuf = GetBankName(Code)
            If strBuf = "" Then strBuf = "未定義口座"
        ElseIf GrpID = clCard Then
            strBuf = GetCardName(Code)
            If strBuf = "" Then strBuf = "未定義カード"
        Else
            strBuf = "未定義科目"
        End If
        Xpos = tColPos(2) + xOffset
        e.Graphics.DrawString(strBuf, PrtFont, Brushes.Black, Xpos, Ypos)

        strBuf = PrintItemsTables(ItemsCount).Item(No)
        Xpos = tColPos(3) + xOffset
        e.Graphics.DrawString(strBuf, PrtFont, Brushes.Black, Xpos, Ypos)

        ' An InOut value of 1 puts the amount in column 4; any other value puts it in column 5.
        If PrintItemsTables(ItemsCount).InOut(No) = 1 Then
            ' RSet pads the formatted amount on the left with spaces to tColSize * 2 characters,
            ' so digits line up at the right. For example, RSet("1,234", 8) gives "   1,234".
            strBuf = RSet(Format(PrintItemsTables(ItemsCount).Account(No), "#,##0"), CType(tColSize(4) * 2, Integer))
            Xpos = tColPos(4) - xOffset
            e.Graphics.DrawString(strBuf, PrtFont, Brushes.Black, Xpos, Ypos)
        Else
            strBuf = RSet(Format(PrintItemsTables(ItemsCount).Account(No), "#,##0"), CType(tColSize(5) * 2, Integer))
            Xpos = tColPos(5) - xOffset
            e.Graphics.DrawString(strBuf, PrtFont, Brushes.Black, Xpos, Ypos)
        End If

        strBuf = RSet(Format(PrintItemsTables(ItemsCount).Residual(No), "#,##0"), CType(tColSize(6) * 2, Integer))
        Xpos = tColPos(6) - xOffset

        ' A negative running balance is printed in red.
        If PrintItemsTables(ItemsCount).Residual(No) >= 0 Then
            e.Graphics.DrawString(strBuf, PrtFont, Brushes.Black, Xpos, Ypos)
        Else
            e.Graphics.DrawString(strBuf, PrtFont, Brushes.Red, Xpos, Ypos)
        End If

        strBuf = PrintItemsTables(ItemsCount).Comment(No)
        Xpos = tColPos(7) + xOffset
        e.Graphics.DrawString(strBuf, PrtFont, Brushes.Black, Xpos, Ypos)

        '      現在行数計算
        PrintRow = PrintRow + 1

        PrintCodeDataLine = No + 1

    End Function

    ''' <summary>
    ''' Draws the item's totals row, with vertical lines only at edges 3 to 6 so that columns 0 to 2
    ''' form one blank cell.
    ''' </summary>
    Private Sub PrintItemsTotal(sender As Object, e As System.Drawing.Printing.PrintPageEventArgs)

        Dim i As Integer
        Dim strBuf As String
        Dim Xpos As Integer
        Dim Xpos2 As Integer
        Dim Ypos As Integer
        Dim Ypos2 As Integer
        Dim xOffset As Integer
        Dim yOffset As Integer

        '   枠線座標計算
        Ypos = PrintLineHeight * (PrintRow - 1) + PrintTop
        Ypos2 = Ypos + PrintLineHeight

        '   枠線の描画
        For i = 3 To 6
            Xpos = tColPos(i)
            e.Graphics.DrawLine(Pens.Black, Xpos, Ypos, Xpos, Ypos2)
        Next i

        '   左右端線引き
        Ypos = PrintLineHeight * (PrintRow - 1) + PrintTop
        Ypos2 = Ypos + PrintLineHeight
        Xpos = tColPos(0)
        e.Graphics.DrawLine(Pens.Black, Xpos, Ypos, Xpos, Ypos2)

        Xpos = tColPos(tCols)
        e.Graphics.DrawLine(Pens.Black, Xpos, Ypos, Xpos, Ypos2)

        '   上線の描画
        Xpos = LeftMargin
        Xpos2 = tColPos(tCols)
        Ypos = PrintLineHeight * PrintRow + PrintTop
        Ypos2 = Ypos
        e.Graphics.DrawLine(Pens.Black, Xpos, Ypos, Xpos2, Ypos2)

        '文字列取り出し
        xOffset = PixelCount(PrtFont.Size, 0.1)
        yOffset = PixelCount(PrtFont.Size, 0.5)

        Ypos = PrintLineHeight * (PrintRow - 1) + PrintTop + yOffset
        Xpos = tColPos(3) + xOffset
        strBuf = "　合　　　　計"
        e.Graphics.DrawString(strBuf, PrtFont, Brushes.Black, Xpos, Ypos)

        ' Each total is drawn only when it is nonzero, so an empty side leaves its cell blank; a
        ' negative total is printed in red.
        If PrintItemsTables(ItemsCount).InTotals <> 0 Then
            strBuf = RSet(Format(PrintItemsTables(ItemsCount).InTotals, "#,##0"), _
                       CType(tColSize(4) * 2, Integer))
            Xpos = tColPos(4) - xOffset
            If PrintItemsTables(ItemsCount).InTotals >= 0 Then
                e.Graphics.DrawString(strBuf, PrtFont, Brushes.Black, Xpos, Ypos)
            Else
                e.Graphics.DrawString(strBuf, PrtFont, Brushes.Red, Xpos, Ypos)
            End If
        End If

        If PrintItemsTables(ItemsCount).OutTotals <> 0 Then
            strBuf = RSet(Format(PrintItemsTables(ItemsCount).OutTotals, "#,##0"), _
                       CType(tColSize(5) * 2, Integer))
            Xpos = tColPos(5) - xOffset
            If PrintItemsTables(ItemsCount).OutTotals >= 0 Then
                e.Graphics.DrawString(strBuf, PrtFont, Brushes.Black, Xpos, Ypos)
            Else
                e.Graphics.DrawString(strBuf, PrtFont, Brushes.Red, Xpos, Ypos)
            End If
        End If

        '   現在行数計算
        PrintRow = PrintRow + 1

    End Sub

End Module
