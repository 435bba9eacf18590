''' <summary>
''' The 品名 cell's dialog: what it offers for a code and group, and what its OK hands back; and
''' what the search dialog takes as an amount.
''' </summary>
Public Class EntryDialogTests

    ''' <summary>
    ''' Items of code 5 in group 2, beside items of the same code in another group and of another
    ''' code in the same group; the 品名 cell opens with code 5, group 2.
    ''' </summary>
    Private Sub UseItemsOfCode5()
        ItemCounts = 4
        ReDim Item(3)
        ' 米 and パン match code 5 and group 2; 電車 differs only in its group and 本 only in its code,
        ' so each half of the filter is tested on its own.
        Item(0).Name = "米" : Item(0).LinkID = 5 : Item(0).LinkGroup = 2
        Item(1).Name = "電車" : Item(1).LinkID = 5 : Item(1).LinkGroup = 1
        Item(2).Name = "パン" : Item(2).LinkID = 5 : Item(2).LinkGroup = 2
        Item(3).Name = "本" : Item(3).LinkID = 6 : Item(3).LinkGroup = 2
        EntryData = 5
        EntryGroup = 2
        ' Cleared so that the checks after OK see what the dialog wrote, not a value left by
        ' another test.
        EntryText = ""
    End Sub

    <Fact>
    Public Sub SelectItemDialogOffersOnlyTheItemsOfTheCodeAndGroup()
        UseItemsOfCode5()
        Dim offered As New List(Of String)
        Using dialog As New SelectItemDialog
            ShowAndDo(dialog, Sub()
                                  For Each name As String In dialog.ItemList.Items
                                      offered.Add(name)
                                  Next
                              End Sub)
        End Using
        ' The offered names keep the order of the Item array: 米 is at 0 and パン at 2.
        Assert.Equal({"米", "パン"}, offered)
    End Sub

    <Fact>
    Public Sub SelectItemDialogOkMarksOnlyATypedNameAsNew()
        UseItemsOfCode5()
        Using dialog As New SelectItemDialog
            Assert.Equal(DialogResult.OK, ShowAndDo(dialog, Sub()
                                                                ' Index 1 counts in the filtered list, where it is
                                                                ' パン, not in the Item array, where it would be 電車.
                                                                dialog.ItemList.SelectedIndex = 1
                                                                dialog.OK_Button.PerformClick()
                                                            End Sub))
        End Using
        Assert.Equal("パン", EntryText)
        ' Picking a listed name leaves EntryData at the code 5 it opened with.
        Assert.Equal(5, EntryData)

        ' The first OK wrote EntryText and EntryData, so both are reset before the second dialog.
        UseItemsOfCode5()
        Using dialog As New SelectItemDialog
            Assert.Equal(DialogResult.OK, ShowAndDo(dialog, Sub()
                                                                dialog.ItemText.Text = "牛乳"
                                                                dialog.OK_Button.PerformClick()
                                                            End Sub))
        End Using
        Assert.Equal("牛乳", EntryText)
        ' A name typed in that is not in the list comes back with a negative EntryData; only the
        ' sign is checked.
        Assert.True(EntryData < 0)
    End Sub

    <Fact>
    Public Sub SearchAmountBeyondTheIntegerRangeIsRefusedAsInvalid()
        ToYear = 2026 : ToMonth = 1 : CodeCounts = 0 : ItemCounts = 0
        Dim refused As Boolean = False
        Using dialog As New SearchDataDialog
            Assert.Equal(DialogResult.Cancel, ShowAndDo(dialog, Sub()
                                                                    ' The message box is modal, so its answer is set up
                                                                    ' before the click; the handler records that the box
                                                                    ' was shown and then closes it.
                                                                    OnNextWindow(Sub(box)
                                                                                     refused = True
                                                                                     box.Close()
                                                                                 End Sub)
                                                                    ' 3000000000 is above Integer.MaxValue, 2147483647,
                                                                    ' though a Long could hold it.
                                                                    dialog.AccountText.Text = "3000000000"
                                                                    dialog.OK_Button.PerformClick()
                                                                End Sub))
        End Using
        Assert.True(refused)
    End Sub

End Class
