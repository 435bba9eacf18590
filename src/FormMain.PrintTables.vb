' Lays out and starts printing one of several tables, chosen by Status. It first shows a page
' format dialog and then PrintDialog1, and either cancel skips printing. It then takes the paper
' size from PageSetupDialog1, subtracts the margins, and for the chosen table fills form-level
' layout fields: column positions, widths, titles, font, line height, lines per page and page
' count. Finally it resets the page and data counters and calls PrintDocument1.Print, whose
' PrintPage events draw the table from these fields. Every exit returns PrtLandscape, whether or
' not anything was printed.
Partial Public Class FormMain
    Inherits System.Windows.Forms.Form

    '印刷
    Public Function PrintTables(ByVal Status As String) As Boolean
        Dim I As Integer

        ' PrtLandscape is read only after this dialog closes with OK, so its value at that point
        ' sets the orientation. Cancelling skips both dialogs and printing.
        If My.Forms.PageFormDialog.ShowDialog = Windows.Forms.DialogResult.OK Then
            ' The orientation is set on the document's default page settings before PrintDialog1
            ' is shown, so the dialog and the print job both start from it.
            If PrtLandscape Then
                PrintDocument1.DefaultPageSettings.Landscape = True 'ワイド印刷
            Else
                PrintDocument1.DefaultPageSettings.Landscape = False
            End If
            PrintDialog1.Document = PrintDocument1 'PrintDialog1のプロパティにPrintDocument1を設定
            PrintDialog1.AllowPrintToFile = True '「ファイルへ出力」が選択可能にする
            ' Only OK here leads to layout and printing. Cancel falls through to the final return.
            If PrintDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then
                PrinterName = PageSetupDialog1.PrinterSettings.PrinterName
                ' In landscape the paper's width and height are swapped, so PaperWidth is always
                ' the horizontal extent. A paper size of 827 by 1169 gives PaperWidth 1169 and
                ' PaperHeight 827.
                If PrtLandscape Then
                    PaperHeight = PageSetupDialog1.PageSettings.PaperSize.Width
                    PaperWidth = PageSetupDialog1.PageSettings.PaperSize.Height
                Else
                    PaperWidth = PageSetupDialog1.PageSettings.PaperSize.Width
                    PaperHeight = PageSetupDialog1.PageSettings.PaperSize.Height
                End If
                ' The printable area is the paper minus the margins. The margins are subtracted as
                ' they are, so they must be in the same units as the paper size.
                PrintHeight = PaperHeight - TopMargin - BottomMargin
                PrintWidth = PaperWidth - LeftMargin - RightMargin

                ' Every case writes the same shared fields: PrintPos, PrintSize, PrintTitle,
                ' PrintCols, PrintRows, PrintChars, PrtFontSize, PrtFont, PrintLineHeight,
                ' PrintLines and PrintPages. The last three cases add a shrink-to-fit loop.
                Select Case Status
                    Case Account
                        ' ReDim with upper bound apCols gives apCols + 1 slots. The loops below
                        ' fill only the slots from 0 to apCols - 1.
                        ReDim PrintPos(apCols) 'PrintPos(0 To apCols)
                        ReDim PrintSize(apCols)
                        ReDim PrintTitle(apCols)
                        PrintCols = apCols
                        PrintRows = BookLines
                        PrintChars = apChars
                        ' Clone gives PrintSize its own array instead of a reference to apColSize.
                        PrintSize = apColSize.Clone
                        '印刷されるサイズを計算する
                        PrtFontSize = Math.Round(PrintWidth * 10 / (FontWidth * PrintChars), 1) '印刷文字サイズ
                        ' The font size above is ten times the printable width divided by
                        ' FontWidth times the character count, rounded to one decimal. For
                        ' example, PrintWidth 750, FontWidth 10 and PrintChars 90 give 7500 / 900
                        ' = 8.33, so 8.3.
                        PrtFont = New Font(myFontName, PrtFontSize)
                        '  欄位置の計算
                        PrintPos(0) = LeftMargin
                        ' Each column starts where the previous one ends: PrintPos(I - 1) plus the
                        ' PixelCount width of column I - 1 at the print font size. With LeftMargin
                        ' 50 and widths 100 and 80, the columns start at 50, 150 and 230.
                        For I = 1 To apCols - 1
                            PrintPos(I) = PrintPos(I - 1) + PixelCount(PrtFontSize, apColSize(I - 1))
                        Next I
                        For I = 0 To apCols - 1
                            ' Titles are offset by two, so PrintTitle(0) takes aColTitle(2) and
                            ' the first two entries of aColTitle are not printed.
                            PrintTitle(I) = aColTitle(I + 2)
                        Next I
                        PrintLineHeight = PixelCount(PrtFont.Size, 2)
                        ' Lines per page is one less than the number of whole line heights that
                        ' fit. PrintHeight 1000 with PrintLineHeight 30 gives Int(33.3) - 1 = 32.
                        PrintLines = Int(PrintHeight / PrintLineHeight) - 1
                        ' The page count divides DispLines, not PrintRows, by PrintLines - 1, and
                        ' the Mod check rounds up. With 31 rows per page, 100 lines give 3 full
                        ' pages plus 7 rows, so 4 pages; 93 lines give exactly 3.
                        PrintPages = Int(DispLines / (PrintLines - 1))
                        If (DispLines Mod (PrintLines - 1)) > 0 Then
                            PrintPages = PrintPages + 1
                        End If
                    ' Same layout as the account case, with the bp-prefixed sizes, bColTitle and
                    ' NoteLines as the row count.
                    Case Deposit
                        ReDim PrintPos(bpCols) 'PrintPos(0 To bpCols)
                        ReDim PrintSize(bpCols)
                        ReDim PrintTitle(bpCols)
                        PrintCols = bpCols
                        PrintRows = NoteLines
                        PrintChars = bpChars
                        PrintSize = bpColSize.Clone
                        '印刷されるサイズを計算する
                        PrtFontSize = Math.Round(PrintWidth * 10 / (FontWidth * PrintChars), 1) '印刷文字サイズ
                        PrtFont = New Font(myFontName, PrtFontSize)
                        '  欄位置の計算
                        PrintPos(0) = LeftMargin
                        For I = 1 To bpCols - 1
                            PrintPos(I) = PrintPos(I - 1) + PixelCount(PrtFontSize, bpColSize(I - 1))
                        Next I
                        For I = 0 To bpCols - 1
                            PrintTitle(I) = bColTitle(I + 2)
                        Next I
                        PrintLineHeight = PixelCount(PrtFont.Size, 2)
                        PrintLines = Int(PrintHeight / PrintLineHeight) - 1
                        PrintPages = Int(DispLines / (PrintLines - 1))
                        If (DispLines Mod (PrintLines - 1)) > 0 Then
                            PrintPages = PrintPages + 1
                        End If
                    ' Same layout again, with the cp-prefixed sizes, cColTitle and CardLines.
                    Case Credit
                        ReDim PrintPos(cpCols) 'PrintPos(0 To cpCols)
                        ReDim PrintSize(cpCols)
                        ReDim PrintTitle(cpCols)
                        PrintCols = cpCols
                        PrintRows = CardLines
                        PrintChars = cpChars
                        PrintSize = cpColSize.Clone
                        '印刷されるサイズを計算する
                        PrtFontSize = Math.Round(PrintWidth * 10 / (FontWidth * PrintChars), 1) '印刷文字サイズ
                        PrtFont = New Font(myFontName, PrtFontSize)
                        PrintPos(0) = LeftMargin
                        For I = 1 To cpCols - 1
                            PrintPos(I) = PrintPos(I - 1) + PixelCount(PrtFontSize, cpColSize(I - 1))
                        Next I
                        For I = 0 To cpCols - 1
                            PrintTitle(I) = cColTitle(I + 2)
                        Next I
                        PrintLineHeight = PixelCount(PrtFont.Size, 2)
                        PrintLines = Int(PrintHeight / PrintLineHeight) - 1
                        PrintPages = Int(DispLines / (PrintLines - 1))
                        If (DispLines Mod (PrintLines - 1)) > 0 Then
                            PrintPages = PrintPages + 1
                        End If
                    ' Same layout again, with the csp-prefixed sizes, csColTitle and CashLines.
                    Case Cash
                        ReDim PrintPos(cspCols) 'PrintPos(0 To cspCols)
                        ReDim PrintSize(cspCols)
                        ReDim PrintTitle(cspCols)
                        PrintCols = cspCols
                        PrintRows = CashLines
                        PrintChars = cspChars
                        PrintSize = cspColSize.Clone
                        '印刷されるサイズを計算する
                        PrtFontSize = Math.Round(PrintWidth * 10 / (FontWidth * PrintChars), 1) '印刷文字サイズ
                        PrtFont = New Font(myFontName, PrtFontSize)
                        PrintPos(0) = LeftMargin
                        For I = 1 To cspCols - 1
                            PrintPos(I) = PrintPos(I - 1) + PixelCount(PrtFontSize, cspColSize(I - 1))
                        Next I
                        For I = 0 To cspCols - 1
                            PrintTitle(I) = csColTitle(I + 2)
                        Next I
                        PrintLineHeight = PixelCount(PrtFont.Size, 2)
                        PrintLines = Int(PrintHeight / PrintLineHeight) - 1
                        PrintPages = Int(DispLines / (PrintLines - 1))
                        If (DispLines Mod (PrintLines - 1)) > 0 Then
                            PrintPages = PrintPages + 1
                        End If
                    Case Settlement
                        ReDim PrintPos(stCols) 'PrintPos(0 To stCols)
                        ReDim PrintSize(stCols)
                        ReDim PrintTitle(stCols)
                        PrintCols = stCols
                        ' Each count gets one extra row before the larger is taken. For example,
                        ' 12 and 20 give 21.
                        PrintRows = Math.Max(IncomeCounts + 1, PaymentCounts + 1) '収入と支出の多い方
                        PrintChars = stChars * 2 '左右に２つの表
                        PrintSize = stpColSize.Clone
                        '印刷されるサイズを計算する
                        PrtFontSize = Math.Round(PrintWidth * 10 / (FontWidth * PrintChars), 1) '印刷文字サイズ
                        ' The cap applies only to this case and the assets case, so wide paper
                        ' cannot enlarge the two side-by-side tables past 10.5.
                        If PrtFontSize > 10.5 Then PrtFontSize = 10.5
                        PrtFont = New Font(myFontName, PrtFontSize)
                        '  欄位置の計算
                        PrintPos(0) = LeftMargin
                        ' Unlike the earlier cases, this loop runs up to stCols, so
                        ' PrintPos(stCols) holds the right end of the last column and all stCols +
                        ' 1 slots are filled.
                        For I = 1 To stCols
                            PrintPos(I) = PrintPos(I - 1) + PixelCount(PrtFontSize, stpColSize(I - 1))
                        Next I
                        ' A factor of 1.8 gives tighter lines than the factor of 2 used in the
                        ' other cases.
                        PrintLineHeight = PixelCount(PrtFont.Size, 1.8)
                        PrintLines = Int(PrintHeight / PrintLineHeight) - 1
                        ' Pages here come from PrintRows. With 31 rows per page, 21 rows give one
                        ' page. PrintTitle is not filled in this case, so it keeps the empty
                        ' entries from ReDim.
                        PrintPages = Int(PrintRows / (PrintLines - 1))
                        If (PrintRows Mod (PrintLines - 1)) > 0 Then
                            PrintPages = PrintPages + 1
                        End If
                    ' Mirrors the settlement case, with rows from the larger of BankCounts and
                    ' CardCounts plus one.
                    Case Assets
                        ReDim PrintPos(stCols) 'PrintPos(0 To stCols)
                        ReDim PrintSize(stCols)
                        ReDim PrintTitle(stCols)
                        PrintCols = stCols
                        PrintRows = Math.Max(BankCounts + 1, CardCounts + 1) '貯金と取崩の多い方
                        PrintChars = stChars * 2 '左右に２つの表
                        PrintSize = stpColSize.Clone
                        '印刷されるサイズを計算する
                        PrtFontSize = Math.Round(PrintWidth * 10 / (FontWidth * PrintChars), 1) '印刷文字サイズ
                        If PrtFontSize > 10.5 Then PrtFontSize = 10.5
                        PrtFont = New Font(myFontName, PrtFontSize)
                        '  欄位置の計算
                        PrintPos(0) = LeftMargin
                        For I = 1 To stCols
                            PrintPos(I) = PrintPos(I - 1) + PixelCount(PrtFontSize, stpColSize(I - 1))
                        Next I
                        PrintLineHeight = PixelCount(PrtFont.Size, 1.8)
                        PrintLines = Int(PrintHeight / PrintLineHeight) - 1
                        PrintPages = Int(PrintRows / (PrintLines - 1))
                        If (PrintRows Mod (PrintLines - 1)) > 0 Then
                            PrintPages = PrintPages + 1
                        End If
                    Case TotalSettle
                        Dim PrintRight As Integer

                        ' The font size starts from the width formula and is then lowered until
                        ' the right edge of the columns fits inside the right margin.
                        ReDim PrintPos(ypCols) 'PrintPos(0 To ypCols)
                        ReDim PrintSize(ypCols)
                        ReDim PrintTitle(ypCols)
                        PrintCols = ypCols
                        PrintRows = TotalSettleLines
                        PrintChars = ypChars
                        PrintSize = ypColSize.Clone
                        '印刷されるサイズを計算する
                        PrtFontSize = Math.Round(PrintWidth * 10 / (FontWidth * PrintChars), 1) '印刷文字サイズ
                        PrtFont = New Font(myFontName, PrtFontSize)
                        '  欄位置の計算
                        PrintPos(0) = LeftMargin
