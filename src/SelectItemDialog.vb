''' <summary>
''' 品名選択ダイアログ
''' In: EntryData (code), EntryGroup (its group) and EntryText (the current name). On OK,
''' EntryText holds the name, and EntryData is set to -1 when that name is not yet registered for
''' the code, so the caller adds it with AddNewItem.
''' </summary>
Public Class SelectItemDialog

    Private Sub SelectItemDialog_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim i As Integer

        '科目と分類が一致する品名だけを表示する
        ItemList.Items.Clear()
        For i = 0 To ItemCounts - 1
            If Item(i).LinkID = EntryData And Item(i).LinkGroup = EntryGroup Then
                ItemList.Items.Add(Item(i).Name)
            End If
        Next i
        ItemText.Text = EntryText

        '*** Left,Top:ダイアログの位置 ***
        ' Opens below the entry dialog if it fits above the screen bottom with a 25-pixel margin,
        ' and above it otherwise.
        Me.Left = DialogLeft
        If DialogTop + DialogHeight + Me.Height < ScreenHeight - 25 Then
            Me.Top = DialogTop + DialogHeight
        Else
            Me.Top = DialogTop - Me.Height
        End If
    End Sub

    '一覧で選んだ品名を入力欄に写す
    Private Sub ItemList_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ItemList.SelectedIndexChanged
        ItemText.Text = ItemList.Text
    End Sub

    ''' <summary>
    ''' OK ボタンクリック時の処理
    ''' </summary>
    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        ' An empty name keeps the dialog open.
        If ItemText.Text = "" Then Exit Sub

        EntryText = ItemText.Text
        ' A name from the list leaves EntryData as the code. A typed name not in the list is new.
        If Not ItemList.Items.Contains(EntryText) Then EntryData = -1

        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

End Class
