''' <summary>
''' Round-trips the settings through the ini file: the first test sets the globals, writes them,
''' overwrites them with other values, reads the file back and checks that the written values
''' return. The second test reads a file that does not exist and checks that the globals keep the
''' values they already had.
''' </summary>
Public Class IniFileTests

    <Fact>
    Public Sub WrittenSettingsAreReadBack()
        IniFileName = NewFolder() & "\家計簿.ini"
        CatalogFolder = "C:\家計簿\帳簿\"
        CatalogFileName = "book.bhk"
        CalenderType = CalenderWestern
        YearCounts = 2
        YearName = {"平成", "令和"}
        YearBegin = {1989, 2019}
        TaxRate = 0.1
        SubOrders = 2
        BottomMargin = 150
        PrtLandscape = True
        WriteIniFile()

        ' These values differ from the written ones, so the checks on them pass only if
        ' ReadIniFile restores what was written.
        CatalogFileName = ""
        CalenderType = CalenderJapanese
        YearCounts = 1
        YearName = {"明治"}
        TaxRate = 0.08
        SubOrders = 0
        BottomMargin = 0
        PrtLandscape = False
        ReadIniFile()

        Assert.Equal("C:\家計簿\帳簿\", CatalogFolder)
        Assert.Equal("book.bhk", CatalogFileName)
        Assert.Equal(CalenderWestern, CalenderType)
        Assert.Equal({"平成", "令和"}, YearName)
        Assert.Equal({1989, 2019}, YearBegin)
        Assert.Equal(0.1, TaxRate)
        Assert.Equal(2, SubOrders)
        Assert.Equal(150S, BottomMargin)
        Assert.True(PrtLandscape)
        ' Windows takes either path separator, so forward slashes find the same file.
        Assert.Contains("[Calender]", File.ReadAllText(IniFileName.Replace("\", "/")))
    End Sub

    <Fact>
    Public Sub MissingFileKeepsTheDefaults()
        ' A new folder guarantees that none.ini does not exist.
        IniFileName = NewFolder() & "\none.ini"
        CatalogFileName = "keep.bhk"
        TaxRate = 0.08
        PrtLandscape = True
        ReadIniFile()
        Assert.Equal("keep.bhk", CatalogFileName)
        Assert.Equal(0.08, TaxRate)
        Assert.True(PrtLandscape)
    End Sub

End Class