ReCooc:
                        ' Jumping back to the label recomputes positions 1 onward at the reduced
                        ' size. PrintPos(0) was set before the label and stays LeftMargin.
                        For I = 1 To ypCols - 1
                            PrintPos(I) = PrintPos(I - 1) + PixelCount(PrtFontSize, ypColSize(I - 1))
                        Next I
                        ' The right edge is the start of column yCols - 1 plus its own width. It
                        ' is measured with yCols, not ypCols, which sets the loop bound.
                        PrintRight = PrintPos(yCols - 1) + PixelCount(PrtFontSize, ypColSize(yCols - 1))
                        ' PaperWidth - RightMargin equals LeftMargin + PrintWidth, the right edge
                        ' of the printable area.
                        If PrintRight > PaperWidth - RightMargin Then
                            PrtFontSize = PrtFontSize - 0.01 '0.01ポイントずつ小さくしてみる
                            PrtFont = New Font(myFontName, PrtFontSize) '小さいサイズのフォントに変更する
                            ' The check runs after each decrement. Starting from 8.3, it allows
                            ' about 430 attempts before the size drops below 4.0, warns, and
                            ' returns without printing.
                            If PrtFontSize < 4.0 Then
                                MsgBox("印刷用紙の幅が小さすぎます。", MsgBoxStyle.Exclamation)
                                Return PrtLandscape
                            Else
                                GoTo ReCooc
                            End If
                        End If
                        For I = 0 To ypCols - 1
                            ' Titles are copied without the offset of two used in the first four
                            ' cases.
                            PrintTitle(I) = yColTitle(I)
                        Next I
                        PrintLineHeight = PixelCount(PrtFont.Size, 2)
                        PrintLines = Int(PrintHeight / PrintLineHeight) - 1
                        ' Here the divisor is PrintLines itself, not PrintLines - 1. With 50 lines
                        ' and PrintLines 32, Int(1.56) = 1 with remainder 18, so 2 pages.
                        PrintPages = Int(TotalSettleLines / PrintLines)
                        If (TotalSettleLines Mod PrintLines) > 0 Then
                            PrintPages = PrintPages + 1
                        End If
                    Case TotalAssets
                        Dim PrintRight As Integer

                        ' Same fitting as the settlement totals, but with the ysp-prefixed widths,
                        ' ysCols for the right edge and TotalAssetsLines as the row count.
                        ReDim PrintPos(yspCols) 'PrintPos(0 To yspCols)
                        ReDim PrintSize(yspCols)
                        ReDim PrintTitle(yspCols)
                        PrintCols = yspCols
                        PrintRows = TotalAssetsLines
                        PrintChars = yspChars
                        PrintSize = yspColSize.Clone
                        '印刷されるサイズを計算する
                        PrtFontSize = Math.Round(PrintWidth * 10 / (FontWidth * PrintChars), 1) '印刷文字サイズ
                        PrtFont = New Font(myFontName, PrtFontSize)
                        '  欄位置の計算
                        PrintPos(0) = LeftMargin
