Public Class BookTests

    <Fact>
    Public Sub NewBookIsReadBackUnderTheProgramsVersion()
        UseProgramVersion()
        Assert.True(MajorVersion > 6)
        Dim catalog As String = MakeBook(NewFolder(), 2026)
        Assert.Equal(1, ReadDataFile(catalog))
        Assert.Equal(2026, ToYear)
        Assert.True(ReadMonthlyFile(3, DataFileName(2)))
        Assert.Equal(0, CodeCounts)
        Assert.Equal(0, DataCounts)
        Assert.Equal(0, InitialCash)
    End Sub

End Class
