''' <summary>
''' Checks how the book's data reaches disk and comes back. A month saved with SaveMonthlyData and
''' read again with ReadMonthlyFile must restore the shared code, bank, card, item and entry arrays,
''' their counts, the initial cash and the creation date. A save that cannot be written must return
''' False and show a window. SaveAllData with an empty name asks for a path through the save dialog,
''' then either copies the book under the new name or changes nothing when cancelled. Sorting by
''' number must keep entries that share a number. Each test reads a new 2026 book and then works on
''' the module's shared state.
''' </summary>
Public Class SaveDataTests

    <Fact>
    Public Sub MonthSavedAndReadBackGivesTheSameMonth()
        UseProgramVersion()
        ' 1 is the result every test here expects from reading a freshly made book, and the
        ' DataFileName lookups that follow come from this read.
        Assert.Equal(1, ReadDataFile(MakeBook(NewFolder(), 2026)))
        Assert.True(ReadMonthlyFile(3, DataFileName(2)))
        ' Captured after March is read, so the final check proves the save-and-read cycle keeps
        ' the creation date rather than stamping a new one.
        Dim created As String = CreateDate
        Dim codes() As CodeType = {New CodeType With {.ID = 1, .Name = "給料", .Group = 1, .Budget = 300000},
                                   New CodeType With {.ID = 2, .Name = "食費", .Group = 2, .Budget = 40000}}
        Dim banks() As BankType = {New BankType With {.ID = 1, .Name = "銀行", .InitialAccount = 100000, .CurrentAccount = 90000}}
        Dim cards() As CardType = {New CardType With {.ID = 1, .Name = "カード", .Bank = 1, .InitialResidue = 0, .CurrentResidue = 5000}}
        Dim items() As ItemType = {New ItemType With {.Name = "米", .LinkID = 2, .LinkGroup = 2}}
        Dim entries() As DataType = {
            New DataType With {.No = 1, .Day = 5, .Code1 = 1, .Group1 = 1, .Item = "三月分", .Code2 = 1, .Group2 = 3, .Account = 300000, .Comment = "振込"},
            New DataType With {.No = 2, .Day = 9, .Code1 = 2, .Group1 = 2, .Item = "米", .Code2 = 0, .Group2 = 1, .Account = 2500, .Comment = ""}}
        ' Clones give the module its own arrays, so the read-back replaces Code and leaves the
        ' local codes intact for the comparison. Each count is set by hand because the counts are
        ' kept apart from the arrays.
        Code = codes.Clone() : CodeCounts = 2
        Bank = banks.Clone() : BankCounts = 1
        Card = cards.Clone() : CardCounts = 1
        Item = items.Clone() : ItemCounts = 1
        CommonModule.Data = entries.Clone() : DataCounts = 2
        InitialCash = 12345

        Assert.True(SaveMonthlyData(3, DataFileName(2)))
        ' Zeroing the cash before the read means the 12345 checked below can only have come from
        ' the saved file.
        InitialCash = 0
        Assert.True(ReadMonthlyFile(3, DataFileName(2)))

        Assert.Equal(codes, Code)
        Assert.Equal(banks, Bank)
        Assert.Equal(cards, Card)
        Assert.Equal(items, Item)
        ' The count is checked first, then each entry on its own, against the local array that the
        ' save never touched.
        Assert.Equal(2, DataCounts)
        Assert.Equal(entries(0), CommonModule.Data(0))
        Assert.Equal(entries(1), CommonModule.Data(1))
        Assert.Equal(12345, InitialCash)
        Assert.Equal(created, CreateDate)
    End Sub

    <Fact>
    Public Sub MonthThatCannotBeWrittenGivesFalse()
        UseProgramVersion()
        Assert.Equal(1, ReadDataFile(MakeBook(NewFolder(), 2026)))
        Assert.True(ReadMonthlyFile(1, DataFileName(0)))
        Dim shown As Boolean = False
        ' Closes the next window as soon as it opens, so the modal message for the failed write
        ' does not block the test.
        OnNextWindow(Sub(f)
                         shown = True
                         f.Close()
                     End Sub)
        ' A folder's name cannot be opened as a file.
        Assert.False(SaveMonthlyData(1, NewFolder()))
        ' The failure has to reach the user as a window, not only as the False result.
        Assert.True(shown)
    End Sub

    <Fact>
    Public Sub SaveAsWritesABookThatOpensUnderTheNewName()
        UseProgramVersion()
        Assert.Equal(1, ReadDataFile(MakeBook(NewFolder(), 2026)))
        Dim created As String = CreateBook
        ' April is the current month, so the unsaved entry and the cash set below belong to the
        ' month that SaveAllData must write into the copy.
        ToMonth = 4
        Assert.True(ReadMonthlyFile(4, DataFileName(3)))
        CommonModule.Data = {New DataType With {.No = 1, .Day = 2, .Code1 = 0, .Group1 = 1, .Item = "昼食", .Code2 = 0, .Group2 = 1, .Account = 800, .Comment = ""}}
        DataCounts = 1
        InitialCash = 777
        Dim folder As String = NewFolder()

        AnswerSaveDialog(folder & "\copy.bhk", True)
        ' The empty name makes SaveAllData ask where to save, and the dialog is answered in
        ' advance above.
        SaveAllData("")

        ' CatalogFolder keeps its trailing backslash, so folder and file name join by plain
        ' concatenation.
        Assert.Equal(folder & "\", CatalogFolder)
        Assert.Equal("copy.bhk", CatalogFileName)
        ' Month files take the catalog name without .bhk, then the year, then a two-digit month:
        ' "copy" & "2026" & "04" & ".txt".
        Assert.Equal(folder & "\copy202604.txt", DataFileName(3))
        Assert.Equal(1, ReadDataFile(folder & "\copy.bhk"))
        Assert.Equal(2026, ToYear)
        Assert.Equal(created, CreateBook)
        ' Month m sits at index m - 1. Every one of the twelve files must exist under the new
        ' prefix and read back.
        For m As Integer = 1 To 12
            Assert.StartsWith(folder & "\copy2026", DataFileName(m - 1))
            Assert.True(ReadMonthlyFile(m, DataFileName(m - 1)))
        Next
        Assert.True(ReadMonthlyFile(4, DataFileName(3)))
        Assert.Equal(1, DataCounts)
        Assert.Equal(800, CommonModule.Data(0).Account)
        Assert.Equal(777, InitialCash)
    End Sub

    <Fact>
    Public Sub SaveAsCancelledChangesNothing()
        UseProgramVersion()
        Dim catalog As String = MakeBook(NewFolder(), 2026)
        Assert.Equal(1, ReadDataFile(catalog))
        ToMonth = 1
        Assert.True(ReadMonthlyFile(1, DataFileName(0)))
        Dim folder As String = NewFolder()

        ' False answers the dialog as cancelled.
        AnswerSaveDialog(folder & "\copy.bhk", False)
        SaveAllData("")

        Assert.Equal(catalog, CatalogFolder & CatalogFileName)
        ' The month names keep the old "book" prefix, so nothing was renamed.
        Assert.Equal(CatalogFolder & "book202601.txt", DataFileName(0))
        ' The chosen folder stays empty, so nothing was written on cancel.
        Assert.Empty(Directory.GetFiles(folder))
    End Sub

    <Fact>
    Public Sub SortByNumberKeepsEntriesThatShareANumber()
        UseProgramVersion()
        Dim folder As String = NewFolder()
        Assert.Equal(1, ReadDataFile(MakeBook(folder, 2026)))
        ' Three January entries are written out of number order, with two of them sharing number
        ' 1.
        WriteMonth(folder, 1, {"1,食費,2,0"},
                   {"2,10,1,2,米,0,1,2500,", "1,5,1,2,昼食,0,1,800,", "1,7,1,2,夕食,0,1,1200,"})
        ToMonth = 1
        Assert.True(ReadMonthlyFile(1, DataFileName(0)))
        ' Closes the question MakeTables asks about a blank entry, should the sort leave one.
        Dim t As New Timer With {.Interval = 300}
        ' Closes whichever form opened last, which is the question the comment above describes.
        AddHandler t.Tick, Sub() Application.OpenForms(Application.OpenForms.Count - 1).Close()
        t.Start()
        Try
            Run("ToolsOrderingNumberMenu_Click", Nothing, EventArgs.Empty)
        Finally
            ' Stopping both timers in Finally keeps them from closing forms or redrawing during
            ' later tests, even if the handler throws.
            t.Stop()
            家計簿.My.MyProject.Forms.FormMain.Timer1.Enabled = False
        End Try
        ' Rereading the file checks that the sorted order was saved, not just held in memory.
        Assert.True(ReadMonthlyFile(1, DataFileName(0)))
        ' The two entries numbered 1 both survive, in their original order (昼食 on day 5, then 夕食
        ' on day 7), and the entry numbered 2 comes last.
        Assert.Equal({"昼食", "夕食", "米"}, CommonModule.Data.Take(DataCounts).Select(Function(d) d.Item))
    End Sub

End Class
