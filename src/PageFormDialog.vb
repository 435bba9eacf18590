Public Class PageFormDialog

    ' OK ボタンがクリックされると、マージンをテストしてダイアログ ボックスを閉じます
    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        Dim LM As Short
        Dim RM As Short
        Dim TM As Short
        Dim BM As Short

        '数値をチェックする（左右は０以上、上下は１０mm以上）
        If TextBox1.Text <> "" Then
            If IsNumeric(TextBox1.Text) = True Then
                LM = CType(TextBox1.Text, Short)
                If LM < 0 Then
                    MsgBox("左マージンの指定が不正です。", MsgBoxStyle.Exclamation)
                    Exit Sub
                End If
            End If
        End If
        If TextBox2.Text <> "" Then
            If IsNumeric(TextBox2.Text) = True Then
                RM = CType(TextBox2.Text, Short)
                If RM < 0 Then
                    MsgBox("右マージンの指定が不正です。", MsgBoxStyle.Exclamation)
                    Exit Sub
                End If
            End If
        End If
        If TextBox3.Text <> "" Then
            If IsNumeric(TextBox3.Text) = True Then
                TM = CType(TextBox3.Text, Short)
                If TM < 10 Then
                    MsgBox("上マージンの指定が不正です。", MsgBoxStyle.Exclamation)
                    Exit Sub
                End If
            End If
        End If
        If TextBox4.Text <> "" Then
            If IsNumeric(TextBox4.Text) = True Then
                BM = CType(TextBox4.Text, Short)
                If BM < 10 Then
                    MsgBox("下マージンの指定が不正です。", MsgBoxStyle.Exclamation)
                    Exit Sub
                End If
            End If
        End If

        '値を代入する（マージンは 1/100 インチ単位）
        LeftMargin = CShort(Math.Round(LM / 0.254, 1))
        RightMargin = CShort(Math.Round(RM / 0.254, 1))
        TopMargin = CShort(Math.Round(TM / 0.254, 1))
        BottomMargin = CShort(Math.Round(BM / 0.254, 1))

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
