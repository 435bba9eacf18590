''' <summary>
''' Edits one record of the shared day-ledger data in a dialog that draws a two-row table (title
''' row, value row) into PictureBox1. On load it copies the record whose No matches the one at
''' ShowPosition, or else starts a new record with the next number and -1 in every unset field.
''' Painting happens only in Timer1_Tick, so each handler re-enables Timer1 to redraw after it
''' changes NewData or shows another window. Clicks on the value row open other dialogs and exchange
''' values through the shared EntryData, EntryGroup and EntryText. OK, Cancel, Delete and closing
''' all store the window position in DialogLeft/DialogTop for the next open.
''' </summary>
Public Class BalanceSheetEntryDialog


    Private g As Graphics
    Private LineHeight As Integer '行間
    '
    Dim ColSize(8) As Integer 'データ表の項目ごとの桁数
    ''' <summary>
    ''' Pixel x where each column starts; ColPos(Cols) is the right edge of the table.
    ''' </summary>
    Dim ColPos(8) As Integer  '入力欄の開始位置
    Dim TabWidth As Integer '　データ内容の幅
    Dim ColTitle(8) As String
    Dim Cols As Integer

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click

        ' Every check is evaluated because Or does not short-circuit; an empty Item or any field
        ' still at -1 blocks OK.
        If NewData.Item = "" Or NewData.Account = -1 Or NewData.Code1 = -1 Or NewData.Group1 = -1 Or NewData.Code2 = -1 Or NewData.Group2 = -1 Then
            MsgBox("入力が完了していません。", MsgBoxStyle.Exclamation)
            ' Redraws the table, since the message box may have painted over the CreateGraphics
            ' drawing, which is not kept.
            Timer1.Enabled = True
        Else
            DialogLeft = Me.Left
            DialogTop = Me.Top
            g.Dispose()
            Me.DialogResult = Windows.Forms.DialogResult.OK
            Me.Close()
        End If

    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click

        DialogLeft = Me.Left
        DialogTop = Me.Top
        g.Dispose()
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub BalanceSheetentryDialog_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Dim i, j As Integer
        '
        g = PictureBox1.CreateGraphics
        '
        Cols = ddCols - 2 ' 最初の２つを合わせるため
        ' Copies source entries 2 to 8 into slots 0 to 6, so column 0 here is the third source
        ' column.
        For i = 2 To 8
            '
            ColSize(j) = ddColSize(i) : ColTitle(j) = dColTitle(i)
            j = j + 1
        Next
        '
        If ShowPosition < DataCounts And ShowPosition >= 0 Then '
            For i = 0 To DataCounts - 1
                ' Takes the first record whose No matches the record at ShowPosition and exits the
                ' loop.
                If Data(i).No = Data(ShowPosition).No Then
                    NewData = Data(i) : Exit For
                End If
            Next
            '
        Else
            ' A new record gets one more than the highest existing number, e.g. 41 gives 42.
            NewData.No = GetMaxNo() + 1

            NewData.Day = ToDay
            NewData.Item = "" : NewData.Account = -1 : NewData.Code1 = -1 : NewData.Group1 = -1 : NewData.Code2 = -1 : NewData.Group2 = -1 : NewData.Comment = ""
        End If
        '
        ColPos(0) = 0
        For i = 1 To Cols                  ' 最初の位置は０です
            ' Running sum of column pixel widths: if PixelCount gives 40 and 60 for the first two
            ' columns, ColPos is 0, 40, 100.
            ColPos(i) = ColPos(i - 1) + PixelCount(myFontSize, ColSize(i - 1))
        Next
        TabWidth = 0
        For i = 0 To Cols - 1
            ' Sums the same widths as the ColPos loop, so TabWidth equals ColPos(Cols).
            TabWidth = TabWidth + PixelCount(myFontSize, ColSize(i))
        Next
        '
        Me.Font = myFont
        OK_Button.Font = myFont : Cancel_Button.Font = myFont : Delete_Button.Font = myFont
        LineHeight = PixelCount(myFontSize, 2)
        '　表のＳＩＺＥを決める
        PictureBox1.Width = ColPos(Cols) : PictureBox1.Height = LineHeight * 2 ' 入力枠は２行分とする

        Label1.Left = 30 : Label1.Top = 25
        PictureBox1.Top = Label1.Top + Label1.Height + 10

        ' The form is TabWidth + 80 wide and the box is TabWidth wide, so the box's left edge is
        ' 40.
        PictureBox1.Left = (TabWidth + 80 - PictureBox1.Width) / 2

        Me.Width = TabWidth + 80 : Me.Height = PictureBox1.Height + 155
        '
        If ShowCommand = ShowEdit Then
            Delete_Button.Visible = True : TableLayoutPanel1.Left = (Me.Width - TableLayoutPanel1.Width) / 2
            Me.Text = "日計表修正"
        ElseIf ShowCommand = ShowEntry Then
            ' In entry mode the Delete button is hidden, and the panel is centered as if it were
            ' about two thirds as wide.
            Delete_Button.Visible = False : TableLayoutPanel1.Left = (Me.Width - TableLayoutPanel1.Width * 0.66) / 2
            Me.Text = "日計表入力"
        End If
        '　
        DialogWidth = Me.Width : DialogHeight = Me.Height
        ' A negative saved coordinate means no position has been stored yet, so the form is
        ' centered on the screen.
        If DialogTop >= 0 And DialogLeft >= 0 Then
            Me.Top = DialogTop : Me.Left = DialogLeft
        Else
            Me.Top = (ScreenHeight - Me.Height) / 2 : Me.Left = (ScreenWidth - Me.Width) / 2
        End If

        ' The first paint is deferred to a timer tick 10 ms after load.
        Timer1.Interval = 10 : Timer1.Enabled = True
    End Sub

    Private Sub Delete_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Delete_Button.Click


        ' Delete does not remove the record here; it blanks the fields back to the unset values
        ' and returns OK to the caller.
        If MsgBox("伝票番号" & Format(NewData.No) & "のデータを削除します。", MsgBoxStyle.OkCancel) = MsgBoxResult.Ok Then
            NewData.Item = "" : NewData.Code1 = -1 : NewData.Group1 = -1 : NewData.Code2 = -1 : NewData.Group2 = -1 : NewData.Account = -1 : NewData.Comment = ""
            DialogLeft = Me.Left
            DialogTop = Me.Top
            g.Dispose()
            Me.DialogResult = Windows.Forms.DialogResult.OK
            Me.Close()
        Else
            Timer1.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' Saves the position for every close path, including the title-bar close button.
    ''' </summary>
    Private Sub Me_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        DialogLeft = Me.Left
        DialogTop = Me.Top
        g.Dispose()
    End Sub

    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        Dim Start, [End] As Point
        Dim Str As String
        Dim Code, Group, Syou, i As Integer
        '
        Timer1.Enabled = False
        '
        g.Clear(PictureBox1.BackColor)
        '
        Start.X = 0 : [End].X = PictureBox1.Width
        ' Fills the top half, the title row, since the box height is two line heights.
        Start.Y = 0 : [End].Y = PictureBox1.Height / 2 '　　タイトル欄に色を塗る
        Using TitleBrush As New SolidBrush(DataTitleColor)
            g.FillRectangle(TitleBrush, Start.X, Start.Y, [End].X, [End].Y)
        End Using
        '
        Start.X = 0 : [End].X = PictureBox1.Width
        Start.Y = PictureBox1.Height / 2 : [End].Y = Start.Y ' タイトル欄の下にＬＩＮＥを引く
        g.DrawLine(Pens.Black, Start, [End])
        '
        Start.Y = 0 : [End].Y = PictureBox1.Height
        For i = 1 To Cols - 1
            Start.X = ColPos(i) : [End].X = Start.X
            g.DrawLine(Pens.Black, Start, [End])
        Next
        '
        Start.Y = LineHeight * 0.3
        For i = 0 To Cols - 1
            Syou = ColTitle(i).Length
            ' Centers the title: column left + (column width − title pixel width) / 2.
            Start.X = ColPos(i) + (ColPos(i + 1) - ColPos(i) - PixelCount(myFontSize, Syou)) / 2
            g.DrawString(ColTitle(i), myFont, Brushes.Black, Start.X, Start.Y)
        Next
        ' 項目行
        [End].Y = LineHeight * 1.25
        Label1.Text = "伝票番号 " & Format(NewData.No)
        '
        Str = Format(NewData.Day)
        ' Values start half a character's width inside their column.
        [End].X = ColPos(0) + PixelCount(myFontSize, 0.5)
        g.DrawString(Str, myFont, Brushes.Black, [End].X, [End].Y)
        '
        Str = DayName(ToYear, ToMonth, NewData.Day)
        '
        [End].X = ColPos(1) + PixelCount(myFontSize, 0.5)
        g.DrawString(Str, myFont, Brushes.Black, [End].X, [End].Y)
        ' 表示コード
        If NewData.Code1 > 0 Then
            Code = NewData.Code1 : Group = NewData.Group1
            Str = CripString((GetGroupCodeName(Group, Code)), ColSize(2))
            [End].X = ColPos(2) + PixelCount(myFontSize, 0.5)
            g.DrawString(Str, myFont, Brushes.Black, [End].X, [End].Y)
        End If

        Str = CripString(NewData.Item, ColSize(3))
        [End].X = ColPos(3) + PixelCount(myFontSize, 0.5)
        g.DrawString(Str, myFont, Brushes.Black, [End].X, [End].Y)
        '
        If NewData.Account >= 0 Then
            ' The amount is right-aligned in twice the column's size in characters and drawn at
            ' the column's left edge with no inset.
            Str = RSet(Format(NewData.Account, "#,##0"), ColSize(4) * 2)
            [End].X = ColPos(4)
            g.DrawString(Str, myFont, Brushes.Black, [End].X, [End].Y)
        End If
        '
        If NewData.Code2 > 0 Then
            Code = NewData.Code2 : Group = NewData.Group2
            Str = CripString((GetGroupCodeName(Group, Code)), ColSize(5))
            [End].X = ColPos(5) + PixelCount(myFontSize, 0.5)
            g.DrawString(Str, myFont, Brushes.Black, [End].X, [End].Y)
        End If
        '
        Str = NewData.Comment
        [End].X = ColPos(6) + PixelCount(myFontSize, 0.5)
        g.DrawString(Str, myFont, Brushes.Black, [End].X, [End].Y)
    End Sub

    Private Sub PictureBox1_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PictureBox1.MouseClick

        If e.Button = Windows.Forms.MouseButtons.Left Then ' 左ボタンクリック
            '　まずクリック位置を確認
            Dim Ycoordinate As Integer = Int(e.Y / LineHeight)
            Dim col As Integer
            If Ycoordinate = 1 Then '　選択行
                DialogLeft = Me.Left : DialogTop = Me.Top
                For col = 0 To Cols - 1
                    ' A click exactly on a boundary matches both columns; the lower-numbered one
                    ' wins because each case exits the loop.
                    If e.X >= ColPos(col) And e.X <= ColPos(col + 1) Then
                        Select Case col
                            Case 0, 1 ' 日付欄のクリック

                                ' The calendar dialog's result comes back through ToDay.
                                If CalenderDialog.ShowDialog() <> DialogResult.OK Then Exit For
                                NewData.Day = ToDay
                                Exit For
                            Case 2 ' 科目コードをクリック
                                EntryData = NewData.Code1 : EntryGroup = NewData.Group1
                                If SelectAllDialog.ShowDialog() <> DialogResult.OK Then Exit For
                                NewData.Code1 = EntryData : NewData.Group1 = EntryGroup
                                Exit For
                            Case 3 ' 項目をクリック
                                ' An item can only be chosen after the first code is set.
                                If NewData.Code1 <= 0 Then Exit For
Entry2:
                                EntryData = NewData.Code1 : EntryGroup = NewData.Group1 : EntryText = NewData.Item

                                If SelectItemDialog.ShowDialog() <> DialogResult.OK Then Exit For
                                ' A negative EntryData means new text was typed; if AddNewItem
                                ' fails, the table is redrawn and the item dialog reopens until it
                                ' succeeds or is cancelled.
                                If EntryData < 0 Then
                                    If AddNewItem(NewData.Group1, NewData.Code1, EntryText) >= 0 Then
                                        NewData.Item = EntryText : Exit For
                                    Else
                                        Timer1.Enabled = True
                                        GoTo Entry2
                                    End If
                                Else
                                    NewData.Item = EntryText : Exit For
                                End If
                            Case 4 ' 金額クリック
                                ' For the calculator, EntryGroup carries the column's pixel
                                ' position instead of a group, and an unset amount starts at 0.
                                EntryGroup = ColPos(4) : If NewData.Account >= 0 Then EntryData = NewData.Account Else EntryData = 0
                                If Calcurater.ShowDialog() <> DialogResult.OK Then Exit For
                                NewData.Account = EntryData
                                Exit For
                            Case 5 ' 科目コードをクリック
                                EntryData = NewData.Code2 : EntryGroup = NewData.Group2
                                If SelectAllDialog.ShowDialog() <> DialogResult.OK Then Exit For
                                NewData.Code2 = EntryData : NewData.Group2 = EntryGroup
                                Exit For
                            Case 6 ' 科目コメント
                                EntryGroup = ColPos(6) : EntryText = NewData.Comment
                                If EnterTextDialog.ShowDialog() = DialogResult.OK Then NewData.Comment = EntryText
                                Exit For
                            Case Else
                        End Select

                    End If
                Next

            End If

        End If


        ' Repaints after any click, including non-left clicks and clicks outside the value row.
        Timer1.Enabled = True
    End Sub


End Class
