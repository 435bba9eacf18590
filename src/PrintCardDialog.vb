' カード別集計表の印刷条件（内容は PrintCodeDialog と同じ）
Public Class PrintCardDialog

End Class
