' Draws the pages of a printed ledger onto the Graphics of a PrintPageEventArgs. Covered views:
' full-width transaction lists from four record tables, two side-by-side summary tables (income
' against payment, assets against debt) and twelve-month yearly totals tables. PrintEachTables is
' the per-page entry point: it draws the page header and section titles, then calls PrintFrame,
' which draws the grid and column headings and moves PrintTop down one row. It then dispatches on
' DispStatus to a row printer that fills at most PrintLines - 1 rows and returns the next record
' index. All layout state is module-wide (PrintTop, PrintRow, PageNumber, PrintLines,
' PrintLineHeight, PrintPos), so the header, frame and rows must run in that order for the shared
' row formula PrintTop + PrintLineHeight * (Row + 1) to land inside the grid.
Option Strict Off
Option Explicit On

Module PrintScreenModule

    ''' <summary>
    ''' Renders one page in three stages: header, grid, then rows. dNo is the record index to start
    ''' from. The returned value is the index after the last record this page consumed, so passing
    ''' it back for the next page resumes there. If DispStatus matches none of the cases, dNo comes
    ''' back unchanged.
    ''' </summary>
    Public Function PrintEachTables(ByVal dNo As Integer, ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) As Integer

        Dim Str As String
        Dim iX As Integer
        Dim hX As Integer
        Dim szX As SizeF
        Dim myFont As Font

        ' PrintTop is the vertical cursor for the rest of the page. The section titles, PrintFrame
        ' and every row printer compute their y from it, so it must be reset to TopMargin before
        ' anything advances it.
        PrintTop = TopMargin
        ' 発行日・時の表示
        If PageNumber = 1 Then
            ' Only page 1 gets the centred title and the date, both drawn above TopMargin; later
            ' pages begin with the table name.
            myFont = New Font(CommonModule.myFont.Name, 12)
            Str = FormMain.LabelTitle.Text
            szX = e.Graphics.MeasureString(Str, myFont)
            ' hX keeps the 12-point title height, rounded into an Integer. The title is placed 1.5
            ' of these heights above TopMargin and the date 1.2 heights above it.
            hX = szX.Height
            ' Centres across the whole paper width, not the print area. With PaperWidth 827 and a
            ' measured width of 200 the result is 313.5, which the Integer assignment rounds to
            ' 314.
            iX = CSng((PaperWidth - szX.Width) / 2)
            e.Graphics.DrawString(Str, myFont, Brushes.Black, iX, TopMargin - hX * 1.5)
            myFont = New Font(CommonModule.myFont.Name, PrtFontSize + 1)
            Str = DateStrings(CurrentYear, CurrentMonth, CurrentDay)
            ' Right-aligns the date so that it ends at LeftMargin + PrintWidth, the right edge of
            ' the print area. The page number below uses the same pattern.
            iX = CSng(LeftMargin + PrintWidth - e.Graphics.MeasureString(Str, myFont).Width)
            e.Graphics.DrawString(Str, myFont, Brushes.Black, iX, TopMargin - hX * 1.2)
        End If
        ' 表の名称の表示
        myFont = New Font(CommonModule.myFont.Name, PrtFontSize + 1)
        Str = FormMain.LabelTable.Text
        iX = LeftMargin
        ' The table name sits at TopMargin itself, on the same line as the page number drawn next.
        e.Graphics.DrawString(Str, myFont, Brushes.Black, iX, TopMargin)
        ' 頁番号の表示
        Str = "Page " & Format(PageNumber, "") & "/" & Format(PrintPages, "")
        iX = CSng(LeftMargin + PrintWidth - e.Graphics.MeasureString(Str, myFont).Width)
        e.Graphics.DrawString(Str, myFont, Brushes.Black, iX, TopMargin)
        ' The cursor moves down by 1.2 times the height measured in PrtFont, although the text was
        ' drawn in myFont, which is one point larger than PrtFontSize.
        PrintTop = PrintTop + e.Graphics.MeasureString(Str, PrtFont).Height * 1.2
        ' 収支計算書か資産内容かを判定
        If DispStatus = Settlement Then
            ' 収支計算書の印刷時
            If PageNumber = 1 Or IncomeCounts + 1 > PrintLines Then
                ' After page 1, the left title is repeated only while IncomeCounts + 1 (the items
                ' plus their total row) exceeds PrintLines. PrintFrame tests the same sum with >=
                ' for the frame itself, so when the two are equal the frame is drawn without this
                ' title.
                Str = TableIncome
                e.Graphics.DrawString(Str, myFont, Brushes.Black, LeftMargin, PrintTop)
            End If
            If PageNumber = 1 Or PaymentCounts + 1 > PrintLines Then
                Str = TablePayment
                ' The right half starts at LeftMargin + PrintWidth / 2 + 10, the same x that
                ' PrintFrame uses for the right table's border.
                e.Graphics.DrawString(Str, myFont, Brushes.Black, LeftMargin + PrintWidth / 2 + 10, PrintTop)
            End If
            ' PrintTop advances by one title height even when neither title was drawn. In that
            ' case Str still holds the page-number text, and its height is measured instead.
            PrintTop = PrintTop + e.Graphics.MeasureString(Str, myFont).Height * 1.2
        ElseIf DispStatus = Assets Then
            ' 資産内容の印刷時
            If PageNumber = 1 Or BankCounts + 1 > PrintLines Then
                ' Same scheme for the assets view, keyed on BankCounts for the left table and
                ' CardCounts for the right.
                Str = TableAsset
                e.Graphics.DrawString(Str, myFont, Brushes.Black, LeftMargin, PrintTop)
            End If
            If PageNumber = 1 Or CardCounts + 1 > PrintLines Then
                Str = TableDebt
                e.Graphics.DrawString(Str, myFont, Brushes.Black, LeftMargin + PrintWidth / 2 + 10, PrintTop)
            End If
            PrintTop = PrintTop + e.Graphics.MeasureString(Str, myFont).Height * 1.2
        End If
        ' 詳細表の枠の印刷
        PrintFrame(PrintTop, PrintLines, sender, e)
        ' 詳細表の内容（データ）の印刷
        Select Case DispStatus
            ' Each printer takes and returns the record index. The transaction and yearly-totals
            ' printers number rows from 0 per page, while Settlement and Assets use one index for
            ' both their left and right tables.
            Case Account
                dNo = PrintBook(dNo, sender, e)
            Case Deposit
                dNo = PrintBank(dNo, sender, e)
            Case Credit
                dNo = PrintCard(dNo, sender, e)
            Case Cash
                dNo = PrintCash(dNo, sender, e)
            Case Settlement
                dNo = PrintSettle(dNo, sender, e)
            Case Assets
                dNo = PrintAssets(dNo, sender, e)
            Case TotalSettle
                dNo = PrintSettleTotals(dNo, sender, e)
            Case TotalAssets
                dNo = PrintAssetsTotals(dNo, sender, e)
            Case TotalBudgets
                dNo = PrintBudgetsTotals(dNo, sender, e)
            Case TotalDiffer
                dNo = PrintDifferTotals(dNo, sender, e)
        End Select

        Return dNo

    End Function

    ''' <summary>
    ''' Draws the grid for the current view starting at PrintTop: a black rectangle PrintLines rows
    ''' high, light-gray row and column rules, and the column headings in the first row. At the end
    ''' PrintTop moves down one row, so the row printers' formula puts data row 0 into the grid's
    ''' second row. Positions are taken from PrintTop rather than the Top argument.
    ''' </summary>
    Private Sub PrintFrame(ByVal Top As Integer, ByVal Lines As Integer, ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs)

        Dim Str As String
        Dim Idx As Integer
        Dim xM As Integer
        Dim xG As Integer
        Dim yT As Integer
        Dim yB As Integer
        Dim ct As Integer
        Dim vG As Integer

        ' The four transaction views share one full-width layout, with column lefts from PrintPos
        ' and headings from PrintTitle.
        If DispStatus = Account Or DispStatus = Deposit Or DispStatus = Credit Or DispStatus = Cash Then
            ' 取引明細表の枠の印刷
            xM = LeftMargin
            yT = PrintTop
            xG = PrintWidth
            ' yB is a height here, not a coordinate, because DrawRectangle takes width and height.
            ' With PrintLineHeight 20 and 40 lines the box is 800 units tall.
            yB = PrintLineHeight * Lines
            e.Graphics.DrawRectangle(Pens.Black, xM, yT, xG, yB)
            xM = LeftMargin
            xG = xM + PrintWidth
            ' Only interior rules, 1 to Lines - 1, are drawn; the top and bottom edges come from
            ' the rectangle.
            For Idx = 1 To Lines - 1
                yT = PrintTop + PrintLineHeight * Idx
                yB = yT
                e.Graphics.DrawLine(Pens.LightGray, xM, yT, xG, yB)
            Next
            ' 列見出しの印刷
            ct = PixelCount(PrtFont.Size, 0.25)
            ' ct and vG come from PixelCount with the font size and the factors 0.25 and 1.25.
            ' Each heading starts ct to the right of its column's PrintPos and vG above the bottom
            ' of the first row.
            vG = PixelCount(PrtFont.Size, 1.25)
            For Idx = 0 To PrintCols - 1
                yT = PrintTop + PrintLineHeight - vG
                xM = PrintPos(Idx) + ct
                Str = PrintTitle(Idx)
                e.Graphics.DrawString(Str, PrtFont, Brushes.Black, xM, yT)
            Next
            yT = PrintTop
            yB = yT + PrintLineHeight * Lines
            ' Vertical rules start at column 1 because column 0's left edge is the side of the
            ' rectangle. Each rule spans the full grid height.
            For Idx = 1 To PrintCols - 1
                xM = PrintPos(Idx)
                xG = xM
                e.Graphics.DrawLine(Pens.LightGray, xM, yT, xG, yB)
            Next
        ElseIf DispStatus = Settlement Then
            ' ct and vG are computed once for both halves. Each half is PrintWidth / 2 - 5 wide:
            ' with LeftMargin 50 and PrintWidth 700, the left box spans 50 to 395 and the right
            ' box 410 to 755, a gap of 15.
            ct = PixelCount(PrtFont.Size, 0.25)
            vG = PixelCount(PrtFont.Size, 1.25)
            ' 表の枠（左側）の印刷
            If PageNumber = 1 Or IncomeCounts + 1 >= PrintLines Then
                ' A half's frame is drawn on page 1, and after that only while its own row count
                ' plus the total row reaches PrintLines; otherwise that half of the page is left
                ' blank.
                xM = LeftMargin
                yT = PrintTop
                xG = PrintWidth / 2 - 5
                yB = PrintLineHeight * Lines
                e.Graphics.DrawRectangle(Pens.Black, xM, yT, xG, yB)
                xM = LeftMargin
                xG = xM + PrintWidth / 2 - 5
                For Idx = 1 To Lines - 1
                    yT = PrintTop + PrintLineHeight * Idx
                    yB = yT
                    e.Graphics.DrawLine(Pens.LightGray, xM, yT, xG, yB)
                Next
                ' 列見出しの印刷
                For Idx = 0 To stCols - 1
                    ' Both halves have stCols columns at the same PrintPos offsets; the right half
                    ' adds PrintWidth / 2 + 10 to each x.
                    yT = PrintTop + PrintLineHeight - vG
                    xM = PrintPos(Idx) + ct
                    Str = inColTitle(Idx)
                    e.Graphics.DrawString(Str, PrtFont, Brushes.Black, xM, yT)
                Next
                yT = PrintTop
                yB = yT + PrintLineHeight * Lines
                For Idx = 1 To stCols - 1
                    xM = PrintPos(Idx)
                    xG = xM
                    e.Graphics.DrawLine(Pens.LightGray, xM, yT, xG, yB)
                Next
            End If
            ' 表の枠（右側）の印刷
            If PageNumber = 1 Or PaymentCounts + 1 >= PrintLines Then
                xM = LeftMargin + PrintWidth / 2 + 10
                yT = PrintTop
                xG = PrintWidth / 2 - 5
                yB = PrintLineHeight * Lines
                e.Graphics.DrawRectangle(Pens.Black, xM, yT, xG, yB)
                xM = LeftMargin + PrintWidth / 2 + 10
                xG = xM + PrintWidth / 2 - 5
                For Idx = 1 To Lines - 1
                    yT = PrintTop + PrintLineHeight * Idx
                    yB = yT
                    e.Graphics.DrawLine(Pens.LightGray, xM, yT, xG, yB)
                Next
                ' 列見出しの印刷
                For Idx = 0 To stCols - 1
                    yT = PrintTop + PrintLineHeight - vG
                    ' Payment headings come from outColTitle here, and income headings on the left
                    ' come from inColTitle.
                    xM = PrintPos(Idx) + ct + PrintWidth / 2 + 10
                    Str = outColTitle(Idx)
                    e.Graphics.DrawString(Str, PrtFont, Brushes.Black, xM, yT)
                Next
                yT = PrintTop
                yB = yT + PrintLineHeight * Lines
                For Idx = 1 To stCols - 1
                    xM = PrintPos(Idx) + PrintWidth / 2 + 10
                    xG = xM
                    e.Graphics.DrawLine(Pens.LightGray, xM, yT, xG, yB)
                Next
            End If
        ElseIf DispStatus = Assets Then
            ' Same two-box layout as Settlement, with stColTitle on the left and dbColTitle on the
            ' right, gated by BankCounts and CardCounts.
            ct = PixelCount(PrtFont.Size, 0.25)
            vG = PixelCount(PrtFont.Size, 1.25)
            ' 表の枠（左側）の印刷
            If PageNumber = 1 Or BankCounts + 1 >= PrintLines Then
                xM = LeftMargin
                yT = PrintTop
                xG = PrintWidth / 2 - 5
                yB = PrintLineHeight * Lines
                e.Graphics.DrawRectangle(Pens.Black, xM, yT, xG, yB)
                xM = LeftMargin
                xG = xM + PrintWidth / 2 - 5
                For Idx = 1 To Lines - 1
                    yT = PrintTop + PrintLineHeight * Idx
                    yB = yT
                    e.Graphics.DrawLine(Pens.LightGray, xM, yT, xG, yB)
                Next
                ' 列見出しの印刷
                For Idx = 0 To stCols - 1
                    yT = PrintTop + PrintLineHeight - vG
                    xM = PrintPos(Idx) + ct
                    Str = stColTitle(Idx)
                    e.Graphics.DrawString(Str, PrtFont, Brushes.Black, xM, yT)
                Next
                yT = PrintTop
                yB = yT + PrintLineHeight * Lines
                For Idx = 1 To stCols - 1
                    xM = PrintPos(Idx)
                    xG = xM
                    e.Graphics.DrawLine(Pens.LightGray, xM, yT, xG, yB)
                Next
            End If
            ' 表の枠（右側）の印刷
            If PageNumber = 1 Or CardCounts + 1 >= PrintLines Then
                xM = LeftMargin + PrintWidth / 2 + 10
                yT = PrintTop
                xG = PrintWidth / 2 - 5
                yB = PrintLineHeight * Lines
                e.Graphics.DrawRectangle(Pens.Black, xM, yT, xG, yB)
                xM = LeftMargin + PrintWidth / 2 + 10
                xG = xM + PrintWidth / 2 - 5
                For Idx = 1 To Lines - 1
                    yT = PrintTop + PrintLineHeight * Idx
                    yB = yT
                    e.Graphics.DrawLine(Pens.LightGray, xM, yT, xG, yB)
                Next
                ' 列見出しの印刷
                For Idx = 0 To stCols - 1
                    yT = PrintTop + PrintLineHeight - vG
                    ' These headings add PrintWidth / 2 + 20, while this half's frame and rules
                    ' add + 10, so they start 10 units further right than the payment headings do.
                    xM = PrintPos(Idx) + ct + PrintWidth / 2 + 20
                    Str = dbColTitle(Idx)
                    e.Graphics.DrawString(Str, PrtFont, Brushes.Black, xM, yT)
                Next
                yT = PrintTop
                yB = yT + PrintLineHeight * Lines
                For Idx = 1 To stCols - 1
                    xM = PrintPos(Idx) + PrintWidth / 2 + 10
                    xG = xM
                    e.Graphics.DrawLine(Pens.LightGray, xM, yT, xG, yB)
                Next
            End If
        ElseIf DispStatus = TotalSettle Or DispStatus = TotalAssets Or DispStatus = TotalBudgets Or DispStatus = TotalDiffer Then
            ' 取引累計表の枠の印刷
            xM = LeftMargin
            ' The yearly totals views draw the same full-width grid as the transaction views.
            yT = PrintTop
            xG = PrintWidth
            yB = PrintLineHeight * Lines
            e.Graphics.DrawRectangle(Pens.Black, xM, yT, xG, yB)
            xM = LeftMargin
            xG = xM + PrintWidth
            For Idx = 1 To Lines - 1
                yT = PrintTop + PrintLineHeight * Idx
                yB = yT
                e.Graphics.DrawLine(Pens.LightGray, xM, yT, xG, yB)
            Next
            ' 列見出しの印刷
            ct = PixelCount(PrtFont.Size, 1)
            ' For the totals views ct uses factor 1 instead of 0.25, so headings start further
            ' inside their columns.
            vG = PixelCount(PrtFont.Size, 1.25)
            For Idx = 0 To PrintCols - 1
                yT = PrintTop + PrintLineHeight - vG
                xM = PrintPos(Idx) + ct
                Str = PrintTitle(Idx)
                e.Graphics.DrawString(Str, PrtFont, Brushes.Black, xM, yT)
            Next
            yT = PrintTop
            yB = yT + PrintLineHeight * Lines
            For Idx = 1 To PrintCols - 1
                xM = PrintPos(Idx)
                xG = xM
                e.Graphics.DrawLine(Pens.LightGray, xM, yT, xG, yB)
            Next
        End If
        ' 次のTop位置を設定
        PrintTop = PrintTop + PrintLineHeight

    End Sub

