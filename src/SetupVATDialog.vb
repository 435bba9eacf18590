''' <summary>
''' 消費税設定ダイアログ
''' </summary>
Public Class SetupVATDialog

''' <summary>
''' OK ボタンクリック時の処理
''' </summary>
Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
    Dim rate As Double

    ' 税率は％で入力し、TaxRate には小数で持つ（10 → 0.1）
    If IsNumeric(RateText.Text) Then
        rate = CDbl(RateText.Text)
        ' Zero passes; only negative rates are rejected, with the same message as text that is not
        ' numeric.
        If rate < 0 Then
            MsgBox("税率が不正です。", MsgBoxStyle.Exclamation)
            Exit Sub
        End If
    Else
        MsgBox("税率が不正です。", MsgBoxStyle.Exclamation)
        Exit Sub
    End If
    TaxRate = rate / 100

    Me.DialogResult = System.Windows.Forms.DialogResult.OK
    Me.Close()
End Sub

''' <summary>
''' キャンセルボタンクリック時の処理
''' </summary>
Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
    Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
    Me.Close()
End Sub

''' <summary>
''' "0.##" shows at most two decimals and drops trailing zeros: a TaxRate of 0.08 shows 8, and 0.085
''' shows 8.5.
''' </summary>
Private Sub SetupVATDialog_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
    '現在の税率を％で表示する
    RateText.Text = Format(TaxRate * 100, "0.##")
End Sub
End Class
