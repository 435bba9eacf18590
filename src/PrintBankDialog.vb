' 口座別集計表の印刷条件（内容は PrintCodeDialog と同じ）
Public Class PrintBankDialog

End Class
