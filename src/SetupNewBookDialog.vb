''' <summary>
''' 新規帳簿作成ダイアログ
''' OK で CommonText に目録ファイルのフルパス、CommonInt に帳簿の年を返す（MakeNewBook が使う）。
''' </summary>
Public Class SetupNewBookDialog

''' <summary>
''' OK ボタンクリック時の処理
''' </summary>
Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
    Dim fName As String
    Dim yy As Integer

    If FolderText.Text = "" Then
        MsgBox("フォルダを指定してください。", MsgBoxStyle.Exclamation)
        Exit Sub
    End If
    If Not My.Computer.FileSystem.DirectoryExists(FolderText.Text) Then
        MsgBox("フォルダが見つかりません。", MsgBoxStyle.Exclamation)
        Exit Sub
    End If

    If NameText.Text = "" Then
        MsgBox("帳簿名を指定してください。", MsgBoxStyle.Exclamation)
        Exit Sub
    End If

    ' yy stays 0 for text that is not numeric, so the check below rejects it together with zero
    ' and negative years.
    If IsNumeric(YearText.Text) Then
        yy = CInt(YearText.Text)
    End If
    If yy <= 0 Then
        MsgBox("年が不正です。", MsgBoxStyle.Exclamation)
        Exit Sub
    End If

    ' 拡張子がなければ目録ファイルの拡張子 bhk を付ける
    fName = NameText.Text
    ' Any dot counts as an extension: "my.book" is kept as typed and gets no .bhk.
    If InStr(fName, ".") = 0 Then fName = fName & ".bhk"
    ' MakeNewBook は最後の "\" でフォルダとファイル名に分ける
    fName = FolderText.Text & "\" & fName

    ' 同じ名前の目録は上書きされるので確認する
    If My.Computer.FileSystem.FileExists(fName) Then
        ' Only the catalog file is checked for. Cancel leaves the dialog open so the name can be
        ' changed.
        If MsgBox("この帳簿は既にあります。" & vbCrLf & _
        "上書きしますか？", MsgBoxStyle.OkCancel + MsgBoxStyle.Question) = MsgBoxResult.Cancel Then
            Exit Sub
        End If
    End If

    ' These shared results are set only after every check passes, so Cancel and each rejected
    ' input leave them unchanged.
    CommonText = fName
    CommonInt = yy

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
''' A folder already in the box is kept; only an empty one gets the program folder.
''' </summary>
Private Sub SetupNewBookDialog_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
    ' 完全パスで示す（Mono では "C:\家計簿" のような相対パスは DirectoryExists で見つからない）
    If FolderText.Text = "" Then FolderText.Text = IO.Path.GetFullPath(MyDir)
    ' 翌年へ繰越では CarryYear が ToYear に新しい年を入れてから呼ぶ
    If ToYear > 0 Then
        YearText.Text = Format(ToYear)
    Else
        YearText.Text = Format(CurrentYear)
    End If
End Sub

Private Sub FolderButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FolderButton.Click
    ' The browser starts at the typed folder, and the text changes only when the browser closes
    ' with OK.
    FolderBrowserDialog1.SelectedPath = FolderText.Text
    If FolderBrowserDialog1.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
        FolderText.Text = FolderBrowserDialog1.SelectedPath
    End If
End Sub
End Class