ReCoo2:
                        For I = 1 To yspCols - 1
                            PrintPos(I) = PrintPos(I - 1) + PixelCount(PrtFontSize, yspColSize(I - 1))
                        Next I
                        PrintRight = PrintPos(ysCols - 1) + PixelCount(PrtFontSize, yspColSize(ysCols - 1))
                        If PrintRight > PaperWidth - RightMargin Then
                            PrtFontSize = PrtFontSize - 0.01 '0.01ポイントずつ小さくしてみる
                            PrtFont = New Font(myFontName, PrtFontSize) '小さいサイズのフォントに変更する
                            If PrtFontSize < 4.0 Then
                                MsgBox("印刷用紙の幅が小さすぎます。", MsgBoxStyle.Exclamation)
                                Return PrtLandscape
                            Else
                                GoTo ReCoo2
                            End If
                        End If
                        For I = 0 To ysCols - 1
                            PrintTitle(I) = ysColTitle(I)
                        Next I
                        PrintLineHeight = PixelCount(PrtFont.Size, 2)
                        PrintLines = Int(PrintHeight / PrintLineHeight) - 1
                        PrintPages = Int(TotalAssetsLines / PrintLines)
                        If (TotalAssetsLines Mod PrintLines) > 0 Then
                            PrintPages = PrintPages + 1
                        End If
                    Case TotalBudgets
                        Dim PrintRight As Integer

                        ' Same fitting as the assets totals, with TotalBudgetLines as the row
                        ' count.
                        ReDim PrintPos(yspCols) 'PrintPos(0 To yspCols)
                        ReDim PrintSize(yspCols)
                        ReDim PrintTitle(yspCols)
                        PrintCols = yspCols
                        PrintRows = TotalBudgetLines
                        PrintChars = yspChars
                        PrintSize = yspColSize.Clone
                        '印刷されるサイズを計算する
                        PrtFontSize = Math.Round(PrintWidth * 10 / (FontWidth * PrintChars), 1) '印刷文字サイズ
                        PrtFont = New Font(myFontName, PrtFontSize)
                        '  欄位置の計算
                        PrintPos(0) = LeftMargin