#Region "きろく帳の印刷"
    ''' <summary>
    ''' Fills up to PrintLines - 1 rows from BookTable starting at dNo. When AccountCombo is
    ''' nonzero, a record whose Code differs from DispCode is skipped without using a row. dNo
    ''' advances either way, so the returned index lies past every record examined, printed or not.
    ''' </summary>
    Private Function PrintBook(ByVal dNo As Integer, ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) As Integer

        Dim Str As String
        Dim Clr As Color
        Dim gCode As Integer

        'データの印刷
        PrintRow = 0
        ' Stops when the page has used PrintLines - 1 rows, because the frame's first row holds
        ' headings, or when dNo reaches PrintRows. With PrintLines 40, rows 0 to 38 are available.
        Do While PrintRow < PrintLines - 1 And dNo < PrintRows
            If (AccountCombo = 0) Or (BookTable(dNo).Code = DispCode) Then
                PrintDate(PrintRow, BookTable(dNo).Day, sender, e)
                ' Column 2 names the account. Only Group clItem is looked up; any other group, or
                ' a lookup returning an empty string, prints the fixed fallback label.
                If BookTable(dNo).Group = clItem Then
                    Str = GetCodeName(BookTable(dNo).Code)
                    If Str = "" Then Str = "未定義科目"
                Else
                    Str = "未定義科目"
                End If
                PrintText(2, PrintRow, Str, PrintSize(2), Color.Black, sender, e)
                PrintText(3, PrintRow, BookTable(dNo).Item, PrintSize(3), Color.Black, sender, e)
                ' Column 4 names the other side of the entry from PayGrp and PayCode. Each lookup
                ' kind has its own fallback label. An unrecognized PayGrp shows a message box and
                ' leaves Str empty, and PrintText then draws nothing for that cell.
                Select Case BookTable(dNo).PayGrp
                    Case clCash
                        Str = "現金"
                    Case clItem
                        Str = GetCodeName(BookTable(dNo).PayCode)
                        If Str = "" Then Str = "未定義科目"
                    Case clBank
                        Str = GetBankName(BookTable(dNo).PayCode)
                        If Str = "" Then Str = "未定義口座"
                    Case clCard
                        Str = GetCardName(BookTable(dNo).PayCode)
                        If Str = "" Then Str = "未定義カード"
                    Case Else
                        MsgBox("Prodram Error 01 at PrintBook. DataNo = " & Format(BookTable(dNo).No, ""), MsgBoxStyle.Exclamation)
                        Str = ""
                End Select
                PrintText(4, PrintRow, Str, PrintSize(4), Color.Black, sender, e)
                ' InOut equal to 1 puts the amount in column 5; any other value, including 0, puts
                ' it in column 6.
                If BookTable(dNo).InOut = 1 Then
                    PrintCurrency(5, PrintRow, BookTable(dNo).Account, PrintSize(5), Color.Black, sender, e)
                Else
                    PrintCurrency(6, PrintRow, BookTable(dNo).Account, PrintSize(6), Color.Black, sender, e)
                End If
                ' The colour passed for the residual depends on the code's group. For IncomeGroup,
                ' a positive residual gets red; for PaymentGroup and every other group, a negative
                ' one does. So a residual of 3,000 gets red under IncomeGroup and black under
                ' PaymentGroup.
                gCode = GetCodeGroup(BookTable(dNo).Code)
                Select Case gCode
                    Case IncomeGroup
                        If BookTable(dNo).Residual <= 0 Then
                            Clr = Color.Black
                        Else
                            Clr = Color.Red
                        End If
                    Case PaymentGroup
                        If BookTable(dNo).Residual >= 0 Then
                            Clr = Color.Black
                        Else
                            Clr = Color.Red
                        End If
                    Case Else
                        If BookTable(dNo).Residual >= 0 Then
                            Clr = Color.Black
                        Else
                            Clr = Color.Red
                        End If
                End Select
                PrintCurrency(7, PrintRow, BookTable(dNo).Residual, PrintSize(7), Clr, sender, e)
                PrintText(8, PrintRow, BookTable(dNo).Comment, PrintSize(8), Color.Black, sender, e)
                ' PrintRow advances only for printed records, so filtered-out records leave no
                ' blank line.
                PrintRow = PrintRow + 1
            End If
            dNo = dNo + 1
        Loop

        Return dNo

    End Function
#End Region

#Region "通帳の印刷"
    ''' <summary>
    ''' Same paging contract as PrintBook, over NoteTable. A record passes when BankCombo is 0, or
    ''' when DispCode matches its Code with Group clBank, or its PayCode with PayGrp clBank, so a
    ''' record shows up when the selected code is on either side of it.
    ''' </summary>
    Private Function PrintBank(ByVal dNo As Integer, ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) As Integer

        Dim Str As String
        Dim Clr As Color

        'データの印刷
        PrintRow = 0
        Do While PrintRow < PrintLines - 1 And dNo < PrintRows
            If (NoteTable(dNo).Group = clBank And NoteTable(dNo).Code = DispCode) Or (NoteTable(dNo).PayGrp = clBank And NoteTable(dNo).PayCode = DispCode) Or BankCombo = 0 Then
                PrintDate(PrintRow, NoteTable(dNo).Day, sender, e)
                ' Column 2 is looked up as an account name from Code whatever the Group, including
                ' records admitted through the PayCode test.
                Str = GetBankName(NoteTable(dNo).Code)
                If Str = "" Then Str = "未定義口座"
                PrintText(2, PrintRow, Str, PrintSize(2), Color.Black, sender, e)
                Select Case NoteTable(dNo).PayGrp
                    Case clCash
                        Str = "現金"
                    Case clItem
                        Str = GetCodeName(NoteTable(dNo).PayCode)
                        If Str = "" Then Str = "未定義科目"
                    Case clBank
                        Str = GetBankName(NoteTable(dNo).PayCode)
                        If Str = "" Then Str = "未定義口座"
                    Case clCard
                        Str = GetCardName(NoteTable(dNo).PayCode)
                        If Str = "" Then Str = "未定義カード"
                    Case Else
                        MsgBox("Prodram Error 01 at DispBank. DataNo = " & Format(NoteTable(dNo).No, ""), MsgBoxStyle.Exclamation)
                        Str = ""
                End Select
                ' Unlike PrintBook, the counterpart goes in column 3 and the Item text in column
                ' 4.
                PrintText(3, PrintRow, Str, PrintSize(3), Color.Black, sender, e)
                PrintText(4, PrintRow, NoteTable(dNo).Item, PrintSize(4), Color.Black, sender, e)
                If NoteTable(dNo).InOut = 1 Then
                    PrintCurrency(5, PrintRow, NoteTable(dNo).Account, PrintSize(5), Color.Black, sender, e)
                Else
                    PrintCurrency(6, PrintRow, NoteTable(dNo).Account, PrintSize(6), Color.Black, sender, e)
                End If
                ' Here the residual colour follows the sign alone: negative values get red.
                If NoteTable(dNo).Residual >= 0 Then
                    Clr = Color.Black
                Else
                    Clr = Color.Red
                End If
                PrintCurrency(7, PrintRow, NoteTable(dNo).Residual, PrintSize(7), Clr, sender, e)
                PrintText(8, PrintRow, NoteTable(dNo).Comment, PrintSize(8), Color.Black, sender, e)
                PrintRow = PrintRow + 1
            End If
            dNo = dNo + 1
        Loop

        Return dNo

    End Function
