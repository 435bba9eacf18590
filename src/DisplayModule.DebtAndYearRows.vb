' Draws single rows of the balance and yearly summary tables onto a Graphics surface. Every cell
' follows the same two steps: fill a background rectangle slightly inside the cell, then draw the
' text from a small offset, with amounts right-aligned by padding. The routines read shared module
' state for layout: column positions and sizes, LineHeight, the font name and sizes, and the cell
' colours. The caller picks the row index, which sets the vertical position as LineHeight times
' Row, so rows can be drawn in any order. Each routine creates its own Font and disposes it before
' returning.
Option Strict Off
Option Explicit On
Partial Module DisplayModule
    ''' <summary>
    ''' Draws one debt account row on DebtColor with four cells: name, opening balance, change and
    ''' current balance. ID is used twice: GetCardName gives the label, and GetCardTable gives the
    ''' index into Card for the balances.
    ''' </summary>
    Private Sub WriteDebt(ByVal g As Graphics, ByVal Row As Integer, ByVal ID As Integer)
        Dim DispFont As Font
        Dim Text As String
        Dim tbl As Integer
        Dim x As Integer, y As Integer
        Dim w As Integer, h As Integer
        Dim c As Color
        Dim b As Integer
        Dim w4p As Integer
        Dim h1p25 As Integer

        '表示フォントの設定
        DispFont = New Font(myFontName, myFontSize, FontStyle.Regular)

        '表示位置微調整用
        w4p = PixelCount(myFontSize, 0.2)
        ' w4p is the horizontal gap between a column's edge and its text. h1p25 lifts the text up
        ' from the top of the next row. PixelCount works both out from the font size, so both
        ' scale when myFontSize changes.
        h1p25 = PixelCount(myFontSize, 1.25)

        '項目
        Text = GetCardName(ID)
        ' The fill starts one pixel right of and below the cell corner, and is one pixel narrower
        ' and two pixels shorter than the cell, so a one-pixel band between cells stays unpainted.
        ' Example: LineHeight 20 and Row 3 give a fill from y 61 with height 18.
        x = stColPos(0) + 1
        y = LineHeight * Row + 1
        w = PixelCount(myFontSize, stColSize(0)) - 1
        h = LineHeight - 2
        g.FillRectangle(New SolidBrush(DebtColor), x, y, w, h)

        x = stColPos(0) + w4p
        ' The text position is measured up from the next row's top. With LineHeight 20 and Row 3
        ' that is 80 minus h1p25, so the text height stays inside the row whatever the font size.
        y = LineHeight * (Row + 1) - h1p25
        ' CripString fits the account name to the column's size, so a long name does not run into
        ' the opening-balance cell.
        Text = CripString(Text, CInt(stColSize(0)))
        g.DrawString(Text, DispFont, Brushes.Black, x, y)

        'グループ・月のテーブル
        tbl = GetCardTable(ID)

        '初日残高
        If Card(tbl).InitialResidue >= 0 Then
            c = Color.Black
        Else
            c = Color.Red
        End If
        ' RSet right-aligns the formatted amount in a string twice the column size long. Example:
        ' a column size of 6 gives 12 characters, so "-1,234,567" (10 characters) gets two leading
        ' spaces. A longer string keeps only its leftmost 12 characters.
        Text = RSet(Format(Card(tbl).InitialResidue, "#,##0"), CInt(stColSize(1) * 2))

        x = stColPos(1) + 1
        y = LineHeight * Row + 1
        w = PixelCount(myFontSize, stColSize(1)) - 1
        h = LineHeight - 2
        g.FillRectangle(New SolidBrush(DebtColor), x, y, w, h)

        x = stColPos(1) + w4p
        y = LineHeight * (Row + 1) - h1p25
        g.DrawString(Text, DispFont, New SolidBrush(c), x, y)

        '増減
        b = CInt(Card(tbl).InitialResidue - Card(tbl).CurrentResidue)
        ' The change is opening minus current, so a debt that shrinks shows as positive and black.
        ' Example: 500,000 down to 450,000 gives 50,000 in black; 450,000 up to 500,000 gives
        ' -50,000 in red. CInt throws an OverflowException if the difference is outside the
        ' Integer range.
        If b >= 0 Then
            c = Color.Black
        Else
            c = Color.Red
        End If
        Text = RSet(Format(b, "#,##0"), CInt(stColSize(2) * 2))

        x = stColPos(2) + 1
        y = LineHeight * Row + 1
        w = PixelCount(myFontSize, stColSize(2)) - 1
        h = LineHeight - 2
        g.FillRectangle(New SolidBrush(DebtColor), x, y, w, h)

        x = stColPos(2) + w4p
        y = LineHeight * (Row + 1) - h1p25
        g.DrawString(Text, DispFont, New SolidBrush(c), x, y)

        '現在残高
        If Card(tbl).CurrentResidue >= 0 Then
            c = Color.Black
        Else
            c = Color.Red
        End If
        Text = RSet(Format(Card(tbl).CurrentResidue, "#,##0"), CInt(stColSize(3) * 2))

        x = stColPos(3) + 1
        y = LineHeight * Row + 1
        w = PixelCount(myFontSize, stColSize(3)) - 1
        h = LineHeight - 2
        g.FillRectangle(New SolidBrush(DebtColor), x, y, w, h)

        ' In this last cell the offset is subtracted, so the padded text starts w4p pixels left of
        ' the column edge rather than right of it. WriteAssetTotal and WriteDebtTotal do the same
        ' in their last cell.
        x = stColPos(3) - w4p
        y = LineHeight * (Row + 1) - h1p25
        g.DrawString(Text, DispFont, New SolidBrush(c), x, y)
        ' Only the Font is disposed here. It is rebuilt from myFontName and myFontSize on every
        ' call, so a font change shows on the next redraw.
        DispFont.Dispose()

    End Sub

    ''' <summary>
    ''' Draws the asset total row with the same four-cell layout as WriteDebt, on AssetsColor. The
    ''' label is fixed and the caller supplies both amounts instead of reading Card.
    ''' </summary>
    Private Sub WriteAssetTotal(ByVal g As Graphics, ByVal Row As Integer, ByVal Initial As Integer, ByVal Current As Integer)
        Dim DispFont As Font
        Dim Text As String
        Dim x As Integer, y As Integer
        Dim w As Integer, h As Integer
        Dim c As Color
        Dim b As Integer
        Dim w4p As Integer
        Dim h1p25 As Integer

        '表示フォントの設定
        DispFont = New Font(myFontName, myFontSize, FontStyle.Regular)

        '表示位置微調整用
        w4p = PixelCount(myFontSize, 0.2)
        h1p25 = PixelCount(myFontSize, 1.25)

        '項目
        Text = "合　　計"
        x = stColPos(0) + 1
        y = LineHeight * Row + 1
        w = PixelCount(myFontSize, stColSize(0)) - 1
        h = LineHeight - 2
        g.FillRectangle(New SolidBrush(AssetsColor), x, y, w, h)

        x = stColPos(0) + w4p
        y = LineHeight * (Row + 1) - h1p25
        g.DrawString(Text, DispFont, Brushes.Black, x, y)

        '初日残高
        If Initial >= 0 Then
            c = Color.Black
        Else
            c = Color.Red
        End If
        Text = RSet(Format(Initial, "#,##0"), CInt(stColSize(1) * 2))

        x = stColPos(1) + 1
        y = LineHeight * Row + 1
        w = PixelCount(myFontSize, stColSize(1)) - 1
        h = LineHeight - 2
        g.FillRectangle(New SolidBrush(AssetsColor), x, y, w, h)

        x = stColPos(1) + w4p
        y = LineHeight * (Row + 1) - h1p25
        g.DrawString(Text, DispFont, New SolidBrush(c), x, y)

        '増減
        b = Current - Initial
        ' For assets the change is current minus opening, the reverse of the debt rows, so growth
        ' is positive. Example: 300,000 to 320,000 gives 20,000 in black. The subtraction is
        ' Integer arithmetic and throws on overflow.
        If b >= 0 Then
            c = Color.Black
        Else
            c = Color.Red
        End If
        Text = RSet(Format(b, "#,##0"), CInt(stColSize(2) * 2))

        x = stColPos(2) + 1
        y = LineHeight * Row + 1
        w = PixelCount(myFontSize, stColSize(2)) - 1
        h = LineHeight - 2
        g.FillRectangle(New SolidBrush(AssetsColor), x, y, w, h)

        x = stColPos(2) + w4p
        y = LineHeight * (Row + 1) - h1p25
        g.DrawString(Text, DispFont, New SolidBrush(c), x, y)

        '現在残高
        If Current >= 0 Then
            c = Color.Black
        Else
            c = Color.Red
        End If

        Text = RSet(Format(Current, "#,##0"), CInt(stColSize(3) * 2))

        x = stColPos(3) + 1
        y = LineHeight * Row + 1
        w = PixelCount(myFontSize, stColSize(3)) - 1
        h = LineHeight - 2
        g.FillRectangle(New SolidBrush(AssetsColor), x, y, w, h)

        x = stColPos(3) - w4p
        y = LineHeight * (Row + 1) - h1p25
        g.DrawString(Text, DispFont, New SolidBrush(c), x, y)
        DispFont.Dispose()

    End Sub

    ''' <summary>
    ''' Draws the debt total row. It matches WriteAssetTotal except for DebtColor and the change
    ''' formula, which is opening minus current like WriteDebt, so the total's sign agrees with the
    ''' sign of each card row above it.
    ''' </summary>
    Private Sub WriteDebtTotal(ByVal g As Graphics, ByVal Row As Integer, ByVal Initial As Integer, ByVal Current As Integer)
        Dim DispFont As Font
        Dim Text As String
        Dim x As Integer, y As Integer
        Dim w As Integer, h As Integer
        Dim c As Color
        Dim b As Integer
        Dim w4p As Integer
        Dim h1p25 As Integer

        '表示フォントの設定
        DispFont = New Font(myFontName, myFontSize, FontStyle.Regular)

        '表示位置微調整用
        w4p = PixelCount(myFontSize, 0.2)
        h1p25 = PixelCount(myFontSize, 1.25)

        '項目
        Text = "合　　計"
        x = stColPos(0) + 1
        y = LineHeight * Row + 1
        w = PixelCount(myFontSize, stColSize(0)) - 1
        h = LineHeight - 2
        g.FillRectangle(New SolidBrush(DebtColor), x, y, w, h)

        x = stColPos(0) + w4p
        y = LineHeight * (Row + 1) - h1p25
        g.DrawString(Text, DispFont, Brushes.Black, x, y)

        '初日残高
        If Initial >= 0 Then
            c = Color.Black
        Else
            c = Color.Red
        End If
        Text = RSet(Format(Initial, "#,##0"), CInt(stColSize(1) * 2))

        x = stColPos(1) + 1
        y = LineHeight * Row + 1
        w = PixelCount(myFontSize, stColSize(1)) - 1
        h = LineHeight - 2
        g.FillRectangle(New SolidBrush(DebtColor), x, y, w, h)

        x = stColPos(1) + w4p
        y = LineHeight * (Row + 1) - h1p25
        g.DrawString(Text, DispFont, New SolidBrush(c), x, y)

        '増減
        b = Initial - Current
        ' Example: opening 1,000,000 and current 1,200,000 give -200,000, drawn in red because the
        ' debt grew.
        If b >= 0 Then
            c = Color.Black
        Else
            c = Color.Red
        End If
        Text = RSet(Format(b, "#,##0"), CInt(stColSize(2) * 2))

        x = stColPos(2) + 1
        y = LineHeight * Row + 1
        w = PixelCount(myFontSize, stColSize(2)) - 1
        h = LineHeight - 2
        g.FillRectangle(New SolidBrush(DebtColor), x, y, w, h)

        x = stColPos(2) + w4p
        y = LineHeight * (Row + 1) - h1p25
        g.DrawString(Text, DispFont, New SolidBrush(c), x, y)

        '現在残高
        If Current >= 0 Then
            c = Color.Black
        Else
            c = Color.Red
        End If
        Text = RSet(Format(Current, "#,##0"), CInt(stColSize(3) * 2))

        x = stColPos(3) + 1
        y = LineHeight * Row + 1
        w = PixelCount(myFontSize, stColSize(3)) - 1
        h = LineHeight - 2
        g.FillRectangle(New SolidBrush(DebtColor), x, y, w, h)

        x = stColPos(3) - w4p
        y = LineHeight * (Row + 1) - h1p25
        g.DrawString(Text, DispFont, New SolidBrush(c), x, y)
        DispFont.Dispose()

    End Sub


    ''' <summary>
    ''' Draws one yearly settlement row: the name, twelve month amounts and a yearly total in column
    ''' 13. The rows DivLine1 and DivLine2 are section headings and get TotalTitlecolor in every
    ''' cell. Unlike the other rows, negative amounts here stay black, unless MinusRed is set (the
    ''' 予実一覧表, whose differences share this layout).
    ''' </summary>
    Private Sub WriteSettleTotal(ByVal g As Graphics, ByVal cd As Integer, ByVal Row As Integer, Optional ByVal MinusRed As Boolean = False)
        Dim DispFont As Font
        Dim Text As String
        Dim i As Integer
        Dim x As Integer, y As Integer
        Dim w As Integer, h As Integer
        Dim w4p As Integer
        Dim h1p25 As Integer

        '表示フォントの設定
        DispFont = New Font(myFontName, SettleFontSize, FontStyle.Regular)

        '表示位置微調整用
        w4p = PixelCount(SettleFontSize, 0.15)
        ' Settlement rows use SettleFontSize and the yColPos/yColSize columns rather than the
        ' balance table's font and columns. The month cells use a 0.15 inset instead of the 0.2
        ' used for balance rows.
        h1p25 = PixelCount(SettleFontSize, 1.25)

        x = yColPos(0) + 1
        y = LineHeight * Row + 1
        w = PixelCount(SettleFontSize, yColSize(0)) - 1
        h = LineHeight - 2

        ' The Or test on DivLine1 and DivLine2 is repeated for every cell, so a heading row is
        ' coloured across its full width, total column included.
        If cd = DivLine1 Or cd = DivLine2 Then
            g.FillRectangle(New SolidBrush(TotalTitlecolor), x, y, w, h)
        Else
            g.FillRectangle(New SolidBrush(TotalColor), x, y, w, h)
        End If
        x = yColPos(0) + w4p
        y = LineHeight * (Row + 1) - h1p25
        Text = CripString(YearSettleTotals(cd).Name, CInt(yColSize(0)))
        g.DrawString(Text, DispFont, Brushes.Black, x, y)

        For i = 0 To 11
            ' Month i is drawn in column i + 1, because column 0 holds the name. So Month(0) goes
            ' in yColPos(1) and Month(11) in yColPos(12).
            Text = RSet(Format(YearSettleTotals(cd).Month(i), "#,##0"), CInt(yColSize(i + 1) * 2))

            x = yColPos(i + 1) + 1
            y = LineHeight * Row + 1
            w = PixelCount(SettleFontSize, yColSize(i + 1)) - 1
            h = LineHeight - 2

            If cd = DivLine1 Or cd = DivLine2 Then
                g.FillRectangle(New SolidBrush(TotalTitlecolor), x, y, w, h)
            Else
                g.FillRectangle(New SolidBrush(TotalColor), x, y, w, h)
            End If
            x = yColPos(i + 1) + w4p
            y = LineHeight * (Row + 1) - h1p25
            ' Red is chosen only when MinusRed is set and the amount is negative. Both operands of
            ' And are evaluated, which does no harm here because the index is already valid.
            g.DrawString(Text, DispFont, If(MinusRed And YearSettleTotals(cd).Month(i) < 0, Brushes.Red, Brushes.Black), x, y)
        Next

        '集計
        Text = RSet(Format(YearSettleTotals(cd).Total, "#,##0"), CInt(yColSize(i + 1) * 2))
        ' The total's padding on the line above uses yColSize(i + 1). After the loop i is 12, so
        ' this is yColSize(13), the total column. Changing the loop bounds would change that
        ' width. The inset is then widened to 0.25 for this column only.
        w4p = PixelCount(SettleFontSize, 0.25)
        x = yColPos(13) + 1
        y = LineHeight * Row + 1
        w = PixelCount(SettleFontSize, yColSize(13)) - 1
        h = LineHeight - 2
        If cd = DivLine1 Or cd = DivLine2 Then
            g.FillRectangle(New SolidBrush(TotalTitlecolor), x, y, w, h)
        Else
            g.FillRectangle(New SolidBrush(TotalColor), x, y, w, h)
        End If
        x = yColPos(13) + w4p
        y = LineHeight * (Row + 1) - h1p25
        g.DrawString(Text, DispFont, If(MinusRed And YearSettleTotals(cd).Total < 0, Brushes.Red, Brushes.Black), x, y)
        DispFont.Dispose()

    End Sub

    ''' <summary>
    ''' Draws a row of the yearly asset and debt table from YearAssetsTotals: the name plus twelve
    ''' month cells, with no total column. It uses AssetsFontSize and the ysColPos/ysColSize
    ''' columns. Unlike the settlement rows, negative amounts are always red.
    ''' </summary>
    Private Sub WriteAssets_DebtTotal(ByVal g As Graphics, ByVal cd As Integer, ByVal Row As Integer)
        Dim DispFont As Font
        Dim Text As String
        Dim i As Integer
        Dim x As Integer, y As Integer
        Dim w As Integer, h As Integer
        Dim c As Color
        Dim w4p As Integer
        Dim h1p25 As Integer

        '表示フォントの設定
        DispFont = New Font(myFontName, AssetsFontSize, FontStyle.Regular)

        '表示位置微調整用
        w4p = PixelCount(AssetsFontSize, 0.15)
        h1p25 = PixelCount(AssetsFontSize, 1.25)

        x = ysColPos(0) + 1
        y = LineHeight * Row + 1
        w = PixelCount(AssetsFontSize, ysColSize(0)) - 1
        h = LineHeight - 2

        If cd = DivLine1 Or cd = DivLine2 Then
            g.FillRectangle(New SolidBrush(TotalTitlecolor), x, y, w, h)
        Else
            g.FillRectangle(New SolidBrush(TotalColor), x, y, w, h)
        End If
        x = ysColPos(0) + w4p
        y = LineHeight * (Row + 1) - h1p25
        Text = CripString(YearAssetsTotals(cd).Name, CInt(ysColSize(0)))
        g.DrawString(Text, DispFont, Brushes.Black, x, y)

        For i = 0 To 11
            Text = RSet(Format(YearAssetsTotals(cd).Month(i), "#,##0"), CInt(ysColSize(i + 1) * 2))
            ' Zero counts as non-negative and is drawn black, the same rule as every other cell in
            ' this file.
            If YearAssetsTotals(cd).Month(i) >= 0 Then
                c = Color.Black
            Else
                c = Color.Red
            End If

            x = ysColPos(i + 1) + 1
            y = LineHeight * Row + 1
            w = PixelCount(AssetsFontSize, ysColSize(i + 1)) - 1
            h = LineHeight - 2

            If cd = DivLine1 Or cd = DivLine2 Then
                g.FillRectangle(New SolidBrush(TotalTitlecolor), x, y, w, h)
            Else
                g.FillRectangle(New SolidBrush(TotalColor), x, y, w, h)
            End If
            x = ysColPos(i + 1) + w4p
            y = LineHeight * (Row + 1) - h1p25
            g.DrawString(Text, DispFont, New SolidBrush(c), x, y)
        Next
        DispFont.Dispose()

    End Sub

    ''' <summary>
    ''' Draws a row of the yearly budget table. The layout, heading rule and red negatives are the
    ''' same as WriteAssets_DebtTotal, but the amounts come from YearBudgetTotals(cd).Budget instead
    ''' of Month.
    ''' </summary>
    Private Sub WriteBudgetTotal(ByVal g As Graphics, ByVal cd As Integer, ByVal Row As Integer)
        Dim DispFont As Font
        Dim Text As String
        Dim i As Integer
        Dim x As Integer, y As Integer
        Dim w As Integer, h As Integer
        Dim c As Color
        Dim w4p As Integer
        Dim h1p25 As Integer

        '表示フォントの設定
        DispFont = New Font(myFontName, AssetsFontSize, FontStyle.Regular)

        '表示位置微調整用
        w4p = PixelCount(AssetsFontSize, 0.15)
        h1p25 = PixelCount(AssetsFontSize, 1.25)

        x = ysColPos(0) + 1
        y = LineHeight * Row + 1
        w = PixelCount(AssetsFontSize, ysColSize(0)) - 1
        h = LineHeight - 2

        If cd = DivLine1 Or cd = DivLine2 Then
            g.FillRectangle(New SolidBrush(TotalTitlecolor), x, y, w, h)
        Else
            g.FillRectangle(New SolidBrush(TotalColor), x, y, w, h)
        End If
        x = ysColPos(0) + w4p
        y = LineHeight * (Row + 1) - h1p25
        Text = CripString(YearBudgetTotals(cd).Name, CInt(ysColSize(0)))
        g.DrawString(Text, DispFont, Brushes.Black, x, y)

        For i = 0 To 11
            Text = RSet(Format(YearBudgetTotals(cd).Budget(i), "#,##0"), CInt(ysColSize(i + 1) * 2))
            ' Each monthly budget amount is coloured on its own sign, so one row can mix black and
            ' red cells.
            If YearBudgetTotals(cd).Budget(i) >= 0 Then
                c = Color.Black
            Else
                c = Color.Red
            End If

            x = ysColPos(i + 1) + 1
            y = LineHeight * Row + 1
            w = PixelCount(AssetsFontSize, ysColSize(i + 1)) - 1
            h = LineHeight - 2

            If cd = DivLine1 Or cd = DivLine2 Then
                g.FillRectangle(New SolidBrush(TotalTitlecolor), x, y, w, h)
            Else
                g.FillRectangle(New SolidBrush(TotalColor), x, y, w, h)
            End If
            x = ysColPos(i + 1) + w4p
            y = LineHeight * (Row + 1) - h1p25
            g.DrawString(Text, DispFont, New SolidBrush(c), x, y)
        Next
        DispFont.Dispose()

    End Sub

    ''' <summary>
    ''' 予実一覧表の１行：SetupDifferTable が YearSettleTotals に残した実績と予算の差額を、
    ''' 年次集計表と同じ形で表示する。負の差額は赤で表示する。
    ''' </summary>
    Private Sub WriteDifferTotal(ByVal g As Graphics, ByVal cd As Integer, ByVal Row As Integer)
        ' The difference table reuses the settlement table's yColPos, yColSize and SettleFontSize,
        ' so any layout change to WriteSettleTotal also changes this table.
        WriteSettleTotal(g, cd, Row, True)
    End Sub

End Module
