''' <summary>
''' Drives the setup dialogs through their own controls and private handlers, then checks the shared
''' module values that the rest of the program reads. Most tests set those values before showing a
''' dialog, because the dialog's Load reads them. ShowAndDo runs an action while the dialog is up
''' and returns its result. The budget tests go through UseBudgetDialog, which builds a book whose
''' January and February hold the same codes and opens the dialog from the menu. ClickRow and Raise
''' then call the dialog's private click and timer handlers directly instead of waiting for real
''' input and timer ticks.
''' </summary>
Public Class SetupDialogTests

    <Fact>
    Public Sub RateSetInVATDialogIsAddedByCalculatorTaxKey()
        ' Starting from 0.08 means the 1100 checked below can only come from the 10 typed into the
        ' dialog, since 8% would give 1080.
        TaxRate = 0.08
        Dim vat As SetupVATDialog = 家計簿.My.MyProject.Forms.SetupVATDialog
        Assert.Equal(DialogResult.OK, ShowAndDo(vat, Sub()
                                                         vat.RateText.Text = "10"
                                                         vat.OK_Button.PerformClick()
                                                     End Sub))

        ' As the 金額 cell does: the amount goes in through EntryData and comes back on OK.
        Dim calc As Calcurater = 家計簿.My.MyProject.Forms.Calcurater
        EntryData = 1000
        Assert.Equal(DialogResult.OK, ShowAndDo(calc, Sub()
                                                          calc.VATButton.PerformClick()
                                                          calc.ButtonOK.PerformClick()
                                                      End Sub))
        ' 1000 plus 10% is 1100. The comparison is to six decimal places because EntryData is
        ' compared as a double.
        Assert.Equal(1100.0, EntryData, 6)
    End Sub

    <Fact>
    Public Sub NewBookDialogGivesCatalogPathAndYearForMakeNewBook()
        Dim folder As String = NewFolder()
        MyDir = folder      ' set by FormMain's Load before the dialog's Load reads it
        Dim dialog As SetupNewBookDialog = 家計簿.My.MyProject.Forms.SetupNewBookDialog
        Assert.Equal(DialogResult.OK, ShowAndDo(dialog, Sub()
                                                            dialog.FolderText.Text = folder
                                                            dialog.NameText.Text = "家計簿"
                                                            dialog.YearText.Text = "2027"
                                                            dialog.OK_Button.PerformClick()
                                                        End Sub))
        ' MakeNewBook splits CommonText into folder and catalog name and names the months by CommonInt.
        Assert.Equal(folder, GetFolderName(CommonText))
        ' ".bhk" is appended to the typed name to form the catalog file name.
        Assert.Equal("家計簿.bhk", GetFileName(CommonText))
        Assert.Equal(2027, CommonInt)
    End Sub

    ''' <summary>
    ''' Calls a private handler of the dialog, as its controls do.
    ''' </summary>
    Private Sub Raise(ByVal dialog As Form, ByVal name As String, ByVal ParamArray args As Object())
        ' The handlers are private, so reflection finds them by name as non-public instance
        ' methods and calls them with the sender and event arguments a control would pass.
        dialog.GetType().GetMethod(name, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(dialog, args)
    End Sub

    ''' <summary>
    ''' Clicks shown row row (0 the first under the title) of the budget dialog's list, then
    ''' redraws the list, which fills the edit fields from the selected code.
    ''' </summary>
    Private Sub ClickRow(ByVal dialog As SetupBudgetDialog, ByVal row As Integer)
        ' The list is split into bgRows + 1 equal rows, the title plus the data rows, after 2
        ' pixels are taken off. For instance, a 222-pixel box with bgRows 10 gives 220 \ 11 = 20
        ' pixels per row.
        Dim height As Integer = (dialog.PictureBox1.Height - 2) \ (bgRows + 1)
        ' Adding 1 skips the title row, and half a row lands mid-cell. With 20-pixel rows, row 1
        ' is clicked at y = 20 * 2 + 10 = 50.
        Raise(dialog, "PictureBox1_MouseClick", dialog.PictureBox1, New MouseEventArgs(MouseButtons.Left, 1, 5, height * (row + 1) + height \ 2, 0))
        ' Calling the tick directly runs the redraw that fills the edit fields now, without
        ' waiting for the timer.
        Raise(dialog, "Timer1_Tick", dialog.Timer1, EventArgs.Empty)
    End Sub

    ''' <summary>
    ''' Shows FormMain (its Load sets the list's columns), reads January of a 2026 book whose
    ''' January and February hold the given codes, opens the budget dialog from the menu and runs
    ''' act on it once it is up. Returns the book's folder.
    ''' </summary>
    Private Function UseBudgetDialog(ByVal codes As String(), ByVal act As Action(Of SetupBudgetDialog)) As String
        UseProgramVersion()
        Dim folder As String = NewFolder()
        MakeBook(folder, 2026)
        ' Both months get the same codes, so a change made while January is open can be checked in
        ' February.
        WriteMonth(folder, 1, codes, {})
        WriteMonth(folder, 2, codes, {})
        Dim dialog As SetupBudgetDialog = 家計簿.My.MyProject.Forms.SetupBudgetDialog
        FromMenu(folder, "SetupBudgetMenu_Click", dialog, Sub() act(dialog))
        Return folder
    End Function

    <Fact>
    Public Sub BudgetEditClickedAgainWithNoRowSelectedDoesNothing()
        Dim failure As Exception = Nothing
        UseBudgetDialog({"1,給与,1,300000", "2,食費,2,50000"}, Sub(dialog)
                                                                 ' Row 1 is the second code, 食費.
                                                                 ClickRow(dialog, 1)
                                                                 dialog.Edit.PerformClick()
                                                                 ' The edit clears the selection; Edit stays enabled.
                                                                 failure = Record.Exception(Sub() dialog.Edit.PerformClick())
                                                             End Sub)
        Assert.Null(failure)
    End Sub

    <Fact>
    Public Sub BudgetClickBelowTheLastCodeOfAScrolledListIsIgnored()
        Dim failure As Exception = Nothing
        ' With no codes in the book the 22 default codes are set up.
        UseBudgetDialog({}, Sub(dialog)
                                ' Setting Value in code does not raise the Scroll event, so the
                                ' handler is raised by hand to make the dialog shift its list.
                                dialog.VScrollBar.Value = dialog.VScrollBar.Maximum
                                Raise(dialog, "VScrollBar1_Scroll", dialog.VScrollBar, New ScrollEventArgs(ScrollEventType.EndScroll, dialog.VScrollBar.Value))
                                ' On a list scrolled to its end, the bottom row can lie below the
                                ' last code, and clicking it must not throw.
                                failure = Record.Exception(Sub() ClickRow(dialog, bgRows - 1))
                            End Sub)
        Assert.Null(failure)
    End Sub

    <Fact>
    Public Sub BudgetCodeDeletedAndRestoredIsRenamedInTheOtherMonths()
        Dim idAfterRestore As String = Nothing
        Dim folder As String = UseBudgetDialog({"1,給与,1,300000", "2,食費,2,50000"}, Sub(dialog)
                                                                                        ClickRow(dialog, 1)
                                                                                        dialog.DeleteButton.PerformClick()
                                                                                        ClickRow(dialog, 1)
                                                                                        ' A second Delete on the same deleted row restores
                                                                                        ' it.
                                                                                        dialog.DeleteButton.PerformClick()  ' 復元
                                                                                        Raise(dialog, "Timer1_Tick", dialog.Timer1, EventArgs.Empty)
                                                                                        ' Read after the redraw. An empty ID means the
                                                                                        ' restore leaves nothing selected.
                                                                                        idAfterRestore = dialog.IDText.Text
                                                                                        ClickRow(dialog, 1)
                                                                                        dialog.CodeText.Text = "食料費"
                                                                                        dialog.Edit.PerformClick()
                                                                                        dialog.OK_Button.PerformClick()
                                                                                    End Sub)
        Assert.Equal("", idAfterRestore)
        ' February was never opened in the dialog, so its new name shows that the menu passes the
        ' rename on to the other months.
        Assert.True(ReadMonthlyFile(2, folder & "\book202602.txt"))
        Assert.Equal({"1 給与", "2 食料費"}, {Code(0).ID & " " & Code(0).Name, Code(1).ID & " " & Code(1).Name})
    End Sub

    <Fact>
    Public Sub BudgetCodeCannotBeRenamedToAnotherCodesName()
        Dim folder As String = UseBudgetDialog({"1,給与,1,300000", "2,食費,2,50000"}, Sub(dialog)
                                                                                        ClickRow(dialog, 1)
                                                                                        dialog.CodeText.Text = "給与"
                                                                                        ' Closes the message that refuses the duplicate
                                                                                        ' name.
                                                                                        OnNextWindow(Sub(box) box.Close())
                                                                                        dialog.Edit.PerformClick()
                                                                                        dialog.OK_Button.PerformClick()
                                                                                    End Sub)
        Assert.True(ReadMonthlyFile(1, folder & "\book202601.txt"))
        ' Both names are unchanged after OK, so the refused edit was not saved.
        Assert.Equal({"給与", "食費"}, {Code(0).Name, Code(1).Name})
    End Sub

    <Fact>
    Public Sub BudgetCodeAddedPastTheShownRowsCanBeScrolledTo()
        Dim codes As New List(Of String)
        ' Exactly bgRows codes fill every shown row, so the added code is one past the page and
        ' needs the scroll bar.
        For i As Integer = 1 To bgRows
            codes.Add(i & ",科目" & i & ",2,0")
        Next
        Dim shown As String = ""
        UseBudgetDialog(codes.ToArray(), Sub(dialog)
                                             dialog.CodeText.Text = "新科目"
                                             dialog.BudgetText.Text = "1000"
                                             dialog.PaymentButton.Checked = True
                                             dialog.Setup.PerformClick()
                                             ' After the add, the last shown row holds the new
                                             ' code, which is only possible if the list scrolled
                                             ' to it.
                                             ClickRow(dialog, bgRows - 1)
                                             shown = dialog.VScrollBar.Visible & " " & dialog.CodeText.Text
                                         End Sub)
        Assert.Equal("True 新科目", shown)
    End Sub

    <Fact>
    Public Sub ItemDialogExitKeepsTheItemsAndGivesOK()
        CodeCounts = 1
        Code = {New CodeType With {.ID = 1, .Name = "食費", .Group = 2}}
        ItemCounts = 1
        CommonModule.Item = {New ItemType With {.Name = "米", .LinkID = 1, .LinkGroup = 2}}
        Dim dialog As SetupItemDialog = 家計簿.My.MyProject.Forms.SetupItemDialog
        Assert.Equal(DialogResult.OK, ShowAndDo(dialog, Sub()
                                                            dialog.TextBox.Text = "パン"
                                                            dialog.ButtonAdd.PerformClick()
                                                            dialog.ButtonExit.PerformClick()
                                                        End Sub))
        ' The count of 2 shows that the item added before Exit was kept along with the existing
        ' one.
        Assert.Equal(2, ItemCounts)
    End Sub

    <Fact>
    Public Sub YearDialogClosedWithoutOKKeepsTheEras()
        YearCounts = 2
        YearName = {"昭和", "平成"}
        YearBegin = {1926, 1989}
        Dim dialog As SetupYearDialog = 家計簿.My.MyProject.Forms.SetupYearDialog
        ' Deletes the shown era; ShowAndDo then closes the window as its close box does.
        Assert.Equal(DialogResult.Cancel, ShowAndDo(dialog, Sub() dialog.DeleteButton.PerformClick()))
        ' Both eras are still there, so a delete that was never confirmed with OK does not reach
        ' the shared arrays.
        Assert.Equal({"昭和", "平成"}, YearName)
        Assert.Equal(2, YearCounts)
    End Sub

    <Fact>
    Public Sub YearDialogOpensWithNoErasAndAddsOne()
        ' The dialog has to open on empty arrays with a zero count.
        YearCounts = 0
        YearName = New String() {}
        YearBegin = New Integer() {}
        Dim dialog As SetupYearDialog = 家計簿.My.MyProject.Forms.SetupYearDialog
        Assert.Equal(DialogResult.OK, ShowAndDo(dialog, Sub()
                                                            dialog.YearCombo.Text = "令和"
                                                            dialog.YearText.Text = "2019"
                                                            dialog.OK_Button.PerformClick()
                                                        End Sub))
        Assert.Equal({"令和"}, YearName)
    End Sub

End Class
