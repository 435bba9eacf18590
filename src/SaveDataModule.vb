Imports System.IO

Module SaveDataModule
    '******************************************************************
    '* 機能：月データファイルを書き込む
    '*
    '* 返値：True 書込み完了　False 書込みエラー
    '******************************************************************
    Public Function SaveMonthlyData(ByVal Month As Integer, ByVal fName As String) As Boolean
        ' It starts as Nothing so the Catch can tell whether the file was opened before it tries
        ' to close it.
        Dim WriteData As TextWriter = Nothing
        Dim i As Integer

        ' ReadMonthlyFile と同じ並び：ヘッダ、作成日、更新日、月、続いて件数付きの
        ' 科目、口座、カード、商品、データの各部
        Try
            WriteData = My.Computer.FileSystem.OpenTextFileWriter(fName, False, System.Text.Encoding.Default)
            WriteData.WriteLine("家計簿V" & Format(MajorVersion))
            ' 作成日は読み込んだ行のまま残し、更新日は書き込んだ時刻にする
            WriteData.WriteLine(CreateDate)
            ' UpdateDate is assigned before it is written, so the shared value changes even when a
            ' later write fails.
            UpdateDate = "Update = " & Date.Now
            WriteData.WriteLine(UpdateDate)
            ' The Month argument is written, not ToMonth, so the caller decides which month the
            ' file records.
            WriteData.WriteLine(Format(Month))
            'コード数
            WriteData.WriteLine(Format(CodeCounts))
            ' Each section is a count line followed by exactly that many rows, so each count and
            ' its loop bound must stay equal.
            For i = 0 To CodeCounts - 1
                WriteData.WriteLine(Code(i).ID & "," & Code(i).Name & "," & Code(i).Group & "," & Code(i).Budget)
            Next
            '口座数
            WriteData.WriteLine(Format(BankCounts))
            For i = 0 To BankCounts - 1
                WriteData.WriteLine(Bank(i).ID & "," & Bank(i).Name & "," & Bank(i).InitialAccount & "," & Bank(i).CurrentAccount)
            Next
            'カード数
            WriteData.WriteLine(Format(CardCounts))
            For i = 0 To CardCounts - 1
                WriteData.WriteLine(Card(i).ID & "," & Card(i).Name & "," & Card(i).Bank & "," & Card(i).InitialResidue & "," & Card(i).CurrentResidue)
            Next
            '商品数
            WriteData.WriteLine(Format(ItemCounts))
            For i = 0 To ItemCounts - 1
                WriteData.WriteLine(Item(i).Name & "," & Item(i).LinkID & "," & Item(i).LinkGroup)
            Next
            'データ数（現金の初期値を番号０のデータとして先頭に置く。データが無い月は
            ' 読み込み時にこの日付が ToDay になる）
            WriteData.WriteLine(Format(DataCounts + 1))
            ' The count is DataCounts + 1 because this opening row is counted too: 3 entries write
            ' 4. The row has number 0, ToDay in the day column and InitialCash in the amount
            ' column.
            WriteData.WriteLine("0," & ToDay & ",0,0,,0,0," & InitialCash & ",")
            For i = 0 To DataCounts - 1
                ' Data rows have nine fields in this order, the same columns as the opening row
                ' above.
                WriteData.WriteLine(Data(i).No & "," & Data(i).Day & "," & Data(i).Code1 & "," & Data(i).Group1 & "," & Data(i).Item & "," & _
                    Data(i).Code2 & "," & Data(i).Group2 & "," & Data(i).Account & "," & Data(i).Comment)
            Next
        Catch ex As Exception
            ' On any failure the message is shown and False is returned. The file may already be
            ' truncated and partly written.
            MsgBox(ex.Message, MsgBoxStyle.Exclamation)
            If WriteData IsNot Nothing Then
                WriteData.Close()
            End If
            Return False
        End Try
        WriteData.Close()
        Return True
    End Function
    '******************************************************************
    '* 機能：名前を付けて家計簿全体（目録と１２ヶ月のデータ）を保存する
    '*
    '* 返値：なし（キャンセルの時は何も変えない）
    '******************************************************************
    Public Sub SaveAllData(ByVal fName As String)
        Dim WriteData As TextWriter = Nothing
        Dim NewFileName(11) As String
        Dim fNameHead As String, fNameBody As String
        Dim i As Integer

        '★ファイル保存ダイアログを表示する
        If fName = "" Then
            FormMain.SaveFileDialog1.Title = "名前を付けて保存"
            FormMain.SaveFileDialog1.Filter = "bhkファイル(*.bhk)|*.bhk|txtファイル(*.txt)|*.txt|全てのファイル|*.*"
            FormMain.SaveFileDialog1.FileName = CatalogFolder & CatalogFileName
            If FormMain.SaveFileDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then
                fName = FormMain.SaveFileDialog1.FileName
            Else
                'キャンセルされた
                Return
            End If
        End If

        ' 月ファイル名は MakeNewBook と同じく目録名の先頭＋年＋２桁の月
        fNameHead = GetBefore(GetFileName(fName), "."c)
        fNameBody = GetFolderName(fName)
        For i = 0 To 11
            ' The month names are the catalog prefix, then ToYear and a two-digit month: the
            ' prefix book gives book202601.txt through book202612.txt for that year.
            NewFileName(i) = fNameHead & Format(ToYear) & Format(i + 1, "00") & ".txt"
        Next
        Try
            '目録を作成
            WriteData = My.Computer.FileSystem.OpenTextFileWriter(fName, False, System.Text.Encoding.Default)
            ' The catalog holds the header, CreateBook, the year and the twelve month file names,
            ' which are written without a folder.
            WriteData.WriteLine("家計簿V" & Format(MajorVersion))
            WriteData.WriteLine(CreateBook)
            WriteData.WriteLine(Format(ToYear))
            For i = 0 To 11
                WriteData.WriteLine(NewFileName(i))
            Next
            ' The catalog is closed here, so a failing copy below leaves the new catalog on disk.
            WriteData.Close()
            ' 開いている月以外はディスク上のファイルをそのまま写す
            For i = 0 To 11
                NewFileName(i) = fNameBody & "\" & NewFileName(i)
                ' The open month is skipped because it is written from memory below. A month whose
                ' new path equals its current one is also skipped, so saving under the same name
                ' copies nothing.
                If i <> ToMonth - 1 And NewFileName(i) <> DataFileName(i) Then
                    My.Computer.FileSystem.CopyFile(DataFileName(i), NewFileName(i), True)
                End If
            Next
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation)
            If WriteData IsNot Nothing Then
                WriteData.Close()
            End If
            Return
        End Try

        ' 開いている月はメモリ上のデータを書き込み、以後は新しい名前で続ける
        If SaveMonthlyData(ToMonth, NewFileName(ToMonth - 1)) Then
            CatalogFolder = fNameBody & "\"
            CatalogFileName = GetFileName(fName)
            For i = 0 To 11
                DataFileName(i) = NewFileName(i)
            Next
        End If
    End Sub
End Module
