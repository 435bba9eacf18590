Public Class PrintDialogTests

    ''' <summary>
    ''' Every 200 ms clicks OK on dialog once it is up (when clickOK) and closes any other window
    ''' that is up (a message box or the printer dialog), or accepts it (when print), so code that
    ''' shows them runs on. Stop the timer when done.
    ''' </summary>
    Private Function Answer(ByVal dialog As PageFormDialog, ByVal clickOK As Boolean, Optional ByVal print As Boolean = False) As Timer
        Dim t As New Timer With {.Interval = 200}
        AddHandler t.Tick, Sub()
                               Dim forms(Application.OpenForms.Count - 1) As Form
                               CType(Application.OpenForms, ICollection).CopyTo(forms, 0)
                               For Each f As Form In forms
                                   If f Is dialog Then
                                       If clickOK AndAlso f.Visible Then dialog.OK_Button.PerformClick()
                                   ElseIf f.Visible AndAlso print AndAlso f.AcceptButton IsNot Nothing Then
                                       f.AcceptButton.PerformClick()
                                   ElseIf f.Visible Then
                                       f.Close()
                                   End If
                               Next
                           End Sub
        t.Start()
        Return t
    End Function

    <Fact>
    Public Sub PageFormDialogOkSetsMarginsAndOrientationButRefusesATopMarginUnder10mm()
        PrtLandscape = False
        TopMargin = 0
        Dim dialog As New PageFormDialog
        Dim openAfterRefusal As Boolean, topAfterRefusal As Short, landscapeAfterRefusal As Boolean
        Dim result As DialogResult = ShowAndDo(dialog, Sub()
                                                           dialog.TextBox1.Text = "15"
                                                           dialog.TextBox2.Text = "10"
                                                           dialog.TextBox3.Text = "5"
                                                           dialog.TextBox4.Text = "25"
                                                           dialog.RadioButton2.Checked = True
                                                           Dim t As Timer = Answer(dialog, False)
                                                           dialog.OK_Button.PerformClick()
                                                           t.Stop()
                                                           openAfterRefusal = dialog.Visible
                                                           topAfterRefusal = TopMargin
                                                           landscapeAfterRefusal = PrtLandscape
                                                           dialog.TextBox3.Text = "20"
                                                           dialog.OK_Button.PerformClick()
                                                       End Sub)
        Assert.True(openAfterRefusal)
        Assert.Equal(0S, topAfterRefusal)
        Assert.False(landscapeAfterRefusal)
        Assert.Equal(DialogResult.OK, result)
        ' Millimetres become hundredths of an inch: 15 mm is 59, 25 mm is 98.
        Assert.Equal({59S, 39S, 79S, 98S}, {LeftMargin, RightMargin, TopMargin, BottomMargin})
        Assert.True(PrtLandscape)
    End Sub

    <Fact>
    Public Sub ReportDialogsOkSetTheReportOptions()
        ' Each dialog turns over what the one before stored, so each option is seen both ways.
        SkipNoData = False : ChangePage = False : AddCurrentDate = False : PrtLandscape = False
        Dim expected As Boolean = False
        For Each dialog As PrintCodeDialog In New PrintCodeDialog() {New PrintCodeDialog, New PrintBankDialog, New PrintCardDialog}
            expected = Not expected
            ShowAndDo(dialog, Sub()
                                  dialog.TextBox3.Text = "20"
                                  dialog.TextBox4.Text = "20"
                                  dialog.CheckBox1.Checked = Not dialog.CheckBox1.Checked
                                  dialog.CheckBox2.Checked = Not dialog.CheckBox2.Checked
                                  dialog.CheckBox3.Checked = Not dialog.CheckBox3.Checked
                                  dialog.RadioButton1.Checked = Not expected
                                  dialog.RadioButton2.Checked = expected
                                  dialog.OK_Button.PerformClick()
                              End Sub)
            Assert.Equal({expected, expected, expected, expected}, {SkipNoData, ChangePage, AddCurrentDate, PrtLandscape})
        Next
    End Sub

    <Fact>
    Public Sub PrintDataDialogOkSetsTheBottomMarginAndTheDate()
        ToYear = 2026 : ToMonth = 1
        DataCounts = 1 : CodeCounts = 0 : BankCounts = 0 : CardCounts = 0 : ItemCounts = 0
        BottomMargin = 0 : AddCurrentDate = False
        Dim dialog As New PrintDataDialog
        ShowAndDo(dialog, Sub()
                              dialog.TextBox3.Text = "20"
                              dialog.TextBox4.Text = "25"
                              dialog.CheckBox1.Checked = True
                              dialog.OK_Button.PerformClick()
                          End Sub)
        Assert.Equal(98S, BottomMargin)
        Assert.True(AddCurrentDate)
    End Sub

    <Fact>
    Public Sub CardReportOpensEachCardAtItsOwnInitialResidueInABookWithMoreCardsThanBanks()
        BankCounts = 1
        ReDim Bank(0)
        Bank(0).ID = 1 : Bank(0).Name = "普通預金" : Bank(0).InitialAccount = 100000
        CardCounts = 3
        ReDim Card(2)
        For i As Integer = 0 To 2
            Card(i).ID = i + 1 : Card(i).Name = "カード" & (i + 1) : Card(i).Bank = 1
            Card(i).InitialResidue = 1000 * (i + 1) : Card(i).CurrentResidue = 1000 * (i + 1)
        Next
        Card(0).CurrentResidue = 1500
        CardLines = 0
        TopMargin = 79 : BottomMargin = 79
        Dim main As 家計簿.FormMain = 家計簿.My.MyProject.Forms.FormMain
        ' OK on the report dialog, then the printer dialog is closed, so nothing is printed.
        Dim t As Timer = Answer(家計簿.My.MyProject.Forms.PrintCardDialog, True)
        Try
            main.FilePrintCardMenu.PerformClick()
        Finally
            t.Stop()
            main.Timer1.Enabled = False
        End Try
        Assert.Equal({1000L, 2000L, 3000L}, {PrintItemsTables(0).Budget, PrintItemsTables(1).Budget, PrintItemsTables(2).Budget})
    End Sub

    <Fact>
    Public Sub CodeReportPrintsEachEmptyCodeOnceAcrossPageBreaks()
        ' Shown, so that its Load sets up the printer and the report's columns.
        Dim main As 家計簿.FormMain = 家計簿.My.MyProject.Forms.FormMain
        main.Show()
        main.Timer0.Enabled = False
        ' Sixty codes without rows take three lines each (title, header, total), so every page
        ' break falls before an empty code. One amount lets the menu print.
        CodeCounts = 60
        ReDim Code(59)
        For i As Integer = 0 To 59
            Code(i).ID = i + 1 : Code(i).Name = "科目" & (i + 1) : Code(i).Group = 2
        Next
        Code(0).Account = 1
        BookLines = 0
        SkipNoData = False : ChangePage = False : AddCurrentDate = False : PrtLandscape = False
        LeftMargin = 79 : RightMargin = 79 : TopMargin = 79 : BottomMargin = 79
        ' Run after the program's own handler: the codes each page ended with.
        Dim codesOnPage As New List(Of Integer)
        Dim count As Drawing.Printing.PrintPageEventHandler = Sub(s, e) codesOnPage.Add((PrintRow - 1) \ 3)
        AddHandler main.PrintDocument1.PrintPage, count
        main.PrintDocument1.PrintController = New Drawing.Printing.PreviewPrintController
        Dim t As Timer = Answer(家計簿.My.MyProject.Forms.PrintCodeDialog, True, True)
        Try
            Run("FilePrintItemMenu_Click", Nothing, EventArgs.Empty)
        Finally
            t.Stop()
            main.Timer1.Enabled = False
            main.Close()
        End Try
        Assert.True(codesOnPage.Count > 1)
        Assert.Equal(60, codesOnPage.Sum())
    End Sub

    <Fact>
    Public Sub DifferTablePrintsEveryRow()
        Dim main As 家計簿.FormMain = 家計簿.My.MyProject.Forms.FormMain
        main.Show()
        main.Timer0.Enabled = False
        ' 食費 in January and 光熱費 in February: the year has two expense codes, no month more
        ' than one, so the table has more rows than the budget table.
        UseProgramVersion()
        Dim folder As String = NewFolder()
        Assert.Equal(1, ReadDataFile(MakeBook(folder, 2026)))
        WriteMonth(folder, 1, {"1,給与,1,300000", "2,食費,2,50000"}, {"1,25,0,1,給料,1,2,280000,"})
        WriteMonth(folder, 2, {"1,給与,1,300000", "3,光熱費,2,20000"}, {"1,20,3,2,電気,0,1,18000,"})
        ToMonth = 1
        Assert.True(ReadMonthlyFile(1, DataFileName(0)))
        Run("ViewTableDifferMenu_Click", Nothing, EventArgs.Empty)
        TotalDDirection = False
        LeftMargin = 79 : RightMargin = 79 : TopMargin = 79 : BottomMargin = 79
        main.PrintDocument1.PrintController = New Drawing.Printing.PreviewPrintController
        Dim t As Timer = Answer(家計簿.My.MyProject.Forms.PageFormDialog, True, True)
        Try
            Run("FilePrintTableMenu_Click", Nothing, EventArgs.Empty)
        Finally
            t.Stop()
            main.Timer1.Enabled = False
            main.Close()
        End Try
        ' 給与, 収入合計, 食費, 光熱費, 支出合計: the print ends after the last of them.
        Assert.Equal(5, PrintDataNo)
    End Sub

End Class
