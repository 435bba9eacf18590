''' <summary>
''' 年号設定ダイアログ
''' </summary>
Public Class SetupYearDialog
''' <summary>
''' yName, yBegin and yCounts hold the copy of YearName, YearBegin and YearCounts taken on Load,
''' which FormClosing writes back when the dialog is not closed with OK.
''' </summary>
Dim yName() As String
Dim yCounts As Integer
Dim yBegin() As Integer

''' <summary>
''' OK ボタンクリック時の処理
''' </summary>
Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
    Dim sw As Boolean = False
    Dim i As Integer
    Dim y As String
    Dim yb As Integer


    ' The start year must be numeric and above zero. IsNumeric also accepts decimals, which CInt
    ' rounds, so "1.6" is stored as 2.
    If YearText.Text <> "" Then
        If IsNumeric(YearText.Text) Then
            yb = CInt(YearText.Text)
            If yb <= 0 Then
                MsgBox("元年が不正です。", MsgBoxStyle.Exclamation)
                Exit Sub
            End If
        Else
            MsgBox("元年が不正です。", MsgBoxStyle.Exclamation)
            Exit Sub
        End If
    Else
        MsgBox("元年を指定してください。", MsgBoxStyle.Exclamation)
        Exit Sub
    End If

    If YearCombo.Text <> "" Then
        y = YearCombo.Text
        ' The loop looks for an existing era with the same name. If its start year differs, the
        ' user must confirm the change, and Cancel leaves the dialog open with nothing altered. A
        ' match of any kind sets sw, so no new entry is added.
        For i = 0 To YearCounts - 1
            If y = YearName(i) Then
                If yb <> YearBegin(i) Then
                    If MsgBox("この元年は既に登録されています。" & vbCrLf & _
                    "変更しますか？", MsgBoxStyle.OkCancel + MsgBoxStyle.Question) = MsgBoxResult.Cancel Then
                        Exit Sub
                    End If
                    YearBegin(i) = yb
                    sw = True
                Else
                    sw = True
                End If
            End If
        Next i
    Else
        MsgBox("年号を指定してください。", MsgBoxStyle.Exclamation)
        Exit Sub
    End If

    ' A new name is appended as the last element, so a count of 3 becomes 4 and the new entry
    ' lands at index 3.
    If sw = False Then
        YearCounts = YearCounts + 1
        ReDim Preserve YearName(YearCounts - 1)
        ReDim Preserve YearBegin(YearCounts - 1)
        YearName(YearCounts - 1) = y
        YearBegin(YearCounts - 1) = yb
    End If

    Me.DialogResult = System.Windows.Forms.DialogResult.OK
    Me.Close()
End Sub

''' <summary>
''' キャンセルボタンクリック時の処理
''' </summary>
Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
    ' Closing with Cancel restores the copy taken on Load (see FormClosing) and throws away any
    ' adds, changes or deletes made in between.
    Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
    Me.Close()
End Sub

''' <summary>
''' Closing the window other than by OK (Cancel, its close box or Alt+F4) puts the copy back;
''' only OK keeps the changes.
''' </summary>
Private Sub SetupYearDialog_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
    Dim i As Integer

    ' OK_Button_Click sets DialogResult before calling Close, so only that path skips the restore.
    If Me.DialogResult <> System.Windows.Forms.DialogResult.OK Then
        ReDim YearName(yCounts - 1)
        ReDim YearBegin(yCounts - 1)
        For i = 0 To yCounts - 1
            YearName(i) = yName(i)
            YearBegin(i) = yBegin(i)
        Next i
        YearCounts = yCounts
    End If
End Sub

Private Sub SetupYearDialog_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
    Dim i As Integer

    ' When YearCounts is 0, ReDim to -1 makes empty arrays and both loops are skipped.
    ReDim yName(YearCounts - 1)
    ReDim yBegin(YearCounts - 1)
    For i = 0 To YearCounts - 1
        yName(i) = YearName(i)
        yBegin(i) = YearBegin(i)
    Next i
    yCounts = YearCounts

    YearCombo.Items.Clear()
    For i = 0 To YearCounts - 1
        YearCombo.Items.Add(YearName(i))
    Next i

    ' The last era is shown by default. Setting SelectedIndex also raises SelectedIndexChanged,
    ' which fills YearText as well.
    If YearCounts > 0 Then
        YearCombo.SelectedIndex = YearCounts - 1
        YearText.Text = Format(YearBegin(YearCounts - 1))
    Else
        YearText.Text = ""
    End If
End Sub

Private Sub YearCombo_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles YearCombo.SelectedIndexChanged
    Dim cate As Integer

    ' The combo items were added in array order, so the selected index is also the index into
    ' YearBegin.
    cate = YearCombo.SelectedIndex
    YearText.Text = Format(YearBegin(cate))
End Sub


Private Sub DeleteButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DeleteButton.Click
    Dim i As Integer
    Dim j As Integer
    Dim yb() As Integer
    Dim yn() As String
    Dim y As String

    ' Every entry whose name equals the combo text is removed. If nothing matches, the arrays are
    ' rebuilt unchanged.
    y = YearCombo.Text

    j = 0
    ' The temporary arrays always hold one spare slot. Deleting one of three eras leaves j = 2
    ' with arrays of length 3, and YearCounts = j keeps the spare slot out of use.
    ReDim yn(0)
    ReDim yb(0)
    For i = 0 To YearCounts - 1
        If YearName(i) <> y Then
            yn(j) = YearName(i)
            yb(j) = YearBegin(i)
            j = j + 1
            ReDim Preserve yn(j)
            ReDim Preserve yb(j)
        End If
    Next i
    YearCounts = j
    YearName = yn.Clone
    YearBegin = yb.Clone

    YearCombo.Items.Clear()
    For i = 0 To YearCounts - 1
        YearCombo.Items.Add(YearName(i))
    Next i

    ' The combo and text box are refreshed the same way as on Load.
    If YearCounts > 0 Then
        YearCombo.SelectedIndex = YearCounts - 1
        YearText.Text = Format(YearBegin(YearCounts - 1))
    Else
        YearText.Text = ""
    End If
End Sub
End Class
