''' <summary>
''' 備考入力ダイアログ
''' In: EntryText and, in EntryGroup, the left edge of the cell within the entry dialog. On OK the
''' text is handed back in EntryText.
''' </summary>
Public Class EnterTextDialog

    Private Sub EnterTextDialog_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        CommentText.Text = EntryText

        ' Placed under the cell as the calculator is: below the entry dialog when it fits above
        ' the bottom of the screen with a 25-pixel margin, and above the dialog otherwise.
        Me.Left = DialogLeft + EntryGroup
        If DialogTop + DialogHeight + Me.Height < ScreenHeight - 25 Then
            Me.Top = DialogTop + DialogHeight
        Else
            Me.Top = DialogTop - Me.Height
        End If
    End Sub

    ''' <summary>
    ''' OK ボタンクリック時の処理
    ''' </summary>
    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        EntryText = CommentText.Text
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

End Class
