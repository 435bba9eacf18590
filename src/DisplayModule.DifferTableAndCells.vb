' Builds a year-long budget table from the twelve monthly files, turns the year's settle amounts
' into differences from that budget, and draws single cells of the day-based views.
' SetupDifferTable saves the current book and reads each month's codes into separate income and
' outgo row lists. It copies those lists into YearBudgetTotals, with a total row closing each
' section, then sets the scroll range, restores the book and rewrites YearSettleTotals in place as
' differences. DisplayDifferTotals draws those rows from the shared scroll offset
' TotalBudgetTopPos, so SetupDifferTable must run first. WriteNumber, WriteDate and WriteText each
' take column positions, sizes and background from DispStatus, paint the cell, draw the text, and
' ignore rows at or beyond LinesInPage.
Option Strict Off
Option Explicit On

Partial Module DisplayModule

    '--- コード別合計表をセットアップする
    Public Sub SetupDifferTable(ByVal Pos As Integer)
        Dim Cnt As Integer
        Dim MatchFlag As Boolean
        Dim TotalInCnt As Integer
        Dim TotalOutCnt As Integer
        Dim i, j, k As Integer
        Dim total, gtotal As Long
        Dim b1(), b2() As BudgetType

        ' DispReady is cleared first and set again only at the very end, so every early exit
        ' leaves it False. SaveBook runs before any monthly file is read, and every exit after
        ' that point calls RestoreBook(True), except the exit taken when CountYearNames fails.
        DispReady = False
        Call SaveBook()

        ' The first pass only collects the names of the year to size the arrays, and the files are
        ' read again below to fill them. A bad file in either pass ends the routine before
        ' YearBudgetTotals is touched.
        If Not CountYearNames(TotalInCnt, TotalOutCnt) Then Exit Sub
        ' Each group gets one slot per name used in any month, plus a last slot at index
        ' TotalInCnt or TotalOutCnt reserved for the monthly total row. If no month has income
        ' codes, TotalInCnt is 0 and the income section is just its total row.
        ReDim b1(0 To TotalInCnt)
        ReDim b2(0 To TotalOutCnt)
        ' Every row, the total rows included, gets twelve month cells, with index 0 for month 1.
        For i = 0 To TotalInCnt
            ReDim b1(i).Budget(0 To 11)
        Next i
        For i = 0 To TotalOutCnt
            ReDim b2(i).Budget(0 To 11)
        Next i
        ' Each total row carries the Type of its section, 1 for income and 2 for outgo. The settle
        ' step below negates the months of Type 2 rows.
        b1(TotalInCnt).Name = "　収　入　合　計"
        b1(TotalInCnt).Type = 1
        b2(TotalOutCnt).Name = "　支　出　合　計"
        b2(TotalOutCnt).Type = 2

        ' Each pass loads month j+1 through ReadMonthlyFile and then walks Code(0) to
        ' Code(CodeCounts - 1). total and gtotal restart at zero for every month.
        For j = 0 To 11
            total = 0 : gtotal = 0
            If ReadMonthlyFile(j + 1, DataFileName(j)) = True Then
                For k = 0 To CodeCounts - 1
                    ' Codes whose Group is IncomeGroup go to b1, and every other code goes to b2.
                    ' A name already placed in an earlier month reuses its row, so one name keeps
                    ' the same row across the year. An unseen name takes the first row whose Name
                    ' is still empty, in order of first appearance.
                    If Code(k).Group = IncomeGroup Then
                        MatchFlag = False
                        ' The search stops at TotalInCnt - 1, so the reserved total row is never
                        ' matched or filled.
                        For i = 0 To TotalInCnt - 1
                            If b1(i).Name = Code(k).Name Then
                                b1(i).Budget(j) = Code(k).Budget
                                total = total + Code(k).Budget
                                MatchFlag = True
                                Exit For
                            End If
                        Next i
                        ' If no row matches and none is empty, the code is dropped, and its amount
                        ' is not added to the month total either.
                        If MatchFlag = False Then
                            For i = 0 To TotalInCnt - 1
                                If b1(i).Name = "" Then
                                    b1(i).Name = Code(k).Name
                                    b1(i).Type = 1
                                    b1(i).Budget(j) = Code(k).Budget
                                    total = total + Code(k).Budget
                                    Exit For
                                End If
                            Next i
                        End If
                    Else
                        ' Same placement as for income, using b2 and the limit TotalOutCnt - 1.
                        MatchFlag = False
                        For i = 0 To TotalOutCnt - 1
                            If b2(i).Name = Code(k).Name Then
                                b2(i).Budget(j) = Code(k).Budget
                                gtotal = gtotal + Code(k).Budget
                                MatchFlag = True
                                Exit For
                            End If
                        Next i
                        If MatchFlag = False Then
                            For i = 0 To TotalOutCnt - 1
                                If b2(i).Name = "" Then
                                    b2(i).Name = Code(k).Name
                                    b2(i).Type = 2
                                    b2(i).Budget(j) = Code(k).Budget
                                    gtotal = gtotal + Code(k).Budget
                                    Exit For
                                End If
                            Next i
                        End If
                    End If
                Next k
            Else
                ' A bad month aborts the whole table. The book is restored, and YearBudgetTotals
                ' keeps its previous contents.
                MsgBox(Format(j + 1, "") & "月ファイルが不正です。", MsgBoxStyle.Exclamation)
                Call RestoreBook(True)
                Exit Sub
            End If
            ' The total rows hold only the amounts that were actually placed in rows this month.
            b1(TotalInCnt).Budget(j) = total
            b2(TotalOutCnt).Budget(j) = gtotal
        Next j

        ' Rows are laid out as all income rows, the income total, all outgo rows, then the outgo
        ' total. Example: TotalInCnt 3 and TotalOutCnt 5 give ten rows: 0-2 income, 3 income
        ' total, 4-8 outgo, 9 outgo total. So TotalBudgetLines is 10, DivLine1 is 3 and DivLine2
        ' is 9.
        ReDim YearBudgetTotals(0 To TotalInCnt + TotalOutCnt + 1)
        Cnt = 0
        For i = 0 To TotalInCnt + TotalOutCnt + 1
            ReDim YearBudgetTotals(i).Budget(0 To 11)
        Next i

        For j = 0 To TotalInCnt
            YearBudgetTotals(Cnt) = b1(j)
            Cnt = Cnt + 1
        Next j
        For j = 0 To TotalOutCnt
            YearBudgetTotals(Cnt) = b2(j)
            Cnt = Cnt + 1
        Next j

        TotalBudgetLines = TotalInCnt + TotalOutCnt + 2
        DivLine1 = TotalInCnt
        DivLine2 = TotalInCnt + TotalOutCnt + 1

        ' Scroll state is recomputed only when Pos is negative. For Pos of zero or more,
        ' TotalBudgetTop, TotalBudgetTopPos and the scroll bar keep their current values.
        If Pos < 0 Then
            ' TotalBudgetTop is the highest first row that still fills the page. When the rows
            ' exactly fill the page, this branch sets both values to 0 and shows the bar, but the
            ' next test hides it again.
            If TotalBudgetLines >= LinesInPage Then
                FormMain.VScrollBar1.Visible = True
                TotalBudgetTop = TotalBudgetLines - LinesInPage
                TotalBudgetTopPos = 0
            Else
                TotalBudgetTop = -1
                TotalBudgetTopPos = -1
            End If
            ' The bar maximum adds ScrollBottomHeight and 2 to the row overflow. Example: 30 rows
            ' with LinesInPage 25 give TotalBudgetTop 5, TopPos 0 and Maximum 5 + 7 + 2 = 14.
            If TotalBudgetLines > LinesInPage Then
                If TotalBudgetTopPos > TotalBudgetTop Then TotalBudgetTopPos = TotalBudgetTop
                ScrollBottomHeight = 7
                FormMain.VScrollBar1.Maximum = TotalBudgetLines - LinesInPage + ScrollBottomHeight + 2
                FormMain.VScrollBar1.Minimum = 0
                FormMain.VScrollBar1.Value = TotalBudgetTopPos
                FormMain.VScrollBar1.Visible = True
            Else
                FormMain.VScrollBar1.Visible = False
            End If
        End If
        ' Restores the book saved at the start, now that all twelve monthly files have been read.
        Call RestoreBook(True)

        '> 集計の項目がなかはチェックする
        Call SetupSettleTable(0, False)
        ' Settle rows are paired with budget rows by exact Name, and only the first matching
        ' budget row is used. A settle row with no matching name keeps its values unchanged.
        For i = 0 To TotalSettleLines - 1
            For j = 0 To TotalBudgetLines - 1
                If YearSettleTotals(i).Name = YearBudgetTotals(j).Name Then
                    total = 0
                    For k = 0 To 11
                        ' Each month becomes the settle amount minus the budget, and on Type 2
                        ' rows the sign is flipped to budget minus settle. Example: settle 120
                        ' against budget 100 gives 20 on a Type 1 row and -20 on a Type 2 row. A
                        ' positive value therefore means above budget on Type 1 rows and below
                        ' budget on Type 2 rows.
                        YearSettleTotals(i).Month(k) = YearSettleTotals(i).Month(k) - YearBudgetTotals(j).Budget(k)
                        If YearSettleTotals(i).Type = 2 Then YearSettleTotals(i).Month(k) = -YearSettleTotals(i).Month(k)
                        total = total + YearSettleTotals(i).Month(k)
                    Next k
                    ' Total is the sum of the twelve converted months and replaces the row's
                    ' earlier Total.
                    YearSettleTotals(i).Total = total
                    Exit For
                End If
            Next j
        Next i
        ' Printing and CSV export become available only once the converted rows exist.
        FormMain.FilePrintTableMenu.Enabled = True
        FormMain.FileSaveAsCSVMenu.Enabled = True
        FormMain.ButtonPrint.Enabled = True
        FormMain.ButtonCSV.Enabled = True
        FormMain.ButtonPrint.BackColor = Color.White
        FormMain.ButtonCSV.BackColor = Color.White
        DispReady = True
    End Sub

    Public Sub DisplayDifferTotals()
        Dim LineCounter As Integer
        Dim Cnt As Integer

        Call InitTable(TotalDiffer)
        LineCounter = 0
        ' Rows before TotalBudgetTopPos are skipped, and the rest are numbered from screen row 0.
        ' With TotalBudgetTopPos at -1 nothing is skipped. The loop runs over TotalSettleLines,
        ' while the offset it uses was computed from the budget row count.
        For Cnt = 0 To TotalSettleLines - 1
            If Cnt < TotalBudgetTopPos Then
            Else
                Call WriteDifferTotal(g1, Cnt, LineCounter)
                LineCounter = LineCounter + 1
            End If
        Next Cnt
    End Sub

    ''' <summary>
    ''' Paints one numeric cell in the column table of the current view. bClr fills the cell, inset
    ''' by one pixel, and then No is drawn in Clr, centered by default or right-aligned when
    ''' CenterAlign is False.
    ''' </summary>
    Public Sub WriteNumber(ByVal g As Graphics, ByVal Col As Integer, ByVal Row As Integer, ByVal No As Integer, ByVal Clr As Color, ByVal bClr As Color, Optional ByVal CenterAlign As Boolean = True)
        Dim fnt As New Font(myFontName, myFontSize, FontStyle.Regular)
        Dim w As Integer
        Dim s As String
        Dim x, y, X_OFF, W_OFF, H_OFF, Y_OFF As Integer

        '> 領域外かどうかをチェック
        If Row >= LinesInPage Then Exit Sub
        ' X_OFF is the right margin for aligned text, and Y_OFF lifts the text above the bottom of
        ' the row. Both scale with myFontSize through PixelCount.
        X_OFF = PixelCount(myFontSize, 0.2)
        Y_OFF = PixelCount(myFontSize, 1.25)
        ' Format(No, "") gives the plain digits, with a leading minus for negative numbers, and w
        ' counts those characters.
        s = Format(No, "")
        w = s.Length
        Select Case DispStatus
            Case Account
                x = aColPos(Col) + 1
                y = LineHeight * Row + 1
                W_OFF = PixelCount(myFontSize, aColSize(Col)) - 1
                H_OFF = LineHeight - 2
                g.FillRectangle(New SolidBrush(bClr), x, y, W_OFF, H_OFF)
                If CenterAlign = False Then
                    ' The text width is taken as PixelCount of half the character count; because /
                    ' returns a Double, five characters count as 2.5. Right alignment ends the
                    ' text X_OFF before the next column's left edge, and centering splits the
                    ' leftover width. Example: a column from 100 to 200 with text width 30 starts
                    ' at 100 + (200 - 100 - 30) / 2 = 135.
                    x = aColPos(Col + 1) - PixelCount(myFontSize, w / 2) - X_OFF
                Else
                    x = aColPos(Col) + (aColPos(Col + 1) - aColPos(Col) - PixelCount(myFontSize, w / 2)) / 2
                End If
                y = LineHeight * Row + LineHeight - Y_OFF
            ' Deposit, Credit, Cash and DataTable repeat the same layout using the b, c, cs and dd
            ' column tables.
            Case Deposit
                x = bColPos(Col) + 1
                y = LineHeight * Row + 1
                W_OFF = PixelCount(myFontSize, bColSize(Col)) - 1
                H_OFF = LineHeight - 2
                g.FillRectangle(New SolidBrush(bClr), x, y, W_OFF, H_OFF)
                If CenterAlign = False Then
                    x = bColPos(Col + 1) - PixelCount(myFontSize, w / 2) - X_OFF
                Else
                    x = bColPos(Col) + (bColPos(Col + 1) - bColPos(Col) - PixelCount(myFontSize, w / 2)) / 2
                End If
                y = LineHeight * Row + LineHeight - Y_OFF
            Case Credit
                x = cColPos(Col) + 1
                y = LineHeight * Row + 1
                W_OFF = PixelCount(myFontSize, cColSize(Col)) - 1
                H_OFF = LineHeight - 2
                g.FillRectangle(New SolidBrush(bClr), x, y, W_OFF, H_OFF)
                If CenterAlign = False Then
                    x = cColPos(Col + 1) - PixelCount(myFontSize, w / 2) - X_OFF
                Else
                    x = cColPos(Col) + (cColPos(Col + 1) - cColPos(Col) - PixelCount(myFontSize, w / 2)) / 2
                End If
                y = LineHeight * Row + LineHeight - Y_OFF
            Case Cash
                x = csColPos(Col) + 1
                y = LineHeight * Row + 1
                W_OFF = PixelCount(myFontSize, csColSize(Col)) - 1
                H_OFF = LineHeight - 2
                g.FillRectangle(New SolidBrush(bClr), x, y, W_OFF, H_OFF)
                If CenterAlign = False Then
                    x = csColPos(Col + 1) - PixelCount(myFontSize, w / 2) - X_OFF
                Else
                    x = csColPos(Col) + (csColPos(Col + 1) - csColPos(Col) - PixelCount(myFontSize, w / 2)) / 2
                End If
                y = LineHeight * Row + LineHeight - Y_OFF
            Case DataTable
                x = ddColPos(Col) + 1
                y = LineHeight * Row + 1
                W_OFF = PixelCount(myFontSize, ddColSize(Col)) - 1
                H_OFF = LineHeight - 2
                g.FillRectangle(New SolidBrush(bClr), x, y, W_OFF, H_OFF)
                If CenterAlign = False Then
                    x = ddColPos(Col + 1) - PixelCount(myFontSize, w / 2) - X_OFF
                Else
                    x = ddColPos(Col) + (ddColPos(Col + 1) - ddColPos(Col) - PixelCount(myFontSize, w / 2)) / 2
                End If
                y = LineHeight * Row + LineHeight - Y_OFF
        End Select
        g.DrawString(s, fnt, New SolidBrush(Clr), x, y)
    End Sub

    ''' <summary>
    ''' Paints the day number dd in column 2 and its weekday name in column 3. Both cells use the
    ''' current view's own background colour rather than a caller's.
    ''' </summary>
    Private Sub WriteDate(ByVal g As Graphics, ByVal Row As Integer, ByVal dd As Integer)
        Dim fnt As New Font(myFontName, myFontSize, FontStyle.Regular)
        Dim str As String
        Dim w As String
        Dim Clr, bClr As Color
        Dim x, y, X_OFF, W_OFF, H_OFF, Y_OFF As Integer

        '> 領域外かどうかをチェック
        If Row >= LinesInPage Then Exit Sub
        str = DayName(ToYear, ToMonth, dd)
        ' Clr here is the text colour for both the day number and the weekday name: red for 日,
        ' blue for 土, black otherwise. bClr is the cell background of the current view.
        If str = "日" Then
            Clr = Color.Red
        ElseIf str = "土" Then
            Clr = Color.Blue
        Else
            Clr = Color.Black
        End If
        ' X_OFF is 0.2 units here for the day number and is reset to 0.5 for the weekday column
        ' below. Y_OFF is shared by both cells.
        X_OFF = PixelCount(myFontSize, 0.2)
        Y_OFF = PixelCount(myFontSize, 1.25)
        Select Case DispStatus
            Case Account
                x = aColPos(2) + 1
                y = LineHeight * Row + 1
                W_OFF = PixelCount(myFontSize, aColSize(2)) - 1
                H_OFF = LineHeight - 2
                bClr = AccountColor
                g.FillRectangle(New SolidBrush(bClr), x, y, W_OFF, H_OFF)
                x = aColPos(2) + X_OFF
                y = LineHeight * (Row + 1) - Y_OFF
            Case Deposit
                x = bColPos(2) + 1
                y = LineHeight * Row + 1
                W_OFF = PixelCount(myFontSize, bColSize(2)) - 1
                H_OFF = LineHeight - 2
                bClr = BankColor
                g.FillRectangle(New SolidBrush(bClr), x, y, W_OFF, H_OFF)
                x = bColPos(2) + X_OFF
                y = LineHeight * (Row + 1) - Y_OFF
            Case Credit
                x = cColPos(2) + 1
                y = LineHeight * Row + 1
                W_OFF = PixelCount(myFontSize, cColSize(2)) - 1
                H_OFF = LineHeight - 2
                bClr = CardColor
                g.FillRectangle(New SolidBrush(bClr), x, y, W_OFF, H_OFF)
                x = cColPos(2) + X_OFF
                y = LineHeight * (Row + 1) - Y_OFF
            Case Cash
                x = csColPos(2) + 1
                y = LineHeight * Row + 1
                W_OFF = PixelCount(myFontSize, csColSize(2)) - 1
                H_OFF = LineHeight - 2
                bClr = CashColor
                g.FillRectangle(New SolidBrush(bClr), x, y, W_OFF, H_OFF)
                x = csColPos(2) + X_OFF
                y = LineHeight * (Row + 1) - Y_OFF
            Case DataTable
                x = ddColPos(2) + 1
                y = LineHeight * Row + 1
                W_OFF = PixelCount(myFontSize, ddColSize(2)) - 1
                H_OFF = LineHeight - 2
                bClr = DataColor
                g.FillRectangle(New SolidBrush(bClr), x, y, W_OFF, H_OFF)
                x = ddColPos(2) + X_OFF
                y = LineHeight * (Row + 1) - Y_OFF
        End Select
        w = Format(dd, "")
        ' Shorter numbers are pushed right so that they line up with longer ones. dd below 10
        ' moves by 2 X_OFF, and dd below 100 moves by one X_OFF.
        If dd < 10 Then
            x = x + 2 * X_OFF
        ElseIf dd < 100 Then
            x = x + X_OFF
        End If
        g.DrawString(w, fnt, New SolidBrush(Clr), x, y)

        ' The weekday name starts 0.5 units in from column 3 and uses the same Clr as the day
        ' number.
        X_OFF = PixelCount(myFontSize, 0.5)
        Select Case DispStatus
            Case Account
                x = aColPos(3) + 1
                y = LineHeight * Row + 1
                W_OFF = PixelCount(myFontSize, aColSize(3)) - 1
                H_OFF = LineHeight - 2
                bClr = AccountColor
                g.FillRectangle(New SolidBrush(bClr), x, y, W_OFF, H_OFF)
                x = aColPos(3) + X_OFF
                y = LineHeight * (Row + 1) - Y_OFF
            Case Deposit
                x = bColPos(3) + 1
                y = LineHeight * Row + 1
                W_OFF = PixelCount(myFontSize, bColSize(3)) - 1
                H_OFF = LineHeight - 2
                bClr = BankColor
                g.FillRectangle(New SolidBrush(bClr), x, y, W_OFF, H_OFF)
                x = bColPos(3) + X_OFF
                y = LineHeight * (Row + 1) - Y_OFF
            Case Credit
                x = cColPos(3) + 1
                y = LineHeight * Row + 1
                W_OFF = PixelCount(myFontSize, cColSize(3)) - 1
                H_OFF = LineHeight - 2
                bClr = CardColor
                g.FillRectangle(New SolidBrush(bClr), x, y, W_OFF, H_OFF)
                x = cColPos(3) + X_OFF
                y = LineHeight * (Row + 1) - Y_OFF
            Case Cash
                x = csColPos(3) + 1
                y = LineHeight * Row + 1
                W_OFF = PixelCount(myFontSize, csColSize(3)) - 1
                H_OFF = LineHeight - 2
                bClr = CashColor
                g.FillRectangle(New SolidBrush(bClr), x, y, W_OFF, H_OFF)
                x = csColPos(3) + X_OFF
                y = LineHeight * (Row + 1) - Y_OFF
            Case DataTable
                x = ddColPos(3) + 1
                y = LineHeight * Row + 1
                W_OFF = PixelCount(myFontSize, ddColSize(3)) - 1
                H_OFF = LineHeight - 2
                bClr = DataColor
                g.FillRectangle(New SolidBrush(bClr), x, y, W_OFF, H_OFF)
                x = ddColPos(3) + X_OFF
                y = LineHeight * (Row + 1) - Y_OFF
        End Select
        g.DrawString(str, fnt, New SolidBrush(Clr), x, y)

    End Sub

    ''' <summary>
    ''' Paints a left-aligned text cell. The background always comes from the view's colour, not
    ''' from the caller, and the text starts X_OFF in from the column's left edge.
    ''' </summary>
    Private Sub WriteText(ByVal g As Graphics, ByVal Col As Integer, ByVal Row As Integer, ByVal Str As String, ByVal Clr As Color)
        Dim fnt As New Font(myFontName, myFontSize, FontStyle.Regular)
        Dim bClr As Color
        Dim x, y, Wi As Integer
        Dim X_OFF, W_OFF, H_OFF, Y_OFF As Integer

        '> 領域外かどうかをチェック
        If Row >= LinesInPage Then Exit Sub
        X_OFF = PixelCount(myFontSize, 0.2)
        Y_OFF = PixelCount(myFontSize, 1.25)
        Select Case DispStatus
            Case Account
                x = aColPos(Col) + 1
                y = LineHeight * Row + 1
                W_OFF = PixelCount(myFontSize, aColSize(Col)) - 1
                H_OFF = LineHeight - 2
                bClr = AccountColor
                g.FillRectangle(New SolidBrush(bClr), x, y, W_OFF, H_OFF)
                x = aColPos(Col) + X_OFF
                y = LineHeight * (Row + 1) - Y_OFF
                ' Wi is the column size in the same units that PixelCount takes, rounded by CInt.
                Wi = CInt(aColSize(Col))
            Case Deposit
                x = bColPos(Col) + 1
                y = LineHeight * Row + 1
                W_OFF = PixelCount(myFontSize, bColSize(Col)) - 1
                H_OFF = LineHeight - 2
                bClr = BankColor
                g.FillRectangle(New SolidBrush(bClr), x, y, W_OFF, H_OFF)
                x = bColPos(Col) + X_OFF
                y = LineHeight * (Row + 1) - Y_OFF
                Wi = CInt(bColSize(Col))
            Case Credit
                x = cColPos(Col) + 1
                y = LineHeight * Row + 1
                W_OFF = PixelCount(myFontSize, cColSize(Col)) - 1
                H_OFF = LineHeight - 2
                bClr = CardColor
                g.FillRectangle(New SolidBrush(bClr), x, y, W_OFF, H_OFF)
                x = cColPos(Col) + X_OFF
                y = LineHeight * (Row + 1) - Y_OFF
                Wi = CInt(cColSize(Col))
            Case Cash
                x = csColPos(Col) + 1
                y = LineHeight * Row + 1
                W_OFF = PixelCount(myFontSize, csColSize(Col)) - 1
                H_OFF = LineHeight - 2
                bClr = CashColor
                g.FillRectangle(New SolidBrush(bClr), x, y, W_OFF, H_OFF)
                x = csColPos(Col) + X_OFF
                y = LineHeight * (Row + 1) - Y_OFF
                Wi = CInt(csColSize(Col))
            Case DataTable
                x = ddColPos(Col) + 1
                y = LineHeight * Row + 1
                W_OFF = PixelCount(myFontSize, ddColSize(Col)) - 1
                H_OFF = LineHeight - 2
                bClr = DataColor
                g.FillRectangle(New SolidBrush(bClr), x, y, W_OFF, H_OFF)
                x = ddColPos(Col) + X_OFF
                y = LineHeight * (Row + 1) - Y_OFF
                Wi = CInt(ddColSize(Col))
        End Select
        ' The string is cut through CripString with that width before drawing. Reassigning the
        ' ByVal parameter keeps the change local to this call.
        Str = CripString(Str, Wi)
        g.DrawString(Str, fnt, New SolidBrush(Clr), x, y)
    End Sub

End Module