#End Region

#Region "カードの印刷"
    ''' <summary>
    ''' Same as PrintBank over CardTable, matching DispCode on the clCard side of either Code or
    ''' PayCode; CardCombo 0 admits every record.
    ''' </summary>
    Private Function PrintCard(ByVal dNo As Integer, ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) As Integer

        Dim Str As String
        Dim Clr As Color

        'データの印刷
        PrintRow = 0
        Do While PrintRow < PrintLines - 1 And dNo < PrintRows
            If (CardTable(dNo).Group = clCard And CardTable(dNo).Code = DispCode) Or (CardTable(dNo).PayGrp = clCard And CardTable(dNo).PayCode = DispCode) Or CardCombo = 0 Then
                PrintDate(PrintRow, CardTable(dNo).Day, sender, e)
                Str = GetCardName(CardTable(dNo).Code)
                If Str = "" Then Str = "未定義カード"
                PrintText(2, PrintRow, Str, PrintSize(2), Color.Black, sender, e)
                Select Case CardTable(dNo).PayGrp
                    Case clCash
                        Str = "現金"
                    Case clItem
                        Str = GetCodeName(CardTable(dNo).PayCode)
                        If Str = "" Then Str = "未定義科目"
                    Case clBank
                        Str = GetBankName(CardTable(dNo).PayCode)
                        If Str = "" Then Str = "未定義口座"
                    Case clCard
                        Str = GetCardName(CardTable(dNo).PayCode)
                        If Str = "" Then Str = "未定義カード"
                    Case Else
                        MsgBox("Prodram Error 01 at PrintCard. DataNo = " & Format(CardTable(dNo).No, ""), MsgBoxStyle.Exclamation)
                        Str = ""
                End Select
                PrintText(3, PrintRow, Str, PrintSize(3), Color.Black, sender, e)
                PrintText(4, PrintRow, CardTable(dNo).Item, PrintSize(4), Color.Black, sender, e)
                If CardTable(dNo).InOut = 1 Then
                    PrintCurrency(5, PrintRow, CardTable(dNo).Account, PrintSize(5), Color.Black, sender, e)
                Else
                    PrintCurrency(6, PrintRow, CardTable(dNo).Account, PrintSize(6), Color.Black, sender, e)
                End If
                If CardTable(dNo).Residual >= 0 Then
                    Clr = Color.Black
                Else
                    Clr = Color.Red
                End If
                PrintCurrency(7, PrintRow, CardTable(dNo).Residual, PrintSize(7), Clr, sender, e)
                PrintText(8, PrintRow, CardTable(dNo).Comment, PrintSize(8), Color.Black, sender, e)
                PrintRow = PrintRow + 1
            End If
            dNo = dNo + 1
        Loop

        Return dNo

    End Function
