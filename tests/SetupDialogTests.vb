Public Class SetupDialogTests

    <Fact>
    Public Sub RateSetInVATDialogIsAddedByCalculatorTaxKey()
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
        Assert.Equal("家計簿.bhk", GetFileName(CommonText))
        Assert.Equal(2027, CommonInt)
    End Sub

End Class
