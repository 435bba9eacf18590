' PLACEHOLDER (issue 6): delete when implemented
Module Gap6
    Public Sub WriteDifferTotal(ByVal g As Graphics, ByVal cd As Integer, ByVal Row As Integer)
    End Sub
End Module
