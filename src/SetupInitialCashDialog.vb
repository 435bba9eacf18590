''' <summary>
''' 現金繰り越し設定ダイアログ
''' Sets InitialCash, the month's opening cash. The caller saves the month and rebuilds the
''' tables on OK.
''' </summary>
Public Class SetupInitialCashDialog

    ''' <summary>
    ''' OK ボタンクリック時の処理
    ''' </summary>
    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        ' A negative amount is accepted; the cash table shows it in red.
        If IsNumeric(CashText.Text) Then
            InitialCash = CLng(CashText.Text)
        Else
            MsgBox("金額が不正です。", MsgBoxStyle.Exclamation)
            Exit Sub
        End If

        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub SetupInitialCashDialog_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        CashText.Text = Format(InitialCash)
    End Sub

End Class