#End Region

#Region "現金の印刷"
    ''' <summary>
    ''' Cash rows have no separate counterpart column, so the amounts go in columns 4 and 5, the
    ''' residual in 6 and the comment in 7. With CashCombo nonzero, only records with Group clItem
    ''' and Code equal to DispCode pass.
    ''' </summary>
    Private Function PrintCash(ByVal dNo As Integer, ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) As Integer

        Dim Str As String
        Dim Clr As Color

        'データの印刷
        PrintRow = 0
        Do While PrintRow < PrintLines - 1 And dNo < PrintRows
            If (CashTable(dNo).Group = clItem And CashTable(dNo).Code = DispCode) Or CashCombo = 0 Then
                PrintDate(PrintRow, CashTable(dNo).Day, sender, e)
                ' Column 2 is resolved from Group. clItem, clBank and clCard each have their own
                ' lookup and fallback label; any other Group value shows a message box and leaves
                ' the cell blank.
                Select Case CashTable(dNo).Group
                    Case clItem
                        Str = GetCodeName(CashTable(dNo).Code)
                        If Str = "" Then Str = "未定義科目"
                    Case clBank
                        Str = GetBankName(CashTable(dNo).Code)
                        If Str = "" Then Str = "未定義口座"
                    Case clCard
                        Str = GetCardName(CashTable(dNo).Code)
                        If Str = "" Then Str = "未定義カード"
                    Case Else
                        MsgBox("Prodram Error 01 at PrintCash. DataNo = " & Format(CashTable(dNo).No, ""), MsgBoxStyle.Exclamation)
                        Str = ""
                End Select
                PrintText(2, PrintRow, Str, PrintSize(2), Color.Black, sender, e)
                PrintText(3, PrintRow, CashTable(dNo).Item, PrintSize(3), Color.Black, sender, e)
                If CashTable(dNo).InOut = 1 Then
                    PrintCurrency(4, PrintRow, CashTable(dNo).Account, PrintSize(4), Color.Black, sender, e)
                Else
                    PrintCurrency(5, PrintRow, CashTable(dNo).Account, PrintSize(5), Color.Black, sender, e)
                End If
                If CashTable(dNo).Residual >= 0 Then
                    Clr = Color.Black
                Else
                    Clr = Color.Red
                End If
                PrintCurrency(6, PrintRow, CashTable(dNo).Residual, PrintSize(6), Clr, sender, e)
                PrintText(7, PrintRow, CashTable(dNo).Comment, PrintSize(7), Color.Black, sender, e)
                PrintRow = PrintRow + 1
            End If
            dNo = dNo + 1
        Loop

        Return dNo

    End Function
#End Region

#Region "收支計算書の印刷"
    ''' <summary>
    ''' Hands the page to PrintSettlePage. The loop tests PrintRow as earlier printing left it.
    ''' PrintSettlePage resets it to 0 and returns only when the page is full or dNo reaches
    ''' PrintRows, so one call fills the page and the condition then ends the loop.
    ''' </summary>
    Private Function PrintSettle(ByVal dNo As Integer, ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) As Integer

        ' 1ページの処理
        Do While PrintRow < PrintLines - 1 And dNo < PrintRows
            dNo = PrintSettlePage(dNo, sender, e)
        Loop

        Return dNo

    End Function
#End Region

#Region "資産計算書の印刷"
    ''' <summary>
    ''' Same wrapper around PrintAssetPage, which, unlike PrintSettlePage, does not reset PrintRow;
    ''' it continues from the value it finds.
    ''' </summary>
    Private Function PrintAssets(ByVal dNo As Integer, ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) As Integer

        ' 1ページの処理
        Do While PrintRow < PrintLines - 1 And dNo < PrintRows
            dNo = PrintAssetPage(dNo, sender, e)
        Loop

        Return dNo

    End Function
#End Region

#Region "収支計算書累計の印刷"
    ''' <summary>
    ''' Prints one YearSettleTotals entry per grid row from dNo, stopping after PrintLines - 1 rows
    ''' or at TotalSettleLines. No entry is filtered, so dNo and PrintRow advance together.
    ''' </summary>
    Private Function PrintSettleTotals(ByVal dNo As Integer, ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) As Integer

        PrintRow = 0
        'データの印刷
        Do While PrintRow < PrintLines - 1 And dNo < TotalSettleLines
            WriteSettleTotalLine(dNo, PrintRow, sender, e)
            dNo = dNo + 1
            PrintRow = PrintRow + 1
        Loop

        Return dNo

    End Function
#End Region

#Region "資産増減累計の印刷"
    ''' <summary>
    ''' Same pattern over YearAssetsTotals, bounded by TotalAssetsLines.
    ''' </summary>
    Private Function PrintAssetsTotals(ByVal dNo As Integer, ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) As Integer

        PrintRow = 0
        'データの印刷
        Do While PrintRow < PrintLines - 1 And dNo < TotalAssetsLines
            WriteAssetsTotalLine(dNo, PrintRow, sender, e)
            dNo = dNo + 1
            PrintRow = PrintRow + 1
        Loop

        Return dNo

    End Function
#End Region

#Region "予実比較累計の印刷"
    ''' <summary>
    ''' Same pattern over YearBudgetTotals, bounded by TotalBudgetLines.
    ''' </summary>
    Private Function PrintBudgetsTotals(ByVal dNo As Integer, ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) As Integer

        PrintRow = 0
        'データの印刷
        Do While PrintRow < PrintLines - 1 And dNo < TotalBudgetLines
            WriteBudgetsTotalLine(dNo, PrintRow, sender, e)
            dNo = dNo + 1
            PrintRow = PrintRow + 1
        Loop

        Return dNo

    End Function
#End Region

#Region "収支明細累計の印刷"
    ''' <summary>
    ''' Walks the same YearSettleTotals range as PrintSettleTotals, bounded by TotalSettleLines, but
    ''' through WriteDifferTotalLine, which also picks colours by sign.
    ''' </summary>
    Private Function PrintDifferTotals(ByVal dNo As Integer, ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) As Integer

        PrintRow = 0
        'データの印刷
        Do While PrintRow < PrintLines - 1 And dNo < TotalSettleLines
            WriteDifferTotalLine(dNo, PrintRow, sender, e)
            dNo = dNo + 1
            PrintRow = PrintRow + 1
        Loop

        Return dNo

    End Function
#End Region

#Region "ページ数の印刷"
    ''' <summary>
    ''' Draws "pNum/TotPage" in PrtFont at TopMargin, right-aligned to the print area's edge. That
    ''' is the spot where PrintEachTables writes its own "Page n/m" text.
    ''' </summary>
    Private Sub PrintPageCount(ByVal pNum As Integer, ByVal TotPage As Integer, ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs)

        Dim Str As String
        Dim xM As Integer

        ' 頁番号の表示
        Str = Format(pNum, "") & "/" & Format(TotPage, "")
        xM = CSng(LeftMargin + PrintWidth - e.Graphics.MeasureString(Str, PrtFont).Width)
        e.Graphics.DrawString(Str, PrtFont, Brushes.Black, xM, TopMargin)

    End Sub
