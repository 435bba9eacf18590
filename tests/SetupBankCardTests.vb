''' <summary>
''' The 口座 and カード setup dialogs as their menus show them: adding past a page, scrolling to
''' every row, refused deletes, restoring, and what the menu does with the result.
''' </summary>
Public Class SetupBankCardTests

    ''' <summary>
    ''' Cards "C" & ID with the given IDs, all of bank 1.
    ''' </summary>
    Private Function CardLines(ByVal first As Integer, ByVal last As Integer) As String()
        Dim list As New List(Of String)
        For id As Integer = first To last
            list.Add(id & ",C" & id & ",1,0,0")
        Next
        Return list.ToArray()
    End Function

    ''' <summary>
    ''' Lets the redraw that the dialog asked for (through its timer) run.
    ''' </summary>
    Private Sub Redrawn(ByVal timer As Timer)
        Do While timer.Enabled
            Application.DoEvents()
            Threading.Thread.Sleep(1)
        Loop
    End Sub

    ''' <summary>
    ''' Clicks data row row (0 is the first under the title) of a dialog's list, as the mouse does,
    ''' and lets the redraw run, which fills the fields from a selected entry.
    ''' </summary>
    Private Sub ClickRow(ByVal list As PictureBox, ByVal timer As Timer, ByVal row As Integer)
        Dim y As Integer = PixelCount(myFontSize, 2) * (row + 1) + 2
        GetType(Control).GetMethod("OnMouseClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(list, {New MouseEventArgs(MouseButtons.Left, 1, 5, y, 0)})
        Redrawn(timer)
    End Sub

    ''' <summary>
    ''' Ten accounts fill the page; the eleventh is added. Then another account is renamed to it.
    ''' </summary>
    <Fact>
    Public Sub AddedAccountIsScrolledToAndItsNameCannotBeTakenAgain()
        UseProgramVersion()
        Dim folder As String = NewFolder()
        MakeBook(folder, 2026)
        Dim banks As New List(Of String)
        For id As Integer = 1 To 10
            banks.Add(id & ",B" & id & ",0,0")
        Next
        WriteBanksAndCards(folder, 1, banks.ToArray(), {}, {})
        Dim dialog As SetupBankDialog = 家計簿.My.MyProject.Forms.SetupBankDialog
        Dim shown As New List(Of String)
        FromMenu(folder, "SetupBankMenu_Click", dialog, Sub()
                                                             dialog.BankText.Text = "B11"
                                                             dialog.DepositText.Text = "500"
                                                             dialog.Setup.PerformClick()
                                                             Redrawn(dialog.Timer1)
                                                             ClickRow(dialog.PictureBox1, dialog.Timer1, 9)
                                                             shown.Add(dialog.BankText.Text)
                                                             ClickRow(dialog.PictureBox1, dialog.Timer1, 0)
                                                             shown.Add(dialog.BankText.Text)
                                                             dialog.BankText.Text = "B11"
                                                             OnNextWindow(Sub(box)
                                                                              shown.Add("message")
                                                                              box.Close()
                                                                          End Sub)
                                                             dialog.Edit.PerformClick()
                                                             dialog.OK_Button.PerformClick()
                                                         End Sub)
        ' The new account is on the last row of the page after the add.
        Assert.Equal({"B11", "B2", "message"}, shown)
        Assert.True(ReadMonthlyFile(1, DataFileName(0)))
        Assert.Equal(11, BankCounts)
        Assert.Equal("B2", Bank(1).Name)
    End Sub

    ''' <summary>
    ''' An account is deleted and restored, then renamed: the menu hands the rename to every month.
    ''' </summary>
    <Fact>
    Public Sub RestoredAccountIsNotSelectedAndKeepsItsRename()
        UseProgramVersion()
        Dim folder As String = NewFolder()
        MakeBook(folder, 2026)
        For m As Integer = 1 To 2
            WriteBanksAndCards(folder, m, {"1,A1,100,100", "2,A2,200,200"}, {}, {})
        Next
        Dim dialog As SetupBankDialog = 家計簿.My.MyProject.Forms.SetupBankDialog
        Dim idAfterRestore As String = Nothing
        FromMenu(folder, "SetupBankMenu_Click", dialog, Sub()
                                                             ClickRow(dialog.PictureBox1, dialog.Timer1, 0)
                                                             dialog.DeleteButton.PerformClick()
                                                             Redrawn(dialog.Timer1)
                                                             ClickRow(dialog.PictureBox1, dialog.Timer1, 0)
                                                             dialog.DeleteButton.PerformClick()   ' 復元
                                                             Redrawn(dialog.Timer1)
                                                             idAfterRestore = dialog.IDText.Text
                                                             ClickRow(dialog.PictureBox1, dialog.Timer1, 0)
                                                             dialog.BankText.Text = "A1x"
                                                             dialog.Edit.PerformClick()
                                                             dialog.OK_Button.PerformClick()
                                                         End Sub)
        Assert.Equal("", idAfterRestore)
        Assert.True(ReadMonthlyFile(2, DataFileName(1)))
        Assert.Equal({"1,A1x", "2,A2"}, {Bank(0).ID & "," & Bank(0).Name, Bank(1).ID & "," & Bank(1).Name})
    End Sub

    ''' <summary>
    ''' Twelve cards, of which the first two are not used this month, and a blank row under the last.
    ''' </summary>
    <Fact>
    Public Sub CardListScrollsToTheLastCardAndIgnoresTheBlankRow()
        UseProgramVersion()
        Dim folder As String = NewFolder()
        MakeBook(folder, 2026)
        WriteBanksAndCards(folder, 1, {"1,K1,0,0"}, CardLines(3, 12), {})
        WriteBanksAndCards(folder, 2, {"1,K1,0,0"}, CardLines(1, 2), {})
        Dim dialog As SetupCardDialog = 家計簿.My.MyProject.Forms.SetupCardDialog
        Dim shown As String = Nothing
        FromMenu(folder, "SetupCardMenu_Click", dialog, Sub()
                                                             Dim wheel As Reflection.MethodInfo = GetType(Control).GetMethod("OnMouseWheel", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
                                                             For n As Integer = 1 To 5
                                                                 wheel.Invoke(dialog.PictureBox1, {New MouseEventArgs(MouseButtons.None, 0, 5, 5, -120)})
                                                             Next
                                                             Redrawn(dialog.Timer1)
                                                             ClickRow(dialog.PictureBox1, dialog.Timer1, 9)
                                                             ClickRow(dialog.PictureBox1, dialog.Timer1, 8)
                                                             shown = dialog.CardText.Text
                                                         End Sub)
        Assert.Equal("C12", shown)
    End Sub

    ''' <summary>
    ''' Ten cards, of which two are not used this month, fill the page; the eleventh is added.
    ''' Then another card is renamed to it.
    ''' </summary>
    <Fact>
    Public Sub AddedCardIsScrolledToAndItsNameCannotBeTakenAgain()
        UseProgramVersion()
        Dim folder As String = NewFolder()
        MakeBook(folder, 2026)
        WriteBanksAndCards(folder, 1, {"1,K1,0,0"}, CardLines(3, 10), {})
        WriteBanksAndCards(folder, 2, {"1,K1,0,0"}, CardLines(1, 2), {})
        Dim dialog As SetupCardDialog = 家計簿.My.MyProject.Forms.SetupCardDialog
        Dim shown As New List(Of String)
        FromMenu(folder, "SetupCardMenu_Click", dialog, Sub()
                                                             dialog.CardText.Text = "C11"
                                                             dialog.BankCombo.Text = "K1"
                                                             dialog.CreditText.Text = "0"
                                                             dialog.Setup.PerformClick()
                                                             Redrawn(dialog.Timer1)
                                                             ClickRow(dialog.PictureBox1, dialog.Timer1, 9)
                                                             shown.Add(dialog.CardText.Text)
                                                             ClickRow(dialog.PictureBox1, dialog.Timer1, 2)
                                                             shown.Add(dialog.CardText.Text)
                                                             dialog.CardText.Text = "C11"
                                                             OnNextWindow(Sub(box)
                                                                              shown.Add("message")
                                                                              box.Close()
                                                                          End Sub)
                                                             dialog.Edit.PerformClick()
                                                             dialog.OK_Button.PerformClick()
                                                         End Sub)
        ' The new card is on the last row of the page after the add.
        Assert.Equal({"C11", "C4", "message"}, shown)
        Assert.True(ReadMonthlyFile(1, DataFileName(0)))
        Assert.Equal({9, "C4"}, {CardCounts, Card(1).Name})
    End Sub

    ''' <summary>
    ''' The second card is in use, so its delete is refused; 下へ is then pressed.
    ''' </summary>
    <Fact>
    Public Sub DownAfterARefusedDeleteMovesNothing()
        UseProgramVersion()
        Dim folder As String = NewFolder()
        MakeBook(folder, 2026)
        WriteBanksAndCards(folder, 1, {"1,K1,0,0"}, CardLines(1, 2), {"1,5,0,1,x,2,4,800,"})
        Dim dialog As SetupCardDialog = 家計簿.My.MyProject.Forms.SetupCardDialog
        FromMenu(folder, "SetupCardMenu_Click", dialog, Sub()
                                                             ClickRow(dialog.PictureBox1, dialog.Timer1, 1)
                                                             OnNextWindow(Sub(box) box.Close())
                                                             dialog.DeleteButton.PerformClick()
                                                             dialog.DownButton.PerformClick()
                                                             dialog.OK_Button.PerformClick()
                                                         End Sub)
        Assert.True(ReadMonthlyFile(1, DataFileName(0)))
        Assert.Equal({"C1", "C2"}, {Card(0).Name, Card(1).Name})
    End Sub

    ''' <summary>
    ''' A card is deleted and restored, then renamed: the menu hands the rename to every month.
    ''' </summary>
    <Fact>
    Public Sub RestoredCardIsNotSelectedAndKeepsItsRename()
        UseProgramVersion()
        Dim folder As String = NewFolder()
        MakeBook(folder, 2026)
        For m As Integer = 1 To 2
            WriteBanksAndCards(folder, m, {"1,K1,0,0"}, CardLines(1, 2), {})
        Next
        Dim dialog As SetupCardDialog = 家計簿.My.MyProject.Forms.SetupCardDialog
        Dim idAfterRestore As String = Nothing
        FromMenu(folder, "SetupCardMenu_Click", dialog, Sub()
                                                             ClickRow(dialog.PictureBox1, dialog.Timer1, 0)
                                                             dialog.DeleteButton.PerformClick()
                                                             Redrawn(dialog.Timer1)
                                                             ClickRow(dialog.PictureBox1, dialog.Timer1, 0)
                                                             dialog.DeleteButton.PerformClick()   ' 復元
                                                             Redrawn(dialog.Timer1)
                                                             idAfterRestore = dialog.IDText.Text
                                                             ClickRow(dialog.PictureBox1, dialog.Timer1, 0)
                                                             dialog.CardText.Text = "C1x"
                                                             dialog.Edit.PerformClick()
                                                             dialog.OK_Button.PerformClick()
                                                         End Sub)
        Assert.Equal("", idAfterRestore)
        Assert.True(ReadMonthlyFile(2, DataFileName(1)))
        Assert.Equal({"1,C1x", "2,C2"}, {Card(0).ID & "," & Card(0).Name, Card(1).ID & "," & Card(1).Name})
    End Sub

End Class