ReCoo3:
                        For I = 1 To yspCols - 1
                            PrintPos(I) = PrintPos(I - 1) + PixelCount(PrtFontSize, yspColSize(I - 1))
                        Next I
                        PrintRight = PrintPos(ysCols - 1) + PixelCount(PrtFontSize, yspColSize(ysCols - 1))
                        If PrintRight > PaperWidth - RightMargin Then
                            PrtFontSize = PrtFontSize - 0.01 '0.01ポイントずつ小さくしてみる
                            PrtFont = New Font(myFontName, PrtFontSize) '小さいサイズのフォントに変更する
                            If PrtFontSize < 4.0 Then
                                MsgBox("印刷用紙の幅が小さすぎます。", MsgBoxStyle.Exclamation)
                                Return PrtLandscape
                            Else
                                GoTo ReCoo3
                            End If
                        End If
                        ' Title slot 0 gets a fixed heading in place of ysColTitle(0). The loop
                        ' below starts at 1 so it does not overwrite it.
                        PrintTitle(0) = "予　算　項　目"
                        For I = 1 To ysCols - 1
                            PrintTitle(I) = ysColTitle(I)
                        Next I
                        PrintLineHeight = PixelCount(PrtFont.Size, 2)
                        PrintLines = Int(PrintHeight / PrintLineHeight) - 1
                        PrintPages = Int(TotalBudgetLines / PrintLines)
                        If (TotalBudgetLines Mod PrintLines) > 0 Then
                            PrintPages = PrintPages + 1
                        End If
                    Case TotalDiffer
                        Dim PrintRight As Integer

                        ' The arrays are sized by yspCols, while the count, character total,
                        ' widths and positions come from the yp-prefixed values and yCols, as in
                        ' the settlement totals case.
                        ReDim PrintPos(yspCols) 'PrintPos(0 To yspCols)
                        ReDim PrintSize(yspCols)
                        ReDim PrintTitle(yspCols)
                        PrintCols = ypCols
                        PrintRows = TotalSettleLines
                        PrintChars = ypChars
                        PrintSize = ypColSize.Clone
                        '印刷されるサイズを計算する
                        PrtFontSize = Math.Round(PrintWidth * 10 / (FontWidth * PrintChars), 1) '印刷文字サイズ
                        PrtFont = New Font(myFontName, PrtFontSize)
                        PrintPos(0) = LeftMargin