#End Region

    ''' <summary>
    ''' Places an integer roughly right-aligned against the next column's position. The x start is
    ''' PrintPos(Col + 1), minus ct, minus a PixelCount amount for half the digit count. For No =
    ''' 125, Ln is 3, so the text starts PixelCount(size, 1.5) further left than the inset alone.
    ''' </summary>
    Public Sub PrintNumber(ByVal Col As Integer, ByVal Row As Integer, ByVal No As Integer, ByVal Clr As Color, ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs)
        Dim Str As String
        Dim Ln As Integer
        Dim xM As Integer
        Dim yT As Integer
        Dim ct As Integer
        Dim vG As Integer

        ' 数値を文字列に変換
        ct = PixelCount(PrtFont.Size, 0.2)
        vG = PixelCount(PrtFont.Size, 1.25)
        Str = Format(No, "")
        Ln = Len(Str)
        ' Row r is drawn vG above the bottom of grid row r + 1 below PrintTop, the same formula
        ' PrintText, PrintCurrency and PrintDate use. This puts all cells of a row on one line,
        ' provided PrintFrame has already moved PrintTop below the heading row.
        yT = PrintTop + PrintLineHeight * (Row + 1) - vG
        xM = PrintPos(Col + 1) - ct - PixelCount(PrtFont.Size, Ln / 2)
        e.Graphics.DrawString(Str, PrtFont, Brushes.Black, xM, yT)
    End Sub

    ''' <summary>
    ''' Writes the day number into column 0 and the text from DayName(ToYear, ToMonth, dd) into
    ''' column 1 of the given row.
    ''' </summary>
    Private Sub PrintDate(ByVal Row As Integer, ByVal dd As Integer, ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs)
        Dim Str01 As String
        Dim Str02 As String
        Dim xM As Integer
        Dim yT As Integer
        Dim ct As Integer
        Dim vG As Integer

        Str02 = DayName(ToYear, ToMonth, dd)
        ' 日付の数値に変換
        ct = PixelCount(PrtFont.Size, 0.2)
        vG = PixelCount(PrtFont.Size, 1.25)
        Str01 = Format(dd, "")
        yT = PrintTop + PrintLineHeight * (Row + 1) - vG
        xM = PrintPos(0) + ct
        ' Shifts by whole ct steps so that short day numbers line up to the right. Day 7 moves 2 ×
        ' ct, day 25 moves ct, and values of 100 or more are not shifted.
        If dd < 10 Then
            xM = xM + ct * 2
        ElseIf dd < 100 Then
            xM = xM + ct
        End If
        e.Graphics.DrawString(Str01, PrtFont, Brushes.Black, xM, yT)

        ' The second column uses a larger inset, PixelCount with factor 0.5.
        ct = PixelCount(PrtFont.Size, 0.5)
        xM = PrintPos(1) + ct
        e.Graphics.DrawString(Str02, PrtFont, Brushes.Black, xM, yT)

    End Sub

    ''' <summary>
    ''' Draws left-aligned text in column Col of row Row. An empty string returns before anything is
    ''' measured or drawn. LSet pads with spaces or truncates to exactly ColSize characters, so
    ''' over-long text is cut, not wrapped.
    ''' </summary>
    Private Sub PrintText(ByVal Col As Integer, ByVal Row As Integer, ByVal Str As String, ByVal ColSize As Integer, ByVal Clr As System.Drawing.Color, ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs)

        Dim ct As Integer
        Dim vG As Integer
        Dim yT As Integer
        Dim xM As Integer

        If Str = "" Then Exit Sub
        ' With ColSize 4, "ABCDEFG" becomes "ABCD" and "AB" becomes "AB" followed by two spaces.
        Str = LSet(Str, ColSize)
        ct = PixelCount(PrtFont.Size, 0.2)
        vG = PixelCount(PrtFont.Size, 1.25)
        yT = PrintTop + PrintLineHeight * (Row + 1) - vG
        xM = PrintPos(Col) + ct
        e.Graphics.DrawString(Str, PrtFont, Brushes.Black, xM, yT)
    End Sub

    ''' <summary>
    ''' Formats Data with thousands separators and left-pads it with RSet to ColSize * 2 characters,
    ''' so alignment comes from leading spaces rather than measured width. 1234567 formats as
    ''' "1,234,567": with ColSize 6 it becomes 12 characters with three leading spaces, while with
    ''' ColSize 4 RSet keeps only its leftmost 8 characters.
    ''' </summary>
    Private Sub PrintCurrency(ByVal Col As Integer, ByVal Row As Integer, ByVal Data As Integer, ByVal ColSize As Integer, ByVal Clr As System.Drawing.Color, ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs)

        Dim Str As String
        Dim xM As Integer
        Dim yT As Integer
        Dim ct As Integer
        Dim vG As Integer

        Str = Format(Data, "#,##0")
        ct = PixelCount(PrtFont.Size, 0.2)
        vG = PixelCount(PrtFont.Size, 1.25)
        yT = PrintTop + PrintLineHeight * (Row + 1) - vG
        ' Drawing starts ct to the left of PrintPos(Col), the opposite direction from PrintText's
        ' inset.
        xM = PrintPos(Col) - ct
        Str = RSet(Str, ColSize * 2)
        e.Graphics.DrawString(Str, PrtFont, Brushes.Black, xM, yT)

    End Sub

#Region "収支計算書累計１行の印刷"
    ''' <summary>
    ''' One yearly row: the name in column 0, Month(0) to Month(11) in columns 1 to 12, and the
    ''' total in column 13.
    ''' </summary>
    Private Sub WriteSettleTotalLine(ByVal dNo As Integer, ByVal Row As Integer, ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs)

        Dim Str As String
        Dim xM As Integer
        Dim yT As Integer
        Dim ct As Integer
        Dim vG As Integer
        Dim Idx As Integer

        ' 項目名称の印刷
        ct = PixelCount(PrtFont.Size, 0.15)
        ' Yearly rows use slightly different offsets from the transaction rows: factors 0.15 and
        ' 1.3.
        vG = PixelCount(PrtFont.Size, 1.3)
        xM = PrintPos(0) + ct
        yT = PrintTop + PrintLineHeight * (Row + 1) - vG
        e.Graphics.DrawString(YearSettleTotals(dNo).Name, PrtFont, Brushes.Black, xM, yT)
        ' 月ごとの計上額（月額）の印刷
        For Idx = 0 To 11
            ' Month(Idx) goes to column Idx + 1, padded to twice PrintSize(Idx + 1) as in
            ' PrintCurrency, so Month(0) uses PrintSize(1) and Month(11) uses PrintSize(12).
            Str = RSet(Format(YearSettleTotals(dNo).Month(Idx), "#,##0"), PrintSize(Idx + 1) * 2)
            xM = PrintPos(Idx + 1) - ct
            yT = PrintTop + PrintLineHeight * (Row + 1) - vG
            e.Graphics.DrawString(Str, PrtFont, Brushes.Black, xM, yT)
        Next
        ' 累計の印刷
        ct = PixelCount(PrtFont.Size, 0.25)
        ' After the loop Idx is 12, so PrintSize(Idx + 1) is PrintSize(13), the width for column
        ' 13. The total gets the wider 0.25 inset.
        Str = RSet(Format(YearSettleTotals(dNo).Total, "#,##0"), PrintSize(Idx + 1) * 2)
        xM = PrintPos(13) - ct
        yT = PrintTop + PrintLineHeight * (Row + 1) - vG
        e.Graphics.DrawString(Str, PrtFont, Brushes.Black, xM, yT)

    End Sub
#End Region

#Region "資産明細累計１行の印刷"
    ''' <summary>
    ''' Prints one YearAssetsTotals entry: its name and twelve monthly values, each drawn red when
    ''' negative through a new SolidBrush. This row has no total column.
    ''' </summary>
    Private Sub WriteAssetsTotalLine(ByVal dNo As Integer, ByVal Row As Integer, ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs)

        Dim Str As String
        Dim Clr As Color
        Dim xM As Integer
        Dim yT As Integer
        Dim ct As Integer
        Dim vG As Integer
        Dim Idx As Integer

        ' 項目名称の印刷
        ct = PixelCount(PrtFont.Size, 0.15)
        vG = PixelCount(PrtFont.Size, 1.3)
        xM = PrintPos(0) + ct
        yT = PrintTop + PrintLineHeight * (Row + 1) - vG
        e.Graphics.DrawString(YearAssetsTotals(dNo).Name, PrtFont, Brushes.Black, xM, yT)
        ' 月ごとの計上額（月額）の印刷
        For Idx = 0 To 11
            Str = RSet(Format(YearAssetsTotals(dNo).Month(Idx), "#,##0"), PrintSize(Idx + 1) * 2)
            If YearAssetsTotals(dNo).Month(Idx) >= 0 Then
                Clr = Color.Black
            Else
                Clr = Color.Red
            End If
            xM = PrintPos(Idx + 1) - ct
            yT = PrintTop + PrintLineHeight * (Row + 1) - vG
            e.Graphics.DrawString(Str, PrtFont, New SolidBrush(Clr), xM, yT)
        Next

    End Sub
