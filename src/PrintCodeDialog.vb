' 科目別・口座別・カード別集計表の印刷条件（用紙の向きとマージンは PageFormDialog）
Public Class PrintCodeDialog

    ' OK ボタンで、印刷条件を代入します
    Protected Overrides Sub SetOptions()
        ' The base OK handler calls this only after SetMargins accepts the margins, so a rejected
        ' margin leaves these three flags unchanged.
        SkipNoData = CheckBox1.Checked
        ChangePage = CheckBox2.Checked
        AddCurrentDate = CheckBox3.Checked
    End Sub

    Private Sub PrintCodeDialog_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        '初期化
        CheckBox1.Checked = SkipNoData
        CheckBox2.Checked = ChangePage
        CheckBox3.Checked = AddCurrentDate
    End Sub
End Class
