' Handles the account book's month selection, the creation of a new book and the reopening of a
' book from a file. SetMonthButton highlights one month button, loads that month's file through
' ReadMonthlyFile, resets the view positions and redraws whichever view DispStatus names.
' DisplayData wraps it and falls back to an empty Account table when loading fails. MakeNewBook
' writes a catalog listing twelve monthly file names, then creates each monthly file with a header
' and zero counts. ReadBook saves the open book if it holds records, clears shared state, reads
' the chosen file and then shows the current month, restores the old book or resets the form.
Partial Public Class FormMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Month 1 to 12 paints the matching button PaleGreen and all others White, while any other
    ''' value such as 0 paints all twelve White. The function returns False only when a positive
    ''' month fails to load, and Month 0 skips loading and returns True.
    ''' </summary>
    Private Function SetMonthButton(ByVal Month As Integer) As Boolean

        If (Month = 1) Then
            Button1.BackColor = Color.PaleGreen
        Else
            Button1.BackColor = Color.White
        End If

        If (Month = 2) Then
            Button2.BackColor = Color.PaleGreen
        Else
            Button2.BackColor = Color.White
        End If

        If (Month = 3) Then
            Button3.BackColor = Color.PaleGreen
        Else
            Button3.BackColor = Color.White
        End If

        If (Month = 4) Then
            Button4.BackColor = Color.PaleGreen
        Else
            Button4.BackColor = Color.White
        End If

        If (Month = 5) Then
            Button5.BackColor = Color.PaleGreen
        Else
            Button5.BackColor = Color.White
        End If

        If (Month = 6) Then
            Button6.BackColor = Color.PaleGreen
        Else
            Button6.BackColor = Color.White
        End If

        If (Month = 7) Then
            Button7.BackColor = Color.PaleGreen
        Else
            Button7.BackColor = Color.White
        End If

        If (Month = 8) Then
            Button8.BackColor = Color.PaleGreen
        Else
            Button8.BackColor = Color.White
        End If

        If (Month = 9) Then
            Button9.BackColor = Color.PaleGreen
        Else
            Button9.BackColor = Color.White
        End If

        If (Month = 10) Then
            Button10.BackColor = Color.PaleGreen
        Else
            Button10.BackColor = Color.White
        End If

        If (Month = 11) Then
            Button11.BackColor = Color.PaleGreen
        Else
            Button11.BackColor = Color.White
        End If

        If (Month = 12) Then
            Button12.BackColor = Color.PaleGreen
        Else
            Button12.BackColor = Color.White
        End If

        ' Callers pass 0 to clear the highlighting without reading any data.
        If (Month > 0) Then
            ToMonth = Month
            ' DataFileName is zero-based, so month 3 reads DataFileName(2).
            If ReadMonthlyFile(Month, DataFileName(Month - 1)) Then
                SetNormalCondition()
                MakeTables()
                ' Every view position and the selection are reset to -1 because they referred to
                ' the previously loaded month.
                AccountTop = -1
                BankTop = -1
                CardTop = -1
                CashTop = -1
                DataTop = -1
                ShowTop = -1
                ShowLeft = -1
                SelectedData = -1
                LabelTitle.Text = "家計簿　" & DateStrings(ToYear, ToMonth, 0)
                ' Only the view currently shown is rebuilt, and the other views keep -1 until they
                ' are displayed.
                Select Case DispStatus
                    Case Account
                        AccountTop = -1
                        SetupAccountTable(AccountTop)
                        DisplayAccount()
                    Case Deposit
                        BankTop = -1
                        SetupBankTable(BankTop)
                        DisplayBank()
                    Case Credit
                        CardTop = -1
                        SetupCardTable(CardTop)
                        DisplayCard()
                    Case Cash
                        CashTop = -1
                        SetupCashTable(CashTop)
                        DisplayCash()
                    Case DataTable
                        DataTop = -1
                        SetupDataTable(DataTop)
                        DisplayDataTable()
                End Select
            Else
                ' Timer1 is not re-enabled on this path, and DisplayData does the cleanup after a
                ' False result.
                Return False
            End If
        End If
        Timer1.Enabled = True
        Return (True)

    End Function

    Private Sub FormMain_Paint(sender As Object, _
                               e As System.Windows.Forms.PaintEventArgs _
    ) Handles Me.Paint
        ' Every repaint switches the timer back on.
        Timer1.Enabled = True
    End Sub

    ''' <summary>
    ''' The book state is cleared before the dialog, so a cancelled dialog leaves no catalog, no
    ''' file names and zero counts. The dialog supplies the catalog path in CommonText and a number
    ''' in CommonInt.
    ''' </summary>
    Private Function MakeNewBook() As Boolean
        Dim fName As String, fNameBody As String
        Dim fileName As String
        Dim lineText As String
        Dim cWriter As System.IO.TextWriter
        Dim i As Integer

        DataValid = False
        DispReady = False
        CatalogFolder = ""
        CatalogFileName = ""

        'データ構造
        For i = 0 To 11
            DataFileName(i) = ""
        Next
        DataCounts = 0
        CodeCounts = 0
        ItemCounts = 0
        BankCounts = 0
        CardCounts = 0

        If SetupNewBookDialog.ShowDialog() = Windows.Forms.DialogResult.OK _
        Then
            ControlInitialize()
            CatalogFileName = CommonText
            '目録を作成
            cWriter = My.Computer.FileSystem.OpenTextFileWriter( _
                CatalogFileName, False, System.Text.Encoding.Default)
            fName = GetBefore(GetFileName(CatalogFileName), ".")
            fNameBody = GetFolderName(CatalogFileName)
            Try
                ' The catalog holds a version line, a creation time, CommonInt, and then twelve
                ' monthly file names without a folder.
                fileName = "家計簿V" & Format(MajorVersion)
                cWriter.WriteLine(fileName)
                fileName = "Create = " & Date.Now
                cWriter.WriteLine(fileName)
                fileName = Format(CommonInt)
                cWriter.WriteLine(fileName)
                For i = 1 To 12
                    ' Each name is fName, then CommonInt, then the two-digit month and ".txt".
                    ' With CommonInt 5, month 3 gives fName & "503.txt".
                    fileName = fName & Format(CommonInt) & Format(i, "00") & ".txt"
                    cWriter.WriteLine(fileName)
                Next
            Catch ex As Exception
                MsgBox(ex.Message, MsgBoxStyle.Exclamation)
                cWriter.Close()
                Return False
            End Try
            cWriter.Close()

            For i = 1 To 12
                ' The monthly files are created in the catalog's folder under the same names the
                ' catalog lists.
                fileName = fNameBody & "\" & fName & Format(CommonInt) & Format(i, "00") & ".txt"
                Try
                    cWriter = My.Computer.FileSystem.OpenTextFileWriter(fileName, False, System.Text.Encoding.Default)
                    ' Each monthly file holds a version line, creation and update times, its month
                    ' number, and then five lines of "0".
                    lineText = "家計簿V" & Format(MajorVersion)
                    cWriter.WriteLine(lineText)
                    lineText = "Create = " & Date.Now
                    cWriter.WriteLine(lineText)
                    lineText = "Update = " & Date.Now
                    cWriter.WriteLine(lineText)
                    lineText = Format(i)
                    cWriter.WriteLine(lineText)
                    lineText = "0"
                    cWriter.WriteLine(lineText)
                    lineText = "0"
                    cWriter.WriteLine(lineText)
                    lineText = "0"
                    cWriter.WriteLine(lineText)
                    lineText = "0"
                    cWriter.WriteLine(lineText)
                    lineText = "0"
                    cWriter.WriteLine(lineText)
                    cWriter.Close()
                Catch ex As Exception
                    MsgBox(ex.Message, MsgBoxStyle.Exclamation)
                    cWriter.Close()
                    ' If a later month fails, the files already written for earlier months stay on
                    ' disk.
                    Return False
                End Try
            Next
            ' From here on the catalog name is kept without its folder, and the folder is kept
            ' separately with a trailing backslash.
            CatalogFileName = GetFileName(CatalogFileName)
            CatalogFolder = fNameBody + "\"
            Return True
        Else
            Return False
        End If

    End Function

    Private Sub ReadBook(ByVal fName As String)

        Dim saveFlag As Boolean
        Dim i As Integer
        Dim value As Integer
        ' The current view is captured before DispStatus is forced to Account, so it can be put
        ' back if the old book is restored.
        Dim saveStatus As String = DispStatus

        ' The open book is saved only if it holds records. saveFlag remembers this so it can be
        ' restored, in the view it was shown in, if the new file gives 0.
        If DataCounts > 0 Then
            SaveBook()
            saveFlag = True
        Else
            saveFlag = False
        End If

        DataValid = False
        DispReady = False
        CatalogFolder = ""
        CatalogFileName = ""

        For i = 0 To 11
            DataFileName(i) = ""
        Next

        ComboPanel.Visible = False
        AccountCombo = 0
        BankCombo = 0
        CardCombo = 0
        CashCombo = 0
        AccountTop = -1
        BankTop = -1
        CardTop = -1
        CashTop = -1
        DataTop = -1
        DispStatus = Account
        ' A result of 0 falls back to the previous book, a positive result shows CurrentMonth, and
        ' a negative one resets the form to an empty Account table.
        value = ReadDataFile(fName)
        If (value = 0) Then
            ' When nothing was saved, a 0 result leaves the cleared state in place.
            If (saveFlag = True) Then
                RestoreBook(True)
                DispStatus = saveStatus
            End If
        ElseIf value > 0 Then
            DisplayData((CurrentMonth))
        ElseIf value < 0 Then
            SetMonthButton(0)
            InitTable(Account)
            ControlInitialize()
        End If
        ' The ini file is written whatever ReadDataFile returned.
        WriteIniFile()
        Timer1.Enabled = True

    End Sub

    ''' <summary>
    ''' Month arrives as an Object and is converted with CInt. On a failed load, the flags are
    ''' cleared and the month highlighting is removed before the empty Account table is shown.
    ''' </summary>
    Private Sub DisplayData(ByVal Month As Object)

        If SetMonthButton(CInt(Month)) = True Then
            SetNormalCondition()
        Else
            DataValid = False
            DispReady = False
            SetMonthButton(0)
            InitTable(Account)
            ControlInitialize()
        End If

    End Sub

End Class