#End Region

#Region "予実累計１行の印刷"
    ''' <summary>
    ''' Same layout over YearBudgetTotals, printing Budget(0) to Budget(11), red when negative, with
    ''' no total column.
    ''' </summary>
    Private Sub WriteBudgetsTotalLine(ByVal dNo As Integer, ByVal Row As Integer, ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs)

        Dim Str As String
        Dim Clr As Color
        Dim xM As Integer
        Dim yT As Integer
        Dim ct As Integer
        Dim vG As Integer
        Dim Idx As Integer

        ' 項目名称の印刷
        ct = PixelCount(PrtFont.Size, 0.15)
        vG = PixelCount(PrtFont.Size, 1.3)
        xM = PrintPos(0) + ct
        yT = PrintTop + PrintLineHeight * (Row + 1) - vG
        e.Graphics.DrawString(YearBudgetTotals(dNo).Name, PrtFont, Brushes.Black, xM, yT)
        ' 月ごとの計上額（月額）の印刷
        For Idx = 0 To 11
            Str = RSet(Format(YearBudgetTotals(dNo).Budget(Idx), "#,##0"), PrintSize(Idx + 1) * 2)
            If YearBudgetTotals(dNo).Budget(Idx) >= 0 Then
                Clr = Color.Black
            Else
                Clr = Color.Red
            End If
            xM = PrintPos(Idx + 1) - ct
            yT = PrintTop + PrintLineHeight * (Row + 1) - vG
            e.Graphics.DrawString(Str, PrtFont, New SolidBrush(Clr), xM, yT)
        Next

    End Sub
#End Region

#Region "収支明細累計１行の印刷"
    ''' <summary>
    ''' Reads the same YearSettleTotals entries as WriteSettleTotalLine, but each monthly value and
    ''' the total are drawn red when negative.
    ''' </summary>
    Private Sub WriteDifferTotalLine(ByVal dNo As Integer, ByVal Row As Integer, ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs)

        Dim Str As String
        Dim Clr As Color
        Dim xM As Integer
        Dim yT As Integer
        Dim ct As Integer
        Dim vG As Integer
        Dim Idx As Integer

        ' 項目名称の印刷
        ct = PixelCount(PrtFont.Size, 0.15)
        vG = PixelCount(PrtFont.Size, 1.3)
        xM = PrintPos(0) + ct
        yT = PrintTop + PrintLineHeight * (Row + 1) - vG
        e.Graphics.DrawString(YearSettleTotals(dNo).Name, PrtFont, Brushes.Black, xM, yT)
        ' 月ごとの計上額（月額）の印刷
        For Idx = 0 To 11
            Str = RSet(Format(YearSettleTotals(dNo).Month(Idx), "#,##0"), PrintSize(Idx + 1) * 2)
            If YearSettleTotals(dNo).Month(Idx) >= 0 Then
                Clr = Color.Black
            Else
                Clr = Color.Red
            End If
            xM = PrintPos(Idx + 1) - ct
            yT = PrintTop + PrintLineHeight * (Row + 1) - vG
            e.Graphics.DrawString(Str, PrtFont, New SolidBrush(Clr), xM, yT)
        Next
        ' 累計の印刷
        ct = PixelCount(PrtFont.Size, 0.25)
        If YearSettleTotals(dNo).Total >= 0 Then
            Clr = Color.Black
        Else
            Clr = Color.Red
        End If
        ' Idx is again 12 after the loop, giving PrintSize(13) for the total's width.
        Str = RSet(Format(YearSettleTotals(dNo).Total, "#,##0"), PrintSize(Idx + 1) * 2)
        xM = PrintPos(13) - ct
        yT = PrintTop + PrintLineHeight * (Row + 1) - vG
        e.Graphics.DrawString(Str, PrtFont, New SolidBrush(Clr), xM, yT)

    End Sub
