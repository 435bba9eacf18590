' PLACEHOLDER (issue 3): delete when implemented
Module Gap3
    Public Sub ReadIniFile()
    End Sub
    Public Sub WriteIniFile()
    End Sub
End Module
