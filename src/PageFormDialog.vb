''' <summary>
''' Page-setup dialog that other print dialogs inherit. On load it sets the orientation buttons from
''' PrtLandscape and shows the four margins in millimetres. On OK it stores the margins through
''' SetMargins and then the orientation. It then calls the overridable SetOptions, so a derived
''' dialog stores its own options last, before the dialog closes with OK. Cancel closes without
''' storing anything.
''' </summary>
Public Class PageFormDialog

    ' OK ボタンがクリックされると、マージンをテストしてダイアログ ボックスを閉じます
    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        '数値をチェックして代入する（左右は０以上、上下は１０mm以上）
        If SetMargins(TextBox1.Text, TextBox2.Text, TextBox3.Text, TextBox4.Text) = False Then Exit Sub

        ' RadioButton1 means portrait. Any other state, including neither button checked, is
        ' stored as landscape.
        If RadioButton1.Checked = True Then
            PrtLandscape = False
        Else
            PrtLandscape = True
        End If

        '派生したダイアログの印刷条件を代入する
        SetOptions()

        ' ダイアログ ボックスを閉じます
        DialogResult = System.Windows.Forms.DialogResult.OK
        Close()
        Exit Sub

    End Sub

    ' 印刷条件を持つダイアログは、ここで自分の条件を代入します
    Protected Overridable Sub SetOptions()
    End Sub

    ' Cancel ボタンがクリックされると、ダイアログ ボックスを閉じます。
    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        DialogResult = System.Windows.Forms.DialogResult.Cancel
        Close()
        Exit Sub
    End Sub

    ''' <summary>
    ''' Each stored margin is treated as hundredths of an inch and multiplied by 0.254 to give
    ''' millimetres: 100 becomes 25.4 and shows as "25.4".
    ''' </summary>
    Private Sub PageFormDialog_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        '初期化
        If PrtLandscape = True Then
            RadioButton1.Checked = False
            RadioButton2.Checked = True
        Else
            RadioButton1.Checked = True
            RadioButton2.Checked = False
        End If

        'マージンは印刷単位に直す
        TextBox1.Text = Format(LeftMargin * 0.254, "0.0")
        TextBox2.Text = Format(RightMargin * 0.254, "0.0")
        TextBox3.Text = Format(TopMargin * 0.254, "0.0")
        TextBox4.Text = Format(BottomMargin * 0.254, "0.0")
    End Sub
End Class