ReCoo4:
                        For I = 1 To ypCols - 1
                            PrintPos(I) = PrintPos(I - 1) + PixelCount(PrtFontSize, ypColSize(I - 1))
                        Next I
                        ' The edge is the start of the total column yCols - 1 plus its width.
                        PrintRight = PrintPos(yCols - 1) + PixelCount(PrtFontSize, ypColSize(yCols - 1))
                        If PrintRight > PaperWidth - RightMargin Then
                            PrtFontSize = PrtFontSize - 0.01 '0.01ポイントずつ小さくしてみる
                            PrtFont = New Font(myFontName, PrtFontSize) '小さいサイズのフォントに変更する
                            If PrtFontSize < 4.0 Then
                                MsgBox("印刷用紙の幅が小さすぎます。", MsgBoxStyle.Exclamation)
                                Return PrtLandscape
                            Else
                                GoTo ReCoo4
                            End If
                        End If
                        ' The first heading is fixed as in the budget case, and the remaining
                        ' titles come from yColTitle from index 1.
                        PrintTitle(0) = "予　算　項　目"
                        For I = 1 To yCols - 1
                            PrintTitle(I) = yColTitle(I)
                        Next I
                        PrintLineHeight = PixelCount(PrtFont.Size, 2)
                        PrintLines = Int(PrintHeight / PrintLineHeight) - 1
                        ' The rows are those of YearSettleTotals, which the differences replace.
                        PrintPages = Int(TotalSettleLines / PrintLines)
                        If (TotalSettleLines Mod PrintLines) > 0 Then
                            PrintPages = PrintPages + 1
                        End If
                End Select
                ' These counters are reset before every job, so each print starts at page 1 and
                ' data index 0 however the previous job ended.
                DocumentType = DocumentDisplay
                PageNumber = 1
                PrintDataNo = 0
                ' The document name, taken from DispStatus, is the name shown for the job in the
                ' print queue.
                PrintDocument1.DocumentName = DispStatus
                ' Print raises the PrintPage events on PrintDocument1, using the printer chosen in
                ' PrintDialog1, whose Document was set above.
                PrintDocument1.Print() '印刷実行
            End If
        End If
        ' Returns the landscape flag on every path, including both cancels and the too-narrow
        ' exit, rather than a success flag.
        Return PrtLandscape
    End Function

End Class
