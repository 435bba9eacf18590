' PLACEHOLDER (issue 4): delete when implemented
Module Gap4
    Public Function SaveMonthlyData(ByVal Month As Integer, ByVal FileName As String) As Boolean
        Return False
    End Function
    Public Sub SaveAllData(ByVal FileName As String)
    End Sub
End Module