#End Region

    ''' <summary>
    ''' Prints one income line in the left half: name, budget, actual and difference. The name comes
    ''' from GetCodeName(ID); the amounts come from Code at the position GetCodeTable returns for
    ''' the same ID.
    ''' </summary>
    Private Sub PrintIncome(ByVal Row As Integer, ByVal ID As Integer, ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs)

        Dim Str As String
        Dim Bb As Integer
        Dim Clr As Color
        Dim xM As Integer
        Dim yT As Integer
        Dim ct As Integer
        Dim vG As Integer

        ct = PixelCount(PrtFont.Size, 0.15)
        vG = PixelCount(PrtFont.Size, 1.3)
        ' 項目名称の印刷
        Str = LSet(GetCodeName(ID), stpColSize(0))
        xM = PrintPos(0) + ct
        yT = PrintTop + PrintLineHeight * (Row + 1) - vG
        e.Graphics.DrawString(Str, PrtFont, Brushes.Black, xM, yT)
        ' 計画の印刷
        Bb = GetCodeTable(ID)
        Str = RSet(Format(Code(Bb).Budget, "#,##0"), stpColSize(1) * 2)
        xM = PrintPos(1) - ct
        yT = PrintTop + PrintLineHeight * (Row + 1) - vG
        e.Graphics.DrawString(Str, PrtFont, Brushes.Black, xM, yT)
        ' 実績の印刷
        Str = RSet(Format(Code(Bb).Account, "#,##0"), stpColSize(2) * 2)
        xM = PrintPos(2) - ct
        yT = PrintTop + PrintLineHeight * (Row + 1) - vG
        e.Graphics.DrawString(Str, PrtFont, Brushes.Black, xM, yT)
        ' 格差の印刷
        Dim Dd As Integer = Code(Bb).Account - Code(Bb).Budget
        If Dd >= 0 Then
            Clr = Color.Black
        Else
            Clr = Color.Red
        End If
        Str = RSet(Format(Dd, "#,##0"), stpColSize(3) * 2)
        xM = PrintPos(3) - ct
        yT = PrintTop + PrintLineHeight * (Row + 1) - vG
        e.Graphics.DrawString(Str, PrtFont, New SolidBrush(Clr), xM, yT)

    End Sub

    ''' <summary>
    ''' Right-half mirror of PrintIncome: every x adds PrintWidth / 2 + 10 to the left-half
    ''' positions.
    ''' </summary>
    Private Sub PrintPayment(ByVal Row As Integer, ByVal ID As Integer, ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs)

        Dim Str As String
        Dim Bb As Integer
        Dim Clr As Color
        Dim xM As Integer
        Dim yT As Integer
        Dim ct As Integer
        Dim vG As Integer

        ct = PixelCount(PrtFont.Size, 0.15)
        vG = PixelCount(PrtFont.Size, 1.3)
        ' 項目名称の印刷
        Str = LSet(GetCodeName(ID), stpColSize(0))
        xM = PrintWidth / 2 + 10 + PrintPos(0) + ct
        yT = PrintTop + PrintLineHeight * (Row + 1) - vG
        e.Graphics.DrawString(Str, PrtFont, Brushes.Black, xM, yT)
        ' 計画の印刷
        Bb = GetCodeTable(ID)
        Str = RSet(Format(Code(Bb).Budget, "#,##0"), stpColSize(1) * 2)
        xM = PrintWidth / 2 + 10 + PrintPos(1) - ct
        yT = PrintTop + PrintLineHeight * (Row + 1) - vG
        e.Graphics.DrawString(Str, PrtFont, Brushes.Black, xM, yT)
        ' 実績の印刷
        Str = RSet(Format(Code(Bb).Account, "#,##0"), stpColSize(2) * 2)
        xM = PrintWidth / 2 + 10 + PrintPos(2) - ct
        yT = PrintTop + PrintLineHeight * (Row + 1) - vG
        e.Graphics.DrawString(Str, PrtFont, Brushes.Black, xM, yT)
        ' 格差の印刷
        Dim Dd As Integer = Code(Bb).Budget - Code(Bb).Account
        If Dd >= 0 Then
            Clr = Color.Black
        Else
            Clr = Color.Red
        End If
        Str = RSet(Format(Dd, "#,##0"), stpColSize(3) * 2)
        xM = PrintWidth / 2 + 10 + PrintPos(3) - ct
        yT = PrintTop + PrintLineHeight * (Row + 1) - vG
        e.Graphics.DrawString(Str, PrtFont, New SolidBrush(Clr), xM, yT)

    End Sub

    ''' <summary>
    ''' Total row of the left half with a fixed label. Bgt and Ttl arrive already converted by CInt
    ''' in PrintSettlePage, and the difference follows PrintIncome's rule, Ttl - Bgt.
    ''' </summary>
    Private Sub PrintIncomeTotal(ByVal Row As Integer, ByVal Bgt As Integer, ByVal Ttl As Integer, ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs)

        Dim Str As String
        Dim Clr As Color
        Dim xM As Integer
        Dim yT As Integer
        Dim ct As Integer
        Dim vG As Integer

        ct = PixelCount(PrtFont.Size, 0.15)
        vG = PixelCount(PrtFont.Size, 1.3)
        ' 項目名称の印刷
        Str = "合　　計"
        xM = PrintPos(0) + ct
        yT = PrintTop + PrintLineHeight * (Row + 1) - vG
        e.Graphics.DrawString(Str, PrtFont, Brushes.Black, xM, yT)
        ' 計画の印刷
        Str = RSet(Format(Bgt, "#,##0"), stpColSize(1) * 2)
        xM = PrintPos(1) - ct
        yT = PrintTop + PrintLineHeight * (Row + 1) - vG
        e.Graphics.DrawString(Str, PrtFont, Brushes.Black, xM, yT)
        ' 実績の印刷
        Str = RSet(Format(Ttl, "#,##0"), stpColSize(2) * 2)
        xM = PrintPos(2) - ct
        yT = PrintTop + PrintLineHeight * (Row + 1) - vG
        e.Graphics.DrawString(Str, PrtFont, Brushes.Black, xM, yT)
        ' 格差の印刷
        Dim Dd As Integer = Ttl - Bgt
        If Dd >= 0 Then
            Clr = Color.Black
        Else
            Clr = Color.Red
        End If
        Str = RSet(Format(Dd, "#,##0"), stpColSize(3) * 2)
        xM = PrintPos(3) - ct
        yT = PrintTop + PrintLineHeight * (Row + 1) - vG
        e.Graphics.DrawString(Str, PrtFont, New SolidBrush(Clr), xM, yT)

    End Sub

    ''' <summary>
    ''' Total row of the right half, with PrintPayment's sign rule Bgt - Ttl and the same right-half
    ''' offset.
    ''' </summary>
    Private Sub PrintPaymentTotal(ByVal Row As Integer, ByVal Bgt As Integer, ByVal Ttl As Integer, ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs)

        Dim Str As String
        Dim Clr As Color
        Dim xM As Integer
        Dim yT As Integer
        Dim ct As Integer
        Dim vG As Integer

        ct = PixelCount(PrtFont.Size, 0.15)
        vG = PixelCount(PrtFont.Size, 1.3)
        ' 項目名称の印刷
        Str = "合　　計"
        xM = PrintWidth / 2 + 10 + PrintPos(0) + ct
        yT = PrintTop + PrintLineHeight * (Row + 1) - vG
        e.Graphics.DrawString(Str, PrtFont, Brushes.Black, xM, yT)
        ' 計画の印刷
        Str = RSet(Format(Bgt, "#,##0"), stpColSize(1) * 2)
        xM = PrintWidth / 2 + 10 + PrintPos(1) - ct
        yT = PrintTop + PrintLineHeight * (Row + 1) - vG
        e.Graphics.DrawString(Str, PrtFont, Brushes.Black, xM, yT)
        ' 実績の印刷
        Str = RSet(Format(Ttl, "#,##0"), stpColSize(2) * 2)
        xM = PrintWidth / 2 + 10 + PrintPos(2) - ct
        yT = PrintTop + PrintLineHeight * (Row + 1) - vG
        e.Graphics.DrawString(Str, PrtFont, Brushes.Black, xM, yT)
        ' 格差の印刷
        Dim Dd As Integer = Bgt - Ttl
        If Dd >= 0 Then
            Clr = Color.Black
        Else
            Clr = Color.Red
        End If
        Str = RSet(Format(Dd, "#,##0"), stpColSize(3) * 2)
        xM = PrintWidth / 2 + 10 + PrintPos(3) - ct
        yT = PrintTop + PrintLineHeight * (Row + 1) - vG
        e.Graphics.DrawString(Str, PrtFont, New SolidBrush(Clr), xM, yT)

    End Sub

#Region "収支計算書の１頁印刷"
    ''' <summary>
    ''' Fills one page of the settlement table with one index dNo for both halves: each row shows
    ''' income entry dNo on the left and payment entry dNo on the right. When dNo equals a side's
    ''' count, that side prints its total row; past that, it stays blank. Starting from 0 with
    ''' IncomeCounts 3 and PaymentCounts 5, the income total falls on row 3, the payment total on
    ''' row 5, and the left side is empty on rows 4 and 5.
    ''' </summary>
    Private Function PrintSettlePage(ByVal dNo As Integer, ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) As Integer

        'データの印刷
        PrintRow = 0
        Do While PrintRow < PrintLines - 1 And dNo < PrintRows
            ' The totals passed on are converted with CInt, which rounds halves to even and throws
            ' OverflowException for values outside the Integer range.
            If dNo < IncomeCounts Then
                ' 収入の印刷
                PrintIncome(PrintRow, IncomeData(dNo).ID, sender, e)
            ElseIf dNo = IncomeCounts Then
                ' 合計の印刷
                PrintIncomeTotal(PrintRow, CInt(InBudgetTotal), CInt(InComeTotal), sender, e)
            End If
            If dNo < PaymentCounts Then
                ' 支出の印刷
                PrintPayment(PrintRow, PaymentData(dNo).ID, sender, e)
            ElseIf dNo = PaymentCounts Then
                ' 合計の印刷
                PrintPaymentTotal(PrintRow, CInt(PayBudgetTotal), CInt(PaymentTotal), sender, e)
            End If
            ' Both counters advance on every pass, so unlike the transaction printers no index is
            ' skipped without a row.
            dNo = dNo + 1
            PrintRow = PrintRow + 1
        Loop

        Return dNo

    End Function
#End Region

