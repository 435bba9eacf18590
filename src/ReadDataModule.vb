' Loads the household-account catalog file and its per-month data files into module-level state
' shared with FormMain. ReadDataFile reads the catalog, checks its header, version and year, and
' sets CatalogFolder, CatalogFileName, CreateBook, ToYear and the twelve DataFileName entries.
' When no existing path is given, it asks for the file through FormMain's open dialog.
' ReadMonthlyFile takes one of those month files and fills the Code, Bank, Card, Item and Data
' arrays and their counts, walking the lines with a running pointer. CheckMonthlyFile walks the
' same layout without keeping the records, only to report whether any record uses a given group
' and code, and all three first read every non-empty line, with double quotes removed, into a
' string array.
Imports System.IO

Module ReadDataModule
    ''' <summary>
    ''' Returns 0 when the dialog is cancelled, -1 after a message on a read error or a bad header,
    ''' version or year line, and 1 once the catalog is loaded.
    ''' </summary>
    Public Function ReadDataFile(ByVal fName As String) As Integer
        Dim ReadData As TextReader
        Dim str As String, sCatalog As String
        Dim Count As Integer, i As Integer
        Dim buf() As String

        ' A path that does not exist is blanked, so the dialog below asks for a file instead of
        ' trying to open a missing one.
        If fName <> "" Then
            If Not My.Computer.FileSystem.FileExists(fName) Then
                fName = ""
            End If
        End If

        '★ファイルオープンダイアログを表示する
        If fName = "" Then
            FormMain.OpenFileDialog1.Title = "家計簿ファイルを開く"
            FormMain.OpenFileDialog1.Filter = "bhkファイル(*.bhk)|*.bhk|txtファイル(*.txt)|*.txt|全てのファイル|*.*"
            ' The dialog starts at the previously loaded catalog; CatalogFolder already ends with
            ' a backslash, as set further down.
            FormMain.OpenFileDialog1.FileName = CatalogFolder & CatalogFileName
            If FormMain.OpenFileDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then
                fName = FormMain.OpenFileDialog1.FileName
            Else
                'キャンセルされた
                '何もしないで終了
                Return 0
            End If
        End If

        Count = 0
        ' buf keeps one spare slot past the last stored line: after three non-empty lines Count is
        ' 3 and buf has indexes 0 to 3, with buf(3) still Nothing.
        ReDim buf(Count)
        ReadData = My.Computer.FileSystem.OpenTextFileReader(fName, System.Text.Encoding.Default)
        Try
            While (1)
                str = ReadData.ReadLine()
                If str Is Nothing Then Exit While
                ' Double quotes are removed before the blank check, so a line holding only quotes
                ' is dropped like an empty one.
                str = str.Replace("""", "")
                If str <> "" Then
                    buf(Count) = str
                    Count = Count + 1
                    ReDim Preserve buf(Count)
                End If
            End While

        Catch ex As System.Exception
            ' On a read failure the catalog location is cleared, so later code does not keep
            ' pointing at a file that could not be loaded.
            MsgBox(ex.Message, MsgBoxStyle.Exclamation)
            CatalogFileName = ""
            CatalogFolder = ""
            If ReadData IsNot Nothing Then
                ReadData.Close()
            End If
            Return -1
        End Try

        ReadData.Close()

        'ヘッダ情報
        str = buf(0)
        ' The header line is split at the first "V" by GetBefore and GetFollow: the front must be
        ' 家計簿 and the rest numeric, and a number above MajorVersion is refused.
        sCatalog = GetBefore(str, "V"c)
        If sCatalog <> "家計簿" Then
            MsgBox("家計簿ファイルではありません。", MsgBoxStyle.Exclamation)
            ReadData.Close()
            CatalogFileName = ""
            CatalogFolder = ""
            Return -1
        End If

        sCatalog = GetFollow(str, "V"c)
        If IsNumeric(sCatalog) Then
            DataVersion = CInt(sCatalog)
            If DataVersion > MajorVersion Then
                MsgBox("家計簿ファイルのバージョンが不正です。", MsgBoxStyle.Exclamation)
                ReadData.Close()
                CatalogFileName = ""
                CatalogFolder = ""
                Return -1
            End If
        Else
            MsgBox("不正な家計簿ファイルです。", MsgBoxStyle.Exclamation)
            ReadData.Close()
            CatalogFileName = ""
            CatalogFolder = ""
            Return -1
        End If
        CreateBook = buf(1)
        str = buf(2)
        If IsNumeric(str) Then
            ToYear = CInt(str)
        Else
            MsgBox("不正な家計簿ファイルです。", MsgBoxStyle.Exclamation)
            ReadData.Close()
            CatalogFileName = ""
            CatalogFolder = ""
            Return -1
        End If

        ' Folder and file name are stored only after every check passes, so a rejected file leaves
        ' them cleared rather than half set.
        CatalogFolder = GetFolderName(fName) & "\"
        CatalogFileName = GetFileName(fName)

        'データファイル名
        For i = 0 To 11
            DataFileName(i) = CatalogFolder & buf(i + 3)
        Next
        Return 1
    End Function
    ''' <summary>
    ''' Returns False for an empty path without touching any state; otherwise every *Top marker is
    ''' reset to -1 and all arrays are rebuilt from this file, replacing the previously loaded
    ''' month.
    ''' </summary>
    Public Function ReadMonthlyFile(ByVal Month As Integer, ByVal fName As String) As Boolean
        Dim ReadData As TextReader
        Dim str As String, sHead As String, sLine() As String
        Dim Count As Integer, Ptr As Integer
        Dim ReadOK As Boolean
        Dim j As Integer, SetMonth As Integer

        If fName <> "" Then
            AccountTop = -1
            BankTop = -1
            CardTop = -1
            CashTop = -1
            DataTop = -1
            SettleInTop = -1
            SettlePayTop = -1
            AssetTop = -1
            DebtTop = -1
            TotalSettleTop = -1
            TotalAssetsTop = -1
            TotalBudgetTop = -1
            TotalDifferTop = -1


            Count = 0
            ' InputMonthData is module-wide and, like buf above, ends with one unused slot;
            ' CheckMonthlyFile reuses it later.
            ReDim InputMonthData(Count)
            ReadData = My.Computer.FileSystem.OpenTextFileReader(fName, System.Text.Encoding.Default)

            Try
                While (1)
                    str = ReadData.ReadLine()
                    If str Is Nothing Then Exit While
                    str = str.Replace("""", "")
                    If str <> "" Then
                        InputMonthData(Count) = str
                        Count = Count + 1
                        ReDim Preserve InputMonthData(Count)
                    End If
                End While

            Catch ex As System.Exception
                MsgBox(ex.Message, MsgBoxStyle.Exclamation)
                CatalogFileName = ""
                CatalogFolder = ""
                If ReadData IsNot Nothing Then
                    ReadData.Close()
                End If
                Return False
            End Try

            ReadData.Close()
            ' Fixed header lines: 0 is the version header, 1 and 2 are CreateDate and UpdateDate,
            ' 3 must equal the Month argument, and 4 is the code count.
            str = InputMonthData(0)
            sHead = GetBefore(str, "V"c)
            If sHead <> "家計簿" Then
                MsgBox("家計簿ファイルではありません。", MsgBoxStyle.Exclamation)
                Return False
            End If
            sHead = GetFollow(str, "V"c)
            If sHead <> "" Then
                If IsNumeric(sHead) Then
                    DataVersion = CInt(sHead)
                Else
                    MsgBox("家計簿ファイルが不正です。", MsgBoxStyle.Exclamation)
                    Return False
                End If
            Else
                MsgBox("家計簿ファイルが不正です。", MsgBoxStyle.Exclamation)
                Return False
            End If
            CreateDate = InputMonthData(1)
            UpdateDate = InputMonthData(2)
            str = InputMonthData(3)
            If Not IsNumeric(str) Then
                MsgBox("家計簿ファイルが不正です。", MsgBoxStyle.Exclamation)
                Return False
            End If
            SetMonth = CInt(str)
            ' A file whose month line differs from the requested Month is rejected rather than
            ' loaded.
            If SetMonth <> Month Then
                MsgBox("家計簿ファイルが不正です。", MsgBoxStyle.Exclamation)
                Return False
            End If
            'コード数
            str = InputMonthData(4)
            If IsNumeric(str) Then
                CodeCounts = CInt(str)
                ' A count of 0 gives Code(0 To -1), an empty array, and the loop below reads no
                ' lines.
                ReDim Code(0 To CodeCounts - 1)
            Else
                MsgBox("家計簿ファイルが不正です。", MsgBoxStyle.Exclamation)
                Return False
            End If
            Count = 0

            Ptr = 5
            While Count < CodeCounts
                str = InputMonthData(Ptr)
                ' Code fields in order: ID, Name, Group, Budget; sorting happens only after the
                ' whole section is read.
                sLine = str.Split(",")
                Code(Count).ID = CInt(sLine(0))
                Code(Count).Name = sLine(1)
                Code(Count).Group = CInt(sLine(2))
                Code(Count).Budget = CDbl(sLine(3))
                Ptr = Ptr + 1
                Count = Count + 1
            End While
            SortCode()

            '口座数
            str = InputMonthData(Ptr)
            If IsNumeric(str) Then
                BankCounts = CInt(str)
                ReDim Bank(0 To BankCounts - 1)
            Else
                MsgBox("家計簿ファイルが不正です。", MsgBoxStyle.Exclamation)
                Return False
            End If
            Count = 0
            Ptr = Ptr + 1
            While Count < BankCounts
                str = InputMonthData(Ptr)
                sLine = str.Split(",")
                ' Bank fields in order: ID, Name, InitialAccount, CurrentAccount.
                Bank(Count).ID = CInt(sLine(0))
                Bank(Count).Name = sLine(1)
                Bank(Count).InitialAccount = CDbl(sLine(2))
                Bank(Count).CurrentAccount = CDbl(sLine(3))
                Ptr = Ptr + 1
                Count = Count + 1
            End While
            SortBank()
            'カード数
            str = InputMonthData(Ptr)
            If IsNumeric(str) Then
                CardCounts = CInt(str)
                ReDim Card(0 To CardCounts - 1)
            Else
                MsgBox("家計簿ファイルが不正です。", MsgBoxStyle.Exclamation)
                Return False
            End If
            Count = 0
            Ptr = Ptr + 1
            While Count < CardCounts
                str = InputMonthData(Ptr)
                sLine = str.Split(",")
                ' Card fields in order: ID, Name, Bank as an integer, InitialResidue,
                ' CurrentResidue.
                Card(Count).ID = CInt(sLine(0))
                Card(Count).Name = sLine(1)
                Card(Count).Bank = CInt(sLine(2))
                Card(Count).InitialResidue = CDbl(sLine(3))
                Card(Count).CurrentResidue = CDbl(sLine(4))
                Ptr = Ptr + 1
                Count = Count + 1
            End While
            SortCard()
            '商品数
            str = InputMonthData(Ptr)
            If IsNumeric(str) Then
                ItemCounts = CInt(str)
                ReDim Item(0 To ItemCounts - 1)
            Else
                MsgBox("家計簿ファイルが不正です。", MsgBoxStyle.Exclamation)
                Return False
            End If
            Count = 0
            j = 0
            Ptr = Ptr + 1
            ' Item lines with an empty first field still use a line but are not stored, so Count
            ' trails j; with 5 lines of which one is blank, ItemCounts ends as 4 and Item keeps
            ' one unused last element.
            While j < ItemCounts
                str = InputMonthData(Ptr)
                sLine = str.Split(",")
                If sLine(0) <> "" Then
                    Item(Count).Name = sLine(0)
                    Item(Count).LinkID = CInt(sLine(1))
                    Item(Count).LinkGroup = CInt(sLine(2))
                    Count = Count + 1
                End If
                j = j + 1
                Ptr = Ptr + 1
            End While
            ItemCounts = Count
            '商品別タイトル
            If DataVersion <= 6 Then
                str = InputMonthData(Ptr)
                If IsNumeric(str) Then
                    Count = CInt(str)
                Else
                    MsgBox("家計簿ファイルが不正です。", MsgBoxStyle.Exclamation)
                    Return False
                End If
                Ptr = Ptr + Count + 1
            End If
            'データ数
            str = InputMonthData(Ptr)
            If IsNumeric(str) Then
                DataCounts = CInt(str)
                ReDim Data(0 To DataCounts - 1)
            Else
                MsgBox("家計簿ファイルが不正です。", MsgBoxStyle.Exclamation)
                Return False
            End If
            Count = 0
            Ptr = Ptr + 1
            While Count < DataCounts
                str = InputMonthData(Ptr)
                ' Data fields in order: No, Day, Code1, Group1, Item, Code2, Group2, Account,
                ' Comment; a short line or a non-numeric number field throws here, outside the
                ' Try, so the exception reaches the caller.
                sLine = str.Split(",")
                Data(Count).No = CInt(sLine(0))
                Data(Count).Day = CInt(sLine(1))
                Data(Count).Code1 = CInt(sLine(2))
                Data(Count).Group1 = CInt(sLine(3))
                Data(Count).Item = sLine(4)
                Data(Count).Code2 = CInt(sLine(5))
                Data(Count).Group2 = CInt(sLine(6))
                Data(Count).Account = CDbl(sLine(7))
                Data(Count).Comment = sLine(8)
                Ptr = Ptr + 1
                Count = Count + 1
            End While
            If DataCounts > 0 Then
                ' ToDay is the Day of the last record in file order, read before the shift below.
                ToDay = Data(DataCounts - 1).Day
                ' A first record numbered 0 holds the opening cash: its Account becomes
                ' InitialCash, every later record moves down one index and DataCounts drops by
                ' one. With records No 0, 1, 2, DataCounts goes from 3 to 2 and Data(0) becomes
                ' the old No 1; Data(2) keeps its old values but lies past DataCounts.
                If Data(0).No = 0 Then
                    InitialCash = Data(0).Account
                    For Ptr = 0 To DataCounts - 2
                        Data(Ptr).No = Data(Ptr + 1).No
                        Data(Ptr).Day = Data(Ptr + 1).Day
                        Data(Ptr).Code1 = Data(Ptr + 1).Code1
                        Data(Ptr).Group1 = Data(Ptr + 1).Group1
                        Data(Ptr).Item = Data(Ptr + 1).Item
                        Data(Ptr).Code2 = Data(Ptr + 1).Code2
                        Data(Ptr).Group2 = Data(Ptr + 1).Group2
                        Data(Ptr).Account = Data(Ptr + 1).Account
                        Data(Ptr).Comment = Data(Ptr + 1).Comment
                    Next
                    DataCounts -= 1
                End If
            Else
                ' With no records the day falls back to CurrentDay and opening cash is 0.
                ToDay = CurrentDay
                InitialCash = 0
            End If
            ' MaxNo is the highest No left after the shift, and stays 0 when no records remain.
            MaxNo = 0
            For Ptr = 0 To DataCounts - 1
                If MaxNo < Data(Ptr).No Then
                    MaxNo = Data(Ptr).No
                End If
            Next
            IncomeCounts = 0
            PaymentCounts = 0
            ' Every code whose Group is not IncomeGroup counts as a payment, so IncomeCounts plus
            ' PaymentCounts equals CodeCounts.
            For Ptr = 0 To CodeCounts - 1
                If Code(Ptr).Group = IncomeGroup Then
                    IncomeCounts = IncomeCounts + 1
                Else
                    PaymentCounts = PaymentCounts + 1
                End If
            Next
            ' The window title shows the program's major and minor version and the full path of
            ' the loaded month file.
            FormMain.Text = My.Application.Info.Title & "V" & Format(MajorVersion, "") & "." & Format(MinorVersion, "") & " " & fName

            ReadOK = True
        Else
            ReadOK = False
        End If

        Return ReadOK
    End Function
    '******************************************************************
    '* 機能：データファイルを読み込むチェックするのみ
    '*
    '* 返値：
    '******************************************************************
    Public Function CheckMonthlyFile(ByVal Month As Integer, ByVal fName As String, ByVal Group As Integer, ByVal cID As String) As Boolean
        ' Returns True at the first data record that pairs Group with cID on either side, as
        ' Group1 with Code1 or as Group2 with Code2, and False when none does or the file is
        ' rejected. Earlier sections are not parsed; only their counts are read and added to Ptr
        ' to skip their records.
        Dim ReadData As TextReader
        Dim str As String, sHead As String, sLine() As String
        Dim Ptr As Integer
        Dim SetMonth As Integer
        Dim Count As Integer
        Dim Num As Integer
        Dim dataGroup2 As Integer
        Dim dataGroup As Integer
        Dim dataCode As Integer
        Dim CheckGroup As Integer
        Dim chkID As Integer

        ' Lines go into the existing InputMonthData from index 0 without a prior ReDim, so the
        ' array must already have a slot, as ReadMonthlyFile leaves it; Count starts at 0 as a
        ' fresh local, and afterwards the array holds this file's lines.
        ReadData = My.Computer.FileSystem.OpenTextFileReader(fName, System.Text.Encoding.Default)

        Try
            While (1)
                str = ReadData.ReadLine()
                If str Is Nothing Then Exit While
                str = str.Replace("""", "")
                If str <> "" Then
                    InputMonthData(Count) = str
                    Count = Count + 1
                    ReDim Preserve InputMonthData(Count)
                End If
            End While

        Catch ex As System.Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation)
            CatalogFileName = ""
            CatalogFolder = ""
            If ReadData IsNot Nothing Then
                ReadData.Close()
            End If
            Return False
        End Try

        ReadData.Close()
        str = InputMonthData(0)
        sHead = GetBefore(str, "V"c)
        If sHead <> "家計簿" Then
            MsgBox("家計簿ファイルではありません。", MsgBoxStyle.Exclamation)
            Return False
        End If
        sHead = GetFollow(str, "V"c)
        If sHead <> "" Then
            If IsNumeric(sHead) Then
                DataVersion = CInt(sHead)
            Else
                MsgBox("家計簿ファイルが不正です。", MsgBoxStyle.Exclamation)
                Return False
            End If
        Else
            MsgBox("家計簿ファイルが不正です。", MsgBoxStyle.Exclamation)
            Return False
        End If
        str = InputMonthData(3)
        If Not IsNumeric(str) Then
            MsgBox("家計簿ファイルが不正です。", MsgBoxStyle.Exclamation)
            Return False
        End If
        SetMonth = CInt(str)
        If SetMonth <> Month Then
            MsgBox("家計簿ファイルが不正です。", MsgBoxStyle.Exclamation)
            Return False
        End If
        'コード数
        str = InputMonthData(4)
        If IsNumeric(str) Then
            Num = CInt(str)
        Else
            MsgBox("家計簿ファイルが不正です。", MsgBoxStyle.Exclamation)
            Return False
        End If
        Ptr = 5 + Num
        '口座数
        str = InputMonthData(Ptr)
        If IsNumeric(str) Then
            Num = CInt(str)
        Else
            MsgBox("家計簿ファイルが不正です。", MsgBoxStyle.Exclamation)
            Return False
        End If

        Ptr += Num + 1
        'カード数
        str = InputMonthData(Ptr)
        If IsNumeric(str) Then
            Num = CInt(str)
        Else
            MsgBox("家計簿ファイルが不正です。", MsgBoxStyle.Exclamation)
            Return False
        End If
        Ptr += Num + 1
        '商品数
        str = InputMonthData(Ptr)
        If IsNumeric(str) Then
            Num = CInt(str)
        Else
            MsgBox("家計簿ファイルが不正です。", MsgBoxStyle.Exclamation)
            Return False
        End If
        Ptr += Num + 1

        '商品別タイトル
        If DataVersion <= 6 Then
            ' The title block of version 6 or lower is skipped the same way; CheckGroup only holds
            ' its count here and is reused as the loop index below.
            str = InputMonthData(Ptr)
            If IsNumeric(str) Then
                CheckGroup = CInt(str)
            Else
                MsgBox("家計簿ファイルが不正です。", MsgBoxStyle.Exclamation)
                Return False
            End If
            Ptr += CheckGroup + 1
        End If

        'データ数
        str = InputMonthData(Ptr)
        If IsNumeric(str) Then
            Num = CInt(str)
        Else
            MsgBox("家計簿ファイルが不正です。", MsgBoxStyle.Exclamation)
            Return False
        End If
        Ptr += 1
        For CheckGroup = 0 To Num - 1
            str = InputMonthData(Ptr)
            sLine = str.Split(",")
            ' Indexes 2, 3, 5 and 6 are Code1, Group1, Code2 and Group2 in the record layout; No,
            ' Day, Item, Account and Comment are ignored, and a record numbered 0 is checked like
            ' any other.
            chkID = CInt(sLine(2))
            dataGroup = CInt(sLine(3))
            dataCode = CInt(sLine(5))
            dataGroup2 = CInt(sLine(6))
            ' cID is a String, so Visual Basic converts it to a number when comparing it with the
            ' Integer codes.
            If dataGroup = Group And chkID = cID Then
                Return True
            End If
            If dataGroup2 = Group And dataCode = cID Then
                Return True
            End If
            Ptr += 1
        Next

        Return False
    End Function
End Module
