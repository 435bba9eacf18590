' Prints table lists and data records, and re-keys saved records across the twelve monthly files.
' PrintCodeTables measures the page, sets DocumentType, resets ItemsCount, DataCount and
' PageNumber, then calls Print. Print raises PrintDocument1_PrintPage once per page, and the
' handler reads those shared fields to pick a page routine and to decide whether another page
' follows. CheckTableEnd tells the handler whether a later table remains, and GetSearchData scans
' Data for the next record that passes the search filters. Renewal takes a copy with MakeDataCopy,
' rewrites each month, and on a failed save calls RestoreDataCopy to put the copied files back.
Partial Public Class FormMain
    Inherits System.Windows.Forms.Form

    'PrintCodeTablesサブルーチン（通達表・金融機関コード・データ）
    Private Sub PrintCodeTables(ByVal Type As String, ByVal Counts As Integer)
        ' Type becomes DocumentType for the PrintPage handler. Counts is how many entries of
        ' PrintItemsTables are added into the page estimate.
        Dim i As Integer

        'プリンタの設定
        PrintDocument1.DefaultPageSettings.Landscape = PrtLandscape
        ' Shows the print dialog with PrintDocument1 attached. Everything below, including
        ' WriteIniFile and the call to Print, runs only when the user answers OK.
        PrintDialog1.Document = PrintDocument1
        PrintDialog1.AllowPrintToFile = True
        If PrintDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then
            '用紙サイズを取得
            If PrtLandscape = False Then
                ' PaperSize is in hundredths of an inch and describes the sheet upright, so in
                ' landscape its width and height are swapped below. The size and the printer name
                ' are read from PageSetupDialog1's settings.
                PaperWidth = PageSetupDialog1.PageSettings.PaperSize.Width
                PaperHeight = PageSetupDialog1.PageSettings.PaperSize.Height
            Else
                PaperHeight = PageSetupDialog1.PageSettings.PaperSize.Width
                PaperWidth = PageSetupDialog1.PageSettings.PaperSize.Height
            End If
            PrinterName = PageSetupDialog1.PrinterSettings.PrinterName

            '印刷可能な領域幅
            PrintWidth = PaperWidth - LeftMargin - RightMargin
            '印刷可能な領域高さ
            PrintHeight = PaperHeight - TopMargin - BottomMargin

            ' Runs only after OK, once the paper size, printer name and printable area have been
            ' updated.
            WriteIniFile()

            'フォントサイズの設定
            PrtFontSize = PrintWidth / (tChars * 15) * 10
            ' PrtFontSize, computed just above, scales the font so that tChars characters fill
            ' PrintWidth. For example, a PrintWidth of 750 with tChars of 50 gives 750 / 750 * 10
            ' = 10.
            PrtFont = New Font(myFontName, PrtFontSize)
            'プリントフォントの１行の高さ
            PrintLineHeight = PixelCount(PrtFont.Size, 2)
            '１ページの行数（端数を含む）
            PrintLines = Int(PrintHeight / PrintLineHeight) - 1
            '項目リスト欄の位置（項目リスト行毎）
            tColPos(0) = LeftMargin
            ' tColPos ends with tCols + 1 entries. Entry 0 is the left margin, each next entry
            ' adds the width PixelCount gives for column i - 1 at the print font size, and so
            ' tColPos(tCols) is the right edge of the last column. PrintLines, just above, keeps
            ' one line in reserve: a PrintHeight of 1000 with a line height of 18 gives Int(55.5)
            ' - 1 = 54.
            For i = 1 To tCols
                tColPos(i) = tColPos(i - 1) + PixelCount(PrtFontSize, tColSize(i - 1))
            Next

            'トータル行数の計算
            '各テーブルの行数を足す
            For i = 0 To Counts - 1
                ' The estimate is built only while ChangePage is False. Each table adds its row
                ' count plus two lines, and with SkipNoData set, tables with no rows add nothing.
                If ChangePage = False Then
                    If SkipNoData = False Then
                        TotalItemsLines = TotalItemsLines + PrintItemsTables(i).Counts + 2
                    Else
                        If PrintItemsTables(i).Counts > 0 Then
                            TotalItemsLines = TotalItemsLines + PrintItemsTables(i).Counts + 2
                        End If
                    End If
                    ' PrintPages is the ceiling of (TotalItemsLines + 1) / (PrintLines - 1),
                    ' recomputed after each table. For 50 lines on 20-line pages, 51 / 19 gives
                    ' Int 2 with remainder 13, so 3 pages.
                    PrintPages = Int((TotalItemsLines + 1) / (PrintLines - 1))
                    If ((TotalItemsLines + 1) Mod (PrintLines - 1)) > 0 Then
                        PrintPages = PrintPages + 1
                    End If
                End If

            Next

            ' These fields are the state the PrintPage handler reads and advances. They must be
            ' set before Print, which raises the page events before it returns.
            DocumentType = Type
            ItemsCount = 0
            DataCount = 0
            PageNumber = 1          'ページ番号の初期化
            PrintDocument1.DocumentName = TableName
            PrintDocument1.Print()

        End If
    End Sub

    '印刷サブルーチン
    Private Sub PrintDocument1_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles PrintDocument1.PrintPage
        ' Under Mono the printer's text is placed in points while lines follow the page unit
        ' (1/100 inch). Points with a 0.72 scale put both in 1/100 inch; the text prints at 72 %.
        ' Mono hands every page the same Graphics, so the scale is set anew, not multiplied.
        e.Graphics.PageUnit = GraphicsUnit.Point
        e.Graphics.ResetTransform()
        e.Graphics.ScaleTransform(0.72F, 0.72F)

        ' DocumentType, set before Print, picks the page routine. Each routine gets the position
        ' reached so far and returns where the next page should resume.
        If DocumentType = DocumentDisplay Then       '月毎データの印刷
            '初期化ルーチン
            PrintRow = 0            '印刷中の行番号

            '実際の印刷
            PrintDataNo = PrintEachTables(PrintDataNo, sender, e)

            ' PrintRows is the end of the rows to print, and PrintRow restarts at 0 for every
            ' page.
            If PrintDataNo < PrintRows Then
                '-- Where there are data left to print, more pages are needed --
                PrintRow = 0
                PageNumber += 1
                e.HasMorePages = True
            Else
                '-- No more data to print; set the flag --
                e.HasMorePages = False
            End If


        ElseIf DocumentType = DocumentCodeTable Then 'コード表の印刷処理
            ' PrintCodePage returns a negative value once the table at ItemsCount is finished. The
            ' branches below rely on that sign to tell a table that goes on from one that is done.
            DataCount = PrintCodePage(DataCount, CodeCounts, sender, e)
            If ItemsCount < CodeCounts Then
                ' A DataCount of zero or more means the table at ItemsCount goes on, or starts
                ' when it is 0, on the next page; an empty table too.
                If DataCount >= 0 Then
                    PageNumber = PageNumber + 1
                    e.HasMorePages = True
                Else
                    ' A finished table leads to another page only when CheckTableEnd finds a later
                    ' table, counting only tables with rows when SkipNoData is set. ItemsCount
                    ' then moves on by one and DataCount restarts at 0, so each table after the
                    ' first starts on a fresh page.
                    If CheckTableEnd(ItemsCount + 1, CodeCounts) Then
                        PageNumber = PageNumber + 1
                        ItemsCount += 1
                        If ItemsCount < CodeCounts Then
                            DataCount = 0
                            e.HasMorePages = True
                        Else
                            e.HasMorePages = False
                        End If
                    Else
                        e.HasMorePages = False
                    End If
                End If
            Else
                ' ItemsCount at or past CodeCounts means no table is left, which also ends a
                ' document whose table count is 0.
                e.HasMorePages = False
            End If

        ElseIf DocumentType = DocumentBankTable Then '金融機関コード表の印刷処理
            ' Bank tables follow the same page rules as the code tables above, with BankCounts as
            ' the table count.
            DataCount = PrintBankPage(DataCount, BankCounts, sender, e)
            If ItemsCount < BankCounts Then
                If DataCount >= 0 Then
                    PageNumber = PageNumber + 1
                    e.HasMorePages = True
                Else
                    If CheckTableEnd(ItemsCount + 1, BankCounts) Then
                        PageNumber = PageNumber + 1
                        ItemsCount += 1
                        If ItemsCount < BankCounts Then
                            DataCount = 0
                            e.HasMorePages = True
                        Else
                            e.HasMorePages = False
                        End If
                    Else
                        e.HasMorePages = False
                    End If
                End If
            Else
                e.HasMorePages = False
            End If

        ElseIf DocumentType = DocumentCardTable Then  'カードコード表の印刷処理
            ' Card tables follow the same page rules as the code tables above, with CardCounts as
            ' the table count.
            DataCount = PrintCardPage(DataCount, CardCounts, sender, e)
            If ItemsCount < CardCounts Then
                If DataCount >= 0 Then
                    PageNumber = PageNumber + 1
                    e.HasMorePages = True
                Else
                    If CheckTableEnd(ItemsCount + 1, CardCounts) Then
                        PageNumber = PageNumber + 1
                        ItemsCount += 1
                        If ItemsCount < CardCounts Then
                            DataCount = 0
                            e.HasMorePages = True
                        Else
                            e.HasMorePages = False
                        End If
                    Else
                        e.HasMorePages = False
                    End If
                End If
            Else
                e.HasMorePages = False
            End If

        Else 'DataのPrint
            ' Any DocumentType not matched above is set to DocumentDataTable and printed as plain
            ' data records.
            DocumentType = DocumentDataTable

            DataCount = PrintDataPage(DataCount, CardCounts, sender, e)
            ' Pages keep coming until the returned DataCount reaches DataCounts, the number of
            ' data records.
            If DataCount < DataCounts Then
                PageNumber = PageNumber + 1
                e.HasMorePages = True
            Else
                e.HasMorePages = False
            End If

        End If

    End Sub

    'Table内の次のデータが有る場合、Trueを返す
    Private Function CheckTableEnd(ByVal itemNo As Integer, ByVal Counts As Integer) As Boolean
        ' Returns whether a table at itemNo or after, below Counts, is left to print. With
        ' SkipNoData, a table counts only when its PrintItemsTables entry has rows. For Counts 5
        ' and itemNo 2, with tables 2 and 3 empty and table 4 filled, the loop stops at 4 and
        ' returns True; if table 4 were empty too, itemNo reaches 5 and the result is False.
        If itemNo < Counts Then
            If SkipNoData Then
                ' This And evaluates both sides. The Return False inside the loop keeps the
                ' condition from being tested with itemNo equal to Counts. PrintItemsTables is
                ' read here whichever kind of table is printing.
                Do While itemNo < Counts And PrintItemsTables(itemNo).Counts = 0
                    itemNo = itemNo + 1
                    If itemNo >= Counts Then
                        Return False
                    End If
                Loop
                Return True
            Else
                If itemNo < Counts Then
                    Return True
                Else
                    Return False
                End If

            End If

        Else
            Return False
        End If

    End Function

    '指定された期間内の指定された項目を検索する
    Private Function GetSearchData(ByVal Position As Integer) As Integer
        ' Scans forward from Position and returns the index of the first record that matches. Its
        ' Day must lie in SearchStartDay..SearchStopDay, its Item must equal SearchItem (an empty
        ' SearchItem matches any), and its Account must lie in SearchMinAccount..SearchMaxAccount.
        ' It returns -1 when none is left, including when Position is at or past DataCounts, so a
        ' caller can pass the last hit plus one to get the next match.
        For i = Position To DataCounts - 1
            If Data(i).Day >= SearchStartDay And Data(i).Day <= SearchStopDay Then
                ' A SearchCode above 0 also requires the code on one side of the record: Code1
                ' when Group1 is clItem, or Code2 when Group2 is clItem. Records with neither side
                ' in clItem are then skipped.
                If SearchCode > 0 Then
                    If Data(i).Group1 = clItem Then
                        If Data(i).Code1 = SearchCode AndAlso (Data(i).Item = SearchItem Or SearchItem = "") AndAlso (Data(i).Account >= SearchMinAccount And Data(i).Account <= SearchMaxAccount) Then
                            '項目名とコードが一致する場合
                            Return i
                        End If
                    End If
                    If Data(i).Group2 = clItem Then
                        If Data(i).Code2 = SearchCode AndAlso (Data(i).Item = SearchItem Or SearchItem = "") AndAlso (Data(i).Account >= SearchMinAccount And Data(i).Account <= SearchMaxAccount) Then
                            '項目名とコードが一致する場合
                            Return i
                        End If
                    End If
                Else
                    If (Data(i).Item = SearchItem Or SearchItem = "") AndAlso (Data(i).Account >= SearchMinAccount And Data(i).Account <= SearchMaxAccount) Then
                        '項目名だけが一致する場合
                        Return i
                    End If
                End If
            End If
        Next
        Return -1
    End Function

    ''' <summary>
    ''' Applies ReNewTable to all twelve monthly files for one table kind, chosen by group. Account
    ''' re-keys Code and clItem links, Deposit re-keys Bank and clBank links, and Credit re-keys
    ''' Card and clCard links. A failed save puts every file back from the copy and returns at once.
    ''' </summary>
    Private Sub Renewal(ByVal group As String)
        Dim oldID As Integer
        Dim cFolder As String
        Dim mNo As Integer
        Dim startMonth As Integer

        ' ToMonth is kept so it can be put back after all months are done. The month it names is
        ' also handled differently inside the loop.
        startMonth = ToMonth
        ' The copy folder holds the catalog and all twelve data files as they were before any
        ' month is rewritten.
        cFolder = MakeDataCopy()
        Select Case group
            Case Account
                For mNo = 0 To 11
                    If ReadMonthlyFile(mNo + 1, DataFileName(mNo)) Then
                        ' Months other than ToMonth keep their own Code table with IDs and names
                        ' replaced. For ToMonth, the table is rebuilt from TotalCodes instead.
                        If mNo <> ToMonth - 1 Then
                            For i = 0 To CodeCounts - 1
                                oldID = Code(i).ID
                                For j = 0 To MaxCodeCounts - 1
                                    ' Exit For takes only the first entry whose oldID matches, and
                                    ' each code is looked up once. A new ID that is also another
                                    ' entry's oldID is therefore not renamed again in the same
                                    ' pass, and codes with no match stay as they are.
                                    If ReNewTable(j).oldID = oldID Then
                                        Code(i).ID = ReNewTable(j).newID
                                        Code(i).Name = ReNewTable(j).newName
                                        Exit For
                                    End If
                                Next
                            Next
                        Else
                            '1年間分の項目コード表作成
                            CodeCounts = 0
                            ' Code is rebuilt from each TotalCodes entry marked Defined for this
                            ' month, taking that month's Budget and Account. ReDim Preserve keeps
                            ' one spare slot past the last filled entry, so three defined codes
                            ' leave CodeCounts 3 and four slots.
                            ReDim Code(0)
                            For i = 0 To MaxCodeCounts - 1
                                If TotalCodes(i).Defined(mNo) Then
                                    Code(CodeCounts).ID = TotalCodes(i).ID
                                    Code(CodeCounts).Name = TotalCodes(i).Name
                                    Code(CodeCounts).Group = TotalCodes(i).Group
                                    Code(CodeCounts).Budget = TotalCodes(i).Budget(mNo)
                                    Code(CodeCounts).Account = TotalCodes(i).Account(mNo)
                                    CodeCounts = CodeCounts + 1
                                    ReDim Preserve Code(CodeCounts)
                                End If
                            Next
                        End If

                        '項目テーブルの紐付けを変更する
                        For i = 0 To ItemCounts - 1
                            ' Only links whose group is clItem are remapped, both in Item and on
                            ' either side of each Data record. Links to other groups keep their
                            ' IDs.
                            If Item(i).LinkGroup = clItem Then
                                For j = 0 To MaxCodeCounts - 1
                                    If Item(i).LinkID = ReNewTable(j).oldID Then
                                        Item(i).LinkID = ReNewTable(j).newID
                                        Exit For
                                    End If
                                Next
                            End If
                        Next
                        'データテーブルの紐付けを変更する
                        For i = 0 To DataCounts - 1
                            If Data(i).Group1 = clItem Then
                                oldID = Data(i).Code1
                                For j = 0 To MaxCodeCounts - 1
                                    If ReNewTable(j).oldID = oldID Then
                                        Data(i).Code1 = ReNewTable(j).newID
                                        Exit For
                                    End If
                                Next
                            End If
                            If Data(i).Group2 = clItem Then
                                oldID = Data(i).Code2
                                For j = 0 To MaxCodeCounts - 1
                                    If ReNewTable(j).oldID = oldID Then
                                        Data(i).Code2 = ReNewTable(j).newID
                                        Exit For
                                    End If
                                Next
                            End If

                        Next
                    End If

                    ' A save follows every month. A failure restores the catalog and all twelve
                    ' files from the copy, so months already saved are undone too, and
                    ' RestoreBook(True) runs before returning.
                    If SaveMonthlyData(mNo + 1, DataFileName(mNo)) = False Then
                        RestoreDataCopy(cFolder)
                        RestoreBook(True)
                        Return       'エラー
                    End If
                Next
                ' Once all twelve months are saved the copy is deleted. ToMonth is put back and
                ' that month is re-read, so the in-memory tables hold the month that was current
                ' on entry.
                My.Computer.FileSystem.DeleteDirectory(cFolder, FileIO.DeleteDirectoryOption.DeleteAllContents)
                ToMonth = startMonth
                ReadMonthlyFile(ToMonth, DataFileName(ToMonth - 1))
            Case Deposit
                For mNo = 0 To 11
                    If ReadMonthlyFile(mNo + 1, DataFileName(mNo)) Then
                        ' MakeTables runs after each read in the Deposit and Credit branches,
                        ' before the Bank or Card entries are changed. The Account branch does not
                        ' call it.
                        MakeTables()
                        If mNo <> ToMonth - 1 Then
                            For i = 0 To BankCounts - 1
                                oldID = Bank(i).ID
                                For j = 0 To MaxBankCounts - 1
                                    If ReNewTable(j).oldID = oldID Then
                                        Bank(i).ID = ReNewTable(j).newID
                                        Bank(i).Name = ReNewTable(j).newName
                                        Exit For
                                    End If
                                Next
                            Next
                        Else
                            ' As with Code, Bank is rebuilt from the TotalBanks entries Defined
                            ' for this month, taking that month's InitialAccount and
                            ' CurrentAccount, with one spare slot at the end.
                            BankCounts = 0
                            ReDim Bank(0)
                            For i = 0 To MaxBankCounts - 1
                                If TotalBanks(i).Defined(mNo) Then
                                    Bank(BankCounts).ID = TotalBanks(i).ID
                                    Bank(BankCounts).Name = TotalBanks(i).Name
                                    Bank(BankCounts).InitialAccount = TotalBanks(i).InitialAccount(mNo)
                                    Bank(BankCounts).CurrentAccount = TotalBanks(i).CurrentAccount(mNo)
                                    BankCounts = BankCounts + 1
                                    ReDim Preserve Bank(BankCounts)
                                End If
                            Next
                        End If

                        '項目テーブルの紐付けを変更する
                        For i = 0 To ItemCounts - 1
                            If Item(i).LinkGroup = clBank Then
                                For j = 0 To MaxBankCounts - 1
                                    If Item(i).LinkID = ReNewTable(j).oldID Then
                                        Item(i).LinkID = ReNewTable(j).newID
                                        Exit For
                                    End If
                                Next
                            End If

                        Next
                        'データテーブルの紐付けを変更する
                        For i = 0 To DataCounts - 1
                            If Data(i).Group1 = clBank Then
                                oldID = Data(i).Code1
                                For j = 0 To MaxBankCounts - 1
                                    If ReNewTable(j).oldID = oldID Then
                                        Data(i).Code1 = ReNewTable(j).newID
                                        Exit For
                                    End If
                                Next
                            End If
                            If Data(i).Group2 = clBank Then
                                oldID = Data(i).Code2
                                For j = 0 To MaxBankCounts - 1
                                    If ReNewTable(j).oldID = oldID Then
                                        Data(i).Code2 = ReNewTable(j).newID
                                        Exit For
                                    End If
                                Next
                            End If

                        Next
                    End If
                    ' Same restore-and-return path as the Account branch.
                    If SaveMonthlyData(mNo + 1, DataFileName(mNo)) = False Then
                        RestoreDataCopy(cFolder)
                        RestoreBook(True)
                        Return
                    End If
                Next
                My.Computer.FileSystem.DeleteDirectory(cFolder, FileIO.DeleteDirectoryOption.DeleteAllContents)
                ToMonth = startMonth
                ReadMonthlyFile(ToMonth, DataFileName(ToMonth - 1))

            Case Credit
                For mNo = 0 To 11
                    If ReadMonthlyFile(mNo + 1, DataFileName(mNo)) Then
                        MakeTables()
                        If mNo <> ToMonth - 1 Then
                            For i = 0 To CardCounts - 1
                                oldID = Card(i).ID
                                For j = 0 To MaxCardCounts - 1
                                    If ReNewTable(j).oldID = oldID Then
                                        Card(i).ID = ReNewTable(j).newID
                                        Card(i).Name = ReNewTable(j).newName
                                        ' Cards also take their new group from ReNewTable into
                                        ' Bank.
                                        Card(i).Bank = ReNewTable(j).newGroup
                                        Exit For
                                    End If
                                Next
                            Next
                        Else
                            ' Card is rebuilt from the TotalCards entries Defined for this month,
                            ' taking that month's InitialResidue and CurrentResidue, with one
                            ' spare slot at the end.
                            CardCounts = 0
                            ReDim Card(0)
                            For i = 0 To MaxCardCounts - 1
                                If TotalCards(i).Defined(mNo) Then
                                    Card(CardCounts).ID = TotalCards(i).ID
                                    Card(CardCounts).Name = TotalCards(i).Name
                                    Card(CardCounts).Bank = TotalCards(i).Bank
                                    Card(CardCounts).InitialResidue = TotalCards(i).InitialResidue(mNo)
                                    Card(CardCounts).CurrentResidue = TotalCards(i).CurrentResidue(mNo)
                                    CardCounts = CardCounts + 1
                                    ReDim Preserve Card(CardCounts)
                                End If

                            Next
                        End If

                        '項目テーブルの紐付けを変更する
                        For i = 0 To ItemCounts - 1
                            If Item(i).LinkGroup = clCard Then
                                For j = 0 To MaxCardCounts - 1
                                    If Item(i).LinkID = ReNewTable(j).oldID Then
                                        Item(i).LinkID = ReNewTable(j).newID
                                        Exit For
                                    End If
                                Next
                            End If
                        Next
                        'データテーブルの紐付けを変更する
                        For i = 0 To DataCounts - 1
                            If Data(i).Group1 = clCard Then
                                oldID = Data(i).Code1
                                For j = 0 To MaxCardCounts - 1
                                    If ReNewTable(j).oldID = oldID Then
                                        Data(i).Code1 = ReNewTable(j).newID
                                        Exit For
                                    End If
                                Next
                            End If
                            If Data(i).Group2 = clCard Then
                                oldID = Data(i).Code2
                                For j = 0 To MaxCardCounts - 1
                                    If ReNewTable(j).oldID = oldID Then
                                        Data(i).Code2 = ReNewTable(j).newID
                                        Exit For
                                    End If
                                Next
                            End If

                        Next
                    End If
                    If SaveMonthlyData(mNo + 1, DataFileName(mNo)) = False Then
                        RestoreDataCopy(cFolder)
                        RestoreBook(True)
                        Return
                    End If
                Next
                My.Computer.FileSystem.DeleteDirectory(cFolder, FileIO.DeleteDirectoryOption.DeleteAllContents)
                ToMonth = startMonth
                ReadMonthlyFile(ToMonth, DataFileName(ToMonth - 1))
        End Select

        ' SetMonthButton and enabling Timer1 are reached only when no save failed.
        SetMonthButton(startMonth)
        Timer1.Enabled = True 'タイマー起動

    End Sub

    ''' <summary>
    ''' Creates the copy folder beside the catalog and copies the catalog file and the twelve data
    ''' files into it, overwriting copies left there earlier. It returns the folder path for
    ''' RestoreDataCopy and for the final delete in Renewal.
    ''' </summary>
    Private Function MakeDataCopy() As String
        Dim cFolder As String
        Dim cFileName As String
        Dim FileName As String
        'フォルダのコピー
        cFolder = CatalogFolder + "コピー～" + GetBeforeLast(CatalogFileName, "."c)
        My.Computer.FileSystem.CreateDirectory(cFolder)

        'カタログファイルのコピー
        cFileName = cFolder + "\" + CatalogFileName
        My.Computer.FileSystem.CopyFile(CatalogFolder + CatalogFileName, cFileName, True)
        'データファイルのコピー
        For i = 0 To 11
            ' Only the part after the last backslash of each DataFileName is used inside the
            ' folder. RestoreDataCopy builds the same name, so the two must change together.
            FileName = cFolder + "\" + GetFollowLast(DataFileName(i), "\"c)
            My.Computer.FileSystem.CopyFile(DataFileName(i), FileName, True)
        Next
        Return cFolder
    End Function

    ''' <summary>
    ''' Copies the catalog and the twelve data files from cFolder back over their originals,
    ''' overwriting them, then deletes cFolder. A copy folder can therefore be restored only once.
    ''' </summary>
    Private Sub RestoreDataCopy(ByVal cFolder As String)
        Dim FileName As String
        'カタログファイル
        FileName = CatalogFolder + CatalogFileName
        My.Computer.FileSystem.CopyFile(cFolder + "\" + CatalogFileName, FileName, True)
        'データファイル

        For i = 0 To 11
            FileName = GetFollowLast(DataFileName(i), "\"c)
            My.Computer.FileSystem.CopyFile(cFolder + "\" + FileName, DataFileName(i), True)
        Next
        My.Computer.FileSystem.DeleteDirectory(cFolder, FileIO.DeleteDirectoryOption.DeleteAllContents)
    End Sub
End Class