#Region "資産計算書の１ページ印刷"
    ''' <summary>
    ''' Same two-sided scheme as PrintSettlePage, with Bank entries on the left and Card entries on
    ''' the right, each followed by its total row. PrintRow is not set to 0 here, so rows continue
    ''' from the value already in place.
    ''' </summary>
    Private Function PrintAssetPage(ByVal dNo As Integer, ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) As Integer

        'データの印刷
        Do While PrintRow < PrintLines - 1 And dNo < PrintRows
            ' Bank(dNo).ID is passed on, and PrintAsset finds the entry again through
            ' GetBankTable(ID).
            If dNo < BankCounts Then
                ' 資産の印刷
                PrintAsset(PrintRow, Bank(dNo).ID, sender, e)
            ElseIf dNo = BankCounts Then
                ' 資産の合計の印刷
                PrintAssetTotal(PrintRow, CInt(AssetInitial), CInt(AssetTotal), sender, e)
            End If
            If dNo < CardCounts Then
                ' 負債の印刷
                PrintDebt(PrintRow, Card(dNo).ID, sender, e)
            ElseIf dNo = CardCounts Then
                ' 負債の合計の印刷
                PrintDebtTotal(PrintRow, CInt(DebtInitial), CInt(DebtTotal), sender, e)
            End If
            dNo = dNo + 1
            PrintRow = PrintRow + 1
        Loop

        Return dNo

    End Function
#End Region

#Region "資産の１行印刷"
    ''' <summary>
    ''' Prints one asset line in the left half: name, opening balance, change and closing balance.
    ''' The amounts are read from Bank at the index GetBankTable returns for ID.
    ''' </summary>
    Private Sub PrintAsset(ByVal Row As Integer, ByVal ID As Integer, ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs)

        Dim Str As String
        Dim Bb As Integer
        Dim Clr As Color
        Dim xM As Integer
        Dim yT As Integer
        Dim ct As Integer
        Dim vG As Integer

        ct = PixelCount(PrtFont.Size, 0.15)
        vG = PixelCount(PrtFont.Size, 1.3)
        ' 項目名称の印刷
        Str = LSet(GetBankName(ID), stpColSize(0))
        xM = PrintPos(0) + ct
        yT = PrintTop + PrintLineHeight * (Row + 1) - vG
        e.Graphics.DrawString(Str, PrtFont, Brushes.Black, xM, yT)
        ' 期首の印刷
        Bb = GetBankTable(ID)
        If Bank(Bb).InitialAccount >= 0 Then
            Clr = Color.Black
        Else
            Clr = Color.Red
        End If
        Str = RSet(Format(Bank(Bb).InitialAccount, "#,##0"), stpColSize(1) * 2)
        xM = PrintPos(1) - ct
        yT = PrintTop + PrintLineHeight * (Row + 1) - vG
        e.Graphics.DrawString(Str, PrtFont, Brushes.Black, xM, yT)
        ' 増減の印刷
        Dim Dd As Integer = Bank(Bb).CurrentAccount - Bank(Bb).InitialAccount
        If Dd >= 0 Then
            Clr = Color.Black
        Else
            Clr = Color.Red
        End If
        Str = RSet(Format(Dd, "#,##0"), stpColSize(2) * 2)
        xM = PrintPos(2) - ct
        yT = PrintTop + PrintLineHeight * (Row + 1) - vG
        e.Graphics.DrawString(Str, PrtFont, Brushes.Black, xM, yT)
        ' 期末の印刷
        If Bank(Bb).CurrentAccount >= 0 Then
            Clr = Color.Black
        Else
            Clr = Color.Red
        End If
        Str = RSet(Format(Bank(Bb).CurrentAccount, "#,##0"), stpColSize(3) * 2)
        xM = PrintPos(3) - ct
        yT = PrintTop + PrintLineHeight * (Row + 1) - vG
        ' The closing balance is drawn with a brush in the colour chosen from its sign.
        e.Graphics.DrawString(Str, PrtFont, New SolidBrush(Clr), xM, yT)

    End Sub
#End Region

#Region "債務の１行印刷"
    ''' <summary>
    ''' Right-half counterpart of PrintAsset for Card entries, reading InitialResidue and
    ''' CurrentResidue through GetCardTable(ID).
    ''' </summary>
    Private Sub PrintDebt(ByVal Row As Integer, ByVal ID As Integer, ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs)

        Dim Str As String
        Dim Bb As Integer
        Dim Clr As Color
        Dim xM As Integer
        Dim yT As Integer
        Dim ct As Integer
        Dim vG As Integer

        ct = PixelCount(PrtFont.Size, 0.15)
        vG = PixelCount(PrtFont.Size, 1.3)
        ' 項目名称の印刷
        Str = LSet(GetCardName(ID), stpColSize(0))
        xM = PrintWidth / 2 + 10 + PrintPos(0) + ct
        yT = PrintTop + PrintLineHeight * (Row + 1) - vG
        e.Graphics.DrawString(Str, PrtFont, Brushes.Black, xM, yT)
        ' 期首の印刷
        Bb = GetCardTable(ID)
        If Card(Bb).InitialResidue >= 0 Then
            Clr = Color.Black
        Else
            Clr = Color.Red
        End If
        Str = RSet(Format(Card(Bb).InitialResidue, "#,##0"), stpColSize(1) * 2)
        xM = PrintWidth / 2 + 10 + PrintPos(1) - ct
        yT = PrintTop + PrintLineHeight * (Row + 1) - vG
        e.Graphics.DrawString(Str, PrtFont, Brushes.Black, xM, yT)
        ' 増減の印刷
        Dim Dd As Integer = Card(Bb).InitialResidue - Card(Bb).CurrentResidue
        If Dd >= 0 Then
            Clr = Color.Black
        Else
            Clr = Color.Red
        End If
        Str = RSet(Format(Dd, "#,##0"), stpColSize(2) * 2)
        xM = PrintWidth / 2 + 10 + PrintPos(2) - ct
        yT = PrintTop + PrintLineHeight * (Row + 1) - vG
        e.Graphics.DrawString(Str, PrtFont, Brushes.Black, xM, yT)
        ' 期末の印刷
        If Card(Bb).CurrentResidue >= 0 Then
            Clr = Color.Black
        Else
            Clr = Color.Red
        End If
        Str = RSet(Format(Card(Bb).CurrentResidue, "#,##0"), stpColSize(3) * 2)
        xM = PrintWidth / 2 + 10 + PrintPos(3) - ct
        yT = PrintTop + PrintLineHeight * (Row + 1) - vG
        e.Graphics.DrawString(Str, PrtFont, New SolidBrush(Clr), xM, yT)

    End Sub
#End Region

#Region "資産合計の１行印刷"
    ''' <summary>
    ''' Total row for the left half. Initial and Current arrive as CInt-converted totals, and the
    ''' change is Current - Initial, as in PrintAsset.
    ''' </summary>
    Private Sub PrintAssetTotal(ByVal Row As Integer, ByVal Initial As Integer, ByVal Current As Integer, ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs)

        Dim Str As String
        Dim Clr As Color
        Dim xM As Integer
        Dim yT As Integer
        Dim ct As Integer
        Dim vG As Integer

        ct = PixelCount(PrtFont.Size, 0.15)
        vG = PixelCount(PrtFont.Size, 1.3)
        ' 項目名称の印刷
        Str = "合　　計"
        xM = PrintPos(0) + ct
        yT = PrintTop + PrintLineHeight * (Row + 1) - vG
        e.Graphics.DrawString(Str, PrtFont, Brushes.Black, xM, yT)
        ' 期首の印刷
        If Initial >= 0 Then
            Clr = Color.Black
        Else
            Clr = Color.Red
        End If
        Str = RSet(Format(Initial, "#,##0"), stpColSize(1) * 2)
        xM = PrintPos(1) - ct
        yT = PrintTop + PrintLineHeight * (Row + 1) - vG
        e.Graphics.DrawString(Str, PrtFont, Brushes.Black, xM, yT)
        ' 増減の印刷
        Dim Dd As Integer = Current - Initial
        If Dd >= 0 Then
            Clr = Color.Black
        Else
            Clr = Color.Red
        End If
        Str = RSet(Format(Dd, "#,##0"), stpColSize(2) * 2)
        xM = PrintPos(2) - ct
        yT = PrintTop + PrintLineHeight * (Row + 1) - vG
        e.Graphics.DrawString(Str, PrtFont, Brushes.Black, xM, yT)
        ' 期末の印刷
        If Current >= 0 Then
            Clr = Color.Black
        Else
            Clr = Color.Red
        End If
        Str = RSet(Format(Current, "#,##0"), stpColSize(3) * 2)
        xM = PrintPos(3) - ct
        yT = PrintTop + PrintLineHeight * (Row + 1) - vG
        e.Graphics.DrawString(Str, PrtFont, New SolidBrush(Clr), xM, yT)

    End Sub
#End Region

#Region "債務合計の１行印刷"
    ''' <summary>
    ''' Total row for the right half; the change is Initial - Current, matching the sign used by
    ''' PrintDebt.
    ''' </summary>
    Private Sub PrintDebtTotal(ByVal Row As Integer, ByVal Initial As Integer, ByVal Current As Integer, ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs)

        Dim Str As String
        Dim Clr As Color
        Dim xM As Integer
        Dim yT As Integer
        Dim ct As Integer
        Dim vG As Integer

        ct = PixelCount(PrtFont.Size, 0.15)
        vG = PixelCount(PrtFont.Size, 1.3)
        ' 項目名称の印刷
        Str = "合　　計"
        xM = PrintWidth / 2 + 10 + PrintPos(0) + ct
        yT = PrintTop + PrintLineHeight * (Row + 1) - vG
        e.Graphics.DrawString(Str, PrtFont, Brushes.Black, xM, yT)
        ' 期首の印刷
        If Initial >= 0 Then
            Clr = Color.Black
        Else
            Clr = Color.Red
        End If
        Str = RSet(Format(Initial, "#,##0"), stpColSize(1) * 2)
        xM = PrintWidth / 2 + 10 + PrintPos(1) - ct
        yT = PrintTop + PrintLineHeight * (Row + 1) - vG
        e.Graphics.DrawString(Str, PrtFont, Brushes.Black, xM, yT)
        ' 増減の印刷
        Dim Dd As Integer = Initial - Current
        If Dd >= 0 Then
            Clr = Color.Black
        Else
            Clr = Color.Red
        End If
        Str = RSet(Format(Dd, "#,##0"), stpColSize(2) * 2)
        xM = PrintWidth / 2 + 10 + PrintPos(2) - ct
        yT = PrintTop + PrintLineHeight * (Row + 1) - vG
        e.Graphics.DrawString(Str, PrtFont, Brushes.Black, xM, yT)
        ' 期末の印刷
        If Current >= 0 Then
            Clr = Color.Black
        Else
            Clr = Color.Red
        End If
        Str = RSet(Format(Current, "#,##0"), stpColSize(3) * 2)
        xM = PrintWidth / 2 + 10 + PrintPos(3) - ct
        yT = PrintTop + PrintLineHeight * (Row + 1) - vG
        e.Graphics.DrawString(Str, PrtFont, New SolidBrush(Clr), xM, yT)

    End Sub
#End Region

End Module
