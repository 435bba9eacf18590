' PLACEHOLDER (issue 5): delete when implemented
Module Gap5
    Public Sub SaveCSVAccount()
    End Sub
    Public Sub SaveCSVBank()
    End Sub
    Public Sub SaveCSVCard()
    End Sub
    Public Sub SaveCSVCash()
    End Sub
    Public Sub SaveCSVSettle()
    End Sub
    Public Sub SaveCSVAsset()
    End Sub
    Public Sub SaveCSVSettleTotals()
    End Sub
    Public Sub SaveCSVAssetsTotals()
    End Sub
    Public Sub SaveCSVBudgetsTotals()
    End Sub
    Public Sub SaveCSVDifferTotals()
    End Sub
End Module
