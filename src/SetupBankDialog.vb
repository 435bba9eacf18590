' Lets the user maintain the account list for the month given by ToMonth, working directly on the
' shared TotalBanks array and the ReNewTable record. ReNewTable pairs each account's original name
' and ID with its edited name, ID and starting balance. Drawing is deferred: every handler changes
' TopRow, SelRow or the account data and then enables Timer1. The timer's single tick repaints the
' grid on PictureBox1 and fills the text boxes from the selected row. OK_Button rebuilds Bank from
' the accounts still defined for the month and returns Yes when an account was added or edited.
Imports 家計簿.CommonModule

Public Class SetupBankDialog
    Private RowHeight As Integer                  '１行の高さ
    Private PictHeight As Integer                 'グリッドの高さ
    ''' <summary>
    ''' Index in TotalBanks of the first row shown; it is kept equal to VScrollBar.Value.
    ''' </summary>
    Private TopRow As Integer                     '先頭行
    ''' <summary>
    ''' Relative to TopRow, so the selected account is TotalBanks(TopRow + SelRow); any negative
    ''' value is treated as no selection.
    ''' </summary>
    Private SelRow As Integer                     '選択行位置（-1で未選択）
    ''' <summary>
    ''' Two-slot work area that holds both entries while UpButton or DownButton swaps them.
    ''' </summary>
    Private NewTotalBanks() As BankGroupType      '口座リスト退避用
    Private Renew As Boolean                      '変更の有無
    ''' <summary>
    ''' Highest account ID known when the dialog loads; each added account takes the next value, so
    ''' IDs given out in one session keep increasing and do not repeat.
    ''' </summary>
    Private MaxID As Integer

    ''' <summary>
    ''' Copies every account defined for the current month into Bank, in the order shown in the
    ''' grid; deleted accounts are left out and keep their entry in TotalBanks.
    ''' </summary>
    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        Dim i As Integer
        BankCounts = 0
        ' Bank always holds one slot more than BankCounts, because the array is grown after each
        ' copy; with two defined accounts, BankCounts ends at 2 and Bank has 3 elements.
        Bank = New BankType(0) {}
        For i = 0 To MaxBankCounts - 1            '現在表示する有効な口座を取り出す
            If TotalBanks(i).Defined(ToMonth - 1) = True Then
                Bank(BankCounts).ID = TotalBanks(i).ID
                Bank(BankCounts).Name = TotalBanks(i).Name
                Bank(BankCounts).InitialAccount = TotalBanks(i).InitialAccount(ToMonth - 1)
                Bank(BankCounts).CurrentAccount = TotalBanks(i).CurrentAccount(ToMonth - 1)
                BankCounts = BankCounts + 1
                ReDim Preserve Bank(0 To BankCounts)
            End If
        Next
        ' Yes when an add or edit set Renew; otherwise OK, including when rows were only deleted,
        ' moved or restored.
        If Not Renew Then
            Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Else
            Me.DialogResult = System.Windows.Forms.DialogResult.Yes
        End If
        Me.Close()
    End Sub

    ''' <summary>
    ''' Only closes with Cancel; changes already written to TotalBanks and ReNewTable are not rolled
    ''' back here.
    ''' </summary>
    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub SetupBankDialog_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim i As Integer
        Dim n As Integer
        IDText.Text = ""              'テキストボックスを初期化する
        BankText.Text = ""
        DepositText.Text = ""
        ' A negative result from GetAllBanks closes the dialog at once with Cancel, before any
        ' layout is done.
        n = GetAllBanks(True)     '最大口座数をセットする
        If n < 0 Then
            DialogResult = System.Windows.Forms.DialogResult.Cancel
            Me.Close()
            Exit Sub
        End If
        ' New account IDs continue from this value (see Setup_Click).
        MaxID = GetMaxID(Deposit)

        If MaxBankCounts > 0 Then
            ' Each entry starts with old and new values equal; later edits change only the new
            ' side, and a new ID of 0 marks a deleted account.
            ReDim ReNewTable(MaxBankCounts - 1)       '口座名称の元とフラグをリストする
            For i = 0 To MaxBankCounts - 1
                ReNewTable(i).oldName = TotalBanks(i).Name
                ReNewTable(i).oldID = TotalBanks(i).ID
                ReNewTable(i).newName = TotalBanks(i).Name
                ReNewTable(i).newID = TotalBanks(i).ID
                ReNewTable(i).newValue = TotalBanks(i).InitialAccount(ToMonth - 1)
            Next
        Else
            ReDim ReNewTable(BankCounts - 1)
        End If
        Renew = False
        RowHeight = PixelCount(myFontSize, 2)         '１行の高さを算出する
        ' One extra row height is reserved for the title row above the bkRows data rows.
        PictHeight = RowHeight * (bkRows + 1)         'グリッドの高さを算出する
        PictureBox1.Height = PictHeight + 2           'リストの高さを計算する
        ' The width comes from the right edge of the last column in bkColPos, plus 2 pixels for
        ' the border.
        PictureBox1.Width = bkColPos(bkCols) + 2      'リストの幅を計算する
        VScrollBar.Top = PictureBox1.Top              'スクロールバーの配置を決める
        VScrollBar.Left = PictureBox1.Left + PictureBox1.Width
        VScrollBar.Height = PictureBox1.Height
        Panel1.Top = PictureBox1.Top + PictureBox1.Height + 10
        Panel2.Top = Panel1.Top + Panel1.Height + 10
        Me.Width = VScrollBar.Left + VScrollBar.Width + 20
        Me.Height = Panel2.Top + Panel2.Height + 35

        Panel1.Left = (Me.Width - Panel1.Width) / 2
        Panel2.Left = Panel1.Left

        SelRow = -1               '行選択位置をリセットする
        TopRow = 0
        Panel2.Enabled = False    '行操作パネルを非表示にする
        Edit.Enabled = False      '編集ボタンを操作不能にする
        ' The scroll bar is shown only when there are more accounts than grid rows, for example 12
        ' accounts in 10 rows gives a Maximum of 3.
        If MaxBankCounts > bkRows Then '最大行数の１行先を始点とする
            VScrollBar.Visible = True
            VScrollBar.Maximum = MaxBankCounts - bkRows + 1
            VScrollBar.Minimum = 0
            VScrollBar.Value = 0
        Else
            VScrollBar.Visible = False
        End If
        ' The first grid drawing happens on the first timer tick, after the form has been laid
        ' out.
        Timer1.Interval = 10
        Timer1.Enabled = True
    End Sub

    ''' <summary>
    ''' Redraws the whole grid once each time Timer1 is enabled; the tick turns the timer off first,
    ''' so a burst of requests produces one repaint.
    ''' </summary>
    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        Dim myG As Graphics = PictureBox1.CreateGraphics
        Dim i, s As Integer
        Dim C_Str As String
        Dim AA_Len As Integer
        Dim N_pos, T_pos, D_pos As Integer
        Dim FC As Color

        Timer1.Enabled = False
        myG.Clear(PictureBox1.BackColor)
        ' Fills the title row, then the first column of every data row, in the title color.
        myG.FillRectangle((New SolidBrush(BankTitleColor)), 1, 1, PictureBox1.Width - 1, RowHeight)  'タイトルを描く
        For i = 1 To bkRows       'グリッドタイトル領域を描く
            With PictureBox1
                myG.FillRectangle((New SolidBrush(BankTitleColor)), 1, RowHeight * i, bkColPos(1) - bkColPos(0), RowHeight)
                ' Screen row i, counting from 1 below the title, is selected when it equals SelRow
                ' + 1, so a negative SelRow never highlights a row.
                If i = SelRow + 1 Then  '選択中の口座かどうか判断する
                    myG.FillRectangle(Brushes.Blue, bkColPos(1), RowHeight * i, .Width - 1, RowHeight)   '選択色を描く
                Else
                    myG.FillRectangle((New SolidBrush(BankColor)), bkColPos(1), RowHeight * i, .Width - 1, RowHeight)  '通常色を描く
                End If
            End With
        Next
        myG.DrawRectangle(Pens.Black, 1, 1, PictureBox1.Width - 2, PictureBox1.Height - 2)  '外枠線を描く
        With PictureBox1
            For i = 1 To bkRows
                myG.DrawLine(Pens.Black, 1, RowHeight * i, .Width - 1, RowHeight * i)   'グリッドを描く
            Next
            For i = 1 To bkCols - 1
                myG.DrawLine(Pens.Black, bkColPos(i), 1, bkColPos(i), .Height - 1)
            Next
            For i = 0 To bkCols - 1                                                 'グリッドタイトルを描く
                myG.DrawString(bkColTitle(i), myFont, Brushes.Black, bkColPos(i), CInt(RowHeight / 3))
            Next
        End With

        ' s walks TotalBanks from TopRow, one entry per screen row, and the loop stops once it
        ' passes the last account.
        s = TopRow
        For i = 1 To bkRows                                       '各行について
            ' The selected row is drawn in white, and its ID, name and starting balance are copied
            ' into the text boxes, which Edit_Click reads back.
            If SelRow >= 0 And i = SelRow + 1 Then                'フォントカラーを決める
                FC = Color.White
                If TotalBanks(s).Defined(ToMonth - 1) Then        '削除されていない場合、口座のデータを表示する
                    IDText.Text = Format(TotalBanks(s).ID, "")
                    BankText.Text = TotalBanks(s).Name
                    DepositText.Text = Format(TotalBanks(s).InitialAccount(ToMonth - 1), "0")
                End If
            Else
                ' Accounts not defined for the current month are shown in gray, but remain in the
                ' list so they can be restored.
                If TotalBanks(s).Defined(ToMonth - 1) Then   '現在使われている口座かどうか
                    FC = Color.Black
                Else      'もう使われていない口座である場合
                    FC = Color.Gray
                End If
            End If
            If MaxBankCounts > s Then     '登録口座数までデータを表示する
                'キー番号を表示する
                C_Str = Format(s + 1, "")
                AA_Len = C_Str.Length
                ' Centers the text in column 0: half of the column width minus the text width,
                ' which PixelCount gives for half the character count, so a two-digit number is
                ' measured as PixelCount(myFontSize, 1).
                N_pos = bkColPos(0) + (bkColPos(1) - bkColPos(0) - PixelCount(myFontSize, AA_Len / 2)) / 2
                myG.DrawString(C_Str, myFont, Brushes.Black, N_pos, CInt(RowHeight * (i + 0.3)))
                C_Str = Format(TotalBanks(s).ID, "")
                AA_Len = C_Str.Length
                T_pos = bkColPos(1) + (bkColPos(2) - bkColPos(1) - PixelCount(myFontSize, AA_Len / 2)) / 2
                myG.DrawString(C_Str, myFont, (New SolidBrush(FC)), T_pos, CInt(RowHeight * (i + 0.3)))
                D_pos = bkColPos(2) + PixelCount(myFontSize, 0.5)
                C_Str = CripString(TotalBanks(s).Name, bkColSize(2))                  '口座名を表示する
                myG.DrawString(C_Str, myFont, (New SolidBrush(FC)), D_pos, CInt(RowHeight * (i + 0.3)))
                ' On the selected row the balances stay white; elsewhere a negative balance is
                ' drawn in red and any other in black, replacing the gray of a deleted row.
                If FC <> Color.White Then                                        '初月残高を表示する
                    If TotalBanks(s).InitialAccount(ToMonth - 1) >= 0 Then     '初月残高を表示する
                        FC = Color.Black
                    Else
                        FC = Color.Red
                    End If
                End If
                ' RSet pads the formatted amount on the left to bkColSize(3) * 2 characters, so
                ' amounts line up on the right of the column.
                C_Str = RSet(Format(TotalBanks(s).InitialAccount(ToMonth - 1), "#,##0"), bkColSize(3) * 2)
                myG.DrawString(C_Str, myFont, (New SolidBrush(FC)), bkColPos(3), CInt(RowHeight * (i + 0.3)))
                If FC <> Color.White Then                                 '使用額を表示する
                    If TotalBanks(s).CurrentAccount(ToMonth - 1) >= 0 Then   '現在額がマイナスでは無い場合
                        FC = Color.Black
                    Else
                        FC = Color.Red
                    End If
                End If
                C_Str = RSet(Format(TotalBanks(s).CurrentAccount(ToMonth - 1), "#,##0"), bkColSize(4) * 2)
                myG.DrawString(C_Str, myFont, (New SolidBrush(FC)), bkColPos(4), CInt(RowHeight * (i + 0.3)))
                s = s + 1
                If s >= MaxBankCounts Then
                    Exit For
                End If
            End If
        Next
        VScrollBar.Focus()
    End Sub

    ''' <summary>
    ''' Any repaint of the form also repaints the grid, which is drawn with CreateGraphics and is
    ''' not kept by the picture box.
    ''' </summary>
    Private Sub Me_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
        Timer1.Enabled = True
    End Sub

    ''' <summary>
    ''' Adds a new account from the text boxes after checking that the name is not empty and not
    ''' used yet, and that a numeric starting balance was entered.
    ''' </summary>
    Private Sub Setup_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Setup.Click
        Dim intM As Long
        Dim strN As String
        Dim i As Integer

        If BankText.Text = "" Then
            MsgBox("口座名称を指定してください。", MsgBoxStyle.Exclamation)
            ' Each rejected input enables the timer so the grid is drawn again after the message
            ' box.
            Timer1.Enabled = True
            Exit Sub
        End If
        strN = BankText.Text
        ' The duplicate check covers all entries, including accounts deleted for this month.
        For i = 0 To MaxBankCounts - 1              '既に登録されている場合は多重登録しない
            If strN = TotalBanks(i).Name Then
                MsgBox("「" & strN & "」は既に登録済です。", MsgBoxStyle.Exclamation)
                Timer1.Enabled = True
                Exit Sub
            End If
        Next
        If DepositText.Text <> "" Then
            If IsNumeric(DepositText.Text) Then
                intM = CLng(DepositText.Text)
            Else
                MsgBox("月初残高が不正です。", MsgBoxStyle.Exclamation)
                Timer1.Enabled = True
                Exit Sub
            End If
        Else
            MsgBox("月初残高を指定してください。", MsgBoxStyle.Exclamation)
            Timer1.Enabled = True
            Exit Sub
        End If
        '口座の追加
        ReDim Preserve TotalBanks(0 To MaxBankCounts)          '口座リストを再配置する
        ReDim Preserve TotalBanks(MaxBankCounts).InitialAccount(11)
        ReDim Preserve TotalBanks(MaxBankCounts).CurrentAccount(11)
        ReDim Preserve TotalBanks(MaxBankCounts).Defined(11)
        ReDim Preserve ReNewTable(0 To MaxBankCounts)
        TotalBanks(MaxBankCounts).ID = MaxID + 1        '新しいIDをセットする
        MaxID += 1
        TotalBanks(MaxBankCounts).Name = strN                '口座名称をセット
        ' Only the current month is defined; the starting and current balances both start at the
        ' entered amount, and the other 11 months are zero and undefined.
        For i = 0 To 11
            If i = ToMonth - 1 Then
                TotalBanks(MaxBankCounts).InitialAccount(i) = intM  '最大項目番号をもつ要素にデータをセット
                TotalBanks(MaxBankCounts).CurrentAccount(i) = intM  '最大項目番号をもつ要素にデータをセット
                TotalBanks(MaxBankCounts).Defined(i) = True
            Else
                TotalBanks(MaxBankCounts).InitialAccount(i) = 0
                TotalBanks(MaxBankCounts).CurrentAccount(i) = 0
                TotalBanks(MaxBankCounts).Defined(i) = False
            End If
        Next
        ' The new account's record has identical old and new values, so it looks unchanged apart
        ' from being new.
        ReNewTable(MaxBankCounts).oldName = TotalBanks(MaxBankCounts).Name
        ReNewTable(MaxBankCounts).oldID = TotalBanks(MaxBankCounts).ID
        ReNewTable(MaxBankCounts).newName = TotalBanks(MaxBankCounts).Name
        ReNewTable(MaxBankCounts).newID = TotalBanks(MaxBankCounts).ID
        ReNewTable(MaxBankCounts).newValue = TotalBanks(MaxBankCounts).InitialAccount(ToMonth - 1)  '名称、ID再設定のための旧名称、ID

        ' The count is raised only after the new entry is complete, because the lines above use
        ' the old count as its index.
        MaxBankCounts = MaxBankCounts + 1

        VScrollBar.Maximum = MaxBankCounts - bkRows     '再度スクロールバーを生かす
        VScrollBar.Minimum = 0
        VScrollBar.Visible = MaxBankCounts > bkRows
        If VScrollBar.Visible Then
            ' Scrolls to the end so the new account is visible; with 10 grid rows and 12 accounts,
            ' TopRow becomes 2 and rows 3 to 12 are shown.
            TopRow = MaxBankCounts - bkRows
            VScrollBar.Value = TopRow
        Else
            TopRow = 0
        End If
        Renew = True    '変更有りフラグをセットする
        IDText.Text = ""              'テキストボックスを初期化する
        BankText.Text = ""
        DepositText.Text = ""
        SelRow = -1                                     '行選択位置を初期化する
        Timer1.Enabled = True
    End Sub

    ''' <summary>
    ''' Renames the selected account and replaces its starting balance; deleted accounts and an
    ''' empty selection are ignored.
    ''' </summary>
    Private Sub Edit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Edit.Click
        Dim D_newdepo As Long
        Dim C_Str As String
        Dim D_ID As Integer
        Dim D_depo As Long, D_used As Long
        Dim i As Integer

        If SelRow >= 0 AndAlso TotalBanks(TopRow + SelRow).Defined(ToMonth - 1) Then    '選択中の行で、かつ削除されていない口座の場合
            ' The ID is read back from IDText, which the timer tick filled from the selected row.
            D_ID = CInt(IDText.Text)
            If BankText.Text = "" Then
                MsgBox("口座名称を指定してください。", MsgBoxStyle.Exclamation)
                Exit Sub
            End If
            C_Str = BankText.Text
            For i = 0 To MaxBankCounts - 1
                ' A name counts as a duplicate only when it belongs to an account with another ID,
                ' so saving the same name again is allowed.
                If C_Str = TotalBanks(i).Name And D_ID <> TotalBanks(i).ID Then
                    MsgBox("「" & C_Str & "」は既に登録済です。", MsgBoxStyle.Exclamation)
                    Timer1.Enabled = True
                    Exit Sub
                End If
            Next
            If DepositText.Text <> "" Then
                If IsNumeric(DepositText.Text) Then
                    D_newdepo = CLng(DepositText.Text)
                Else
                    MsgBox("月初残高が不正です。", MsgBoxStyle.Exclamation)
                    Timer1.Enabled = True
                    Exit Sub
                End If
            Else
                MsgBox("月初残高を指定してください。", MsgBoxStyle.Exclamation)
                Timer1.Enabled = True
                Exit Sub
            End If
            For i = 0 To MaxBankCounts - 1
                If TotalBanks(i).ID = D_ID Then
                    D_depo = TotalBanks(i).InitialAccount(ToMonth - 1)
                    D_used = TotalBanks(i).CurrentAccount(ToMonth - 1)
                    TotalBanks(i).Name = C_Str
                    TotalBanks(i).InitialAccount(ToMonth - 1) = D_newdepo
                    ' The current balance moves by the same amount as the starting balance:
                    ' starting 10,000 and current 7,000, with a new starting balance of 12,000,
                    ' gives a current balance of 9,000.
                    TotalBanks(i).CurrentAccount(ToMonth - 1) = D_newdepo - D_depo + D_used
                    Exit For
                End If
            Next
            For i = 0 To MaxBankCounts - 1                   '旧名称、ID及び月初残高変更の再記録メモリを書き換える
                ' The record is found by its new ID, so its position in ReNewTable does not need
                ' to follow the row order.
                If ReNewTable(i).newID = D_ID Then
                    ReNewTable(i).newName = C_Str
                    ReNewTable(i).newValue = D_newdepo
                End If
            Next
            Renew = True
            IDText.Text = ""              'テキストボックスを初期化する
            BankText.Text = ""
            DepositText.Text = ""
            SelRow = -1                                     '行選択位置を初期化する
            Timer1.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' Clears the text boxes and, if a row was selected, drops the selection and disables the row
    ''' controls.
    ''' </summary>
    Private Sub Cancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel.Click
        IDText.Text = ""              'テキストボックスを初期化する
        BankText.Text = ""
        DepositText.Text = ""
        If SelRow >= 0 Then
            SelRow = -1                    '行選択位置を初期化する
            Panel2.Enabled = False
            Edit.Enabled = False
            Timer1.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' The same button deletes or restores, depending on its text, which PictureBox1_MouseClick
    ''' sets from the state of the clicked account.
    ''' </summary>
    Private Sub DeleteButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DeleteButton.Click
        Dim Bank_ID As Integer, s As Integer
        If SelRow >= 0 Then
            If SelRow >= 0 And SelRow < bkRows Then
                s = TopRow + SelRow
                If DeleteButton.Text = "削除" Then    '削除であれば削除フラグをセットする
                    Bank_ID = TotalBanks(s).ID
                    ' Deletion is refused when CheckUsedCodes returns True for the account ID
                    ' under clBank.
                    If CheckUsedCodes(clBank, CStr(Bank_ID)) Then
                        MsgBox("使用中の口座は削除できません。", MsgBoxStyle.Exclamation)
                        SelRow = -1     '行選択位置を初期化する
                        Timer1.Enabled = True
                        Exit Sub
                    Else
                        ' Deletion only clears the flag for the current month; the entry and its
                        ' data stay in TotalBanks.
                        TotalBanks(s).Defined(ToMonth - 1) = False
                        Dim i As Integer
                        For i = 0 To MaxBankCounts - 1            '旧データの削除
                            If ReNewTable(i).oldID = Bank_ID Then
                                ' A new ID of 0 marks the account as deleted; restoring puts the
                                ' ID back.
                                ReNewTable(i).newID = 0
                            End If
                        Next
                        Panel2.Enabled = False
                        Edit.Enabled = False
                        IDText.Text = ""              'テキストボックスを初期化する
                        BankText.Text = ""
                        DepositText.Text = ""
                        SelRow = -1     '行選択位置を初期化する
                        Timer1.Enabled = True
                    End If
                Else
                    ' Restore branch: sets the flag for the current month again and copies the ID
                    ' back to the matching record.
                    TotalBanks(s).Defined(ToMonth - 1) = True
                    For i As Integer = 0 To MaxBankCounts - 1 '削除の取り消し
                        If ReNewTable(i).oldID = TotalBanks(s).ID Then
                            ReNewTable(i).newID = TotalBanks(s).ID
                        End If
                    Next
                    DeleteButton.Text = "削除"
                    Panel2.Enabled = False
                    Edit.Enabled = False
                    IDText.Text = ""              'テキストボックスを初期化する
                    BankText.Text = ""
                    DepositText.Text = ""

                    SelRow = -1
                    Timer1.Enabled = True
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Swaps the selected defined account with the entry above it, so the selection follows the
    ''' account it moved.
    ''' </summary>
    Private Sub UpButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UpButton.Click
        Dim n As Integer
        n = TopRow + SelRow
        If SelRow >= 0 And n > 0 Then
            If TotalBanks(TopRow + SelRow).Defined(ToMonth - 1) Then
                ' The month arrays are cloned both into and out of the work area, so the two
                ' swapped entries do not share array instances.
                ReDim NewTotalBanks(1)
                '選択行と一行上の行のデータをワークにセット
                NewTotalBanks(0).ID = TotalBanks(n).ID
                NewTotalBanks(0).Name = TotalBanks(n).Name
                NewTotalBanks(0).InitialAccount = TotalBanks(n).InitialAccount.Clone
                NewTotalBanks(0).CurrentAccount = TotalBanks(n).CurrentAccount.Clone
                NewTotalBanks(0).Defined = TotalBanks(n).Defined.Clone
                NewTotalBanks(1).ID = TotalBanks(n - 1).ID
                NewTotalBanks(1).Name = TotalBanks(n - 1).Name
                NewTotalBanks(1).InitialAccount = TotalBanks(n - 1).InitialAccount.Clone
                NewTotalBanks(1).CurrentAccount = TotalBanks(n - 1).CurrentAccount.Clone
                NewTotalBanks(1).Defined = TotalBanks(n - 1).Defined.Clone
                '選択行と一行上の行のデータを入れかえる。
                TotalBanks(n - 1).ID = NewTotalBanks(0).ID
                TotalBanks(n - 1).Name = NewTotalBanks(0).Name
                TotalBanks(n - 1).InitialAccount = NewTotalBanks(0).InitialAccount.Clone
                TotalBanks(n - 1).CurrentAccount = NewTotalBanks(0).CurrentAccount.Clone
                TotalBanks(n - 1).Defined = NewTotalBanks(0).Defined.Clone
                TotalBanks(n).ID = NewTotalBanks(1).ID
                TotalBanks(n).Name = NewTotalBanks(1).Name
                TotalBanks(n).InitialAccount = NewTotalBanks(1).InitialAccount.Clone
                TotalBanks(n).CurrentAccount = NewTotalBanks(1).CurrentAccount.Clone
                TotalBanks(n).Defined = NewTotalBanks(1).Defined.Clone
                ' When the row moves above the top of the view, the view scrolls up one row:
                ' TopRow 3 and SelRow 0 become TopRow 2 and SelRow 0, which still points at index
                ' 2, where the account now sits.
                SelRow = SelRow - 1
                If SelRow < 0 Then  '選択行が最上行そのものだったら、スクロールする。
                    If TopRow > 0 Then
                        SelRow = 0
                        TopRow = TopRow - 1
                        VScrollBar.Value = TopRow
                    End If
                End If
                Timer1.Enabled = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' Mirror of UpButton_Click: swaps the selected defined account with the entry below it, for
    ''' every entry except the last.
    ''' </summary>
    Private Sub DownButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DownButton.Click
        Dim n As Integer
        n = TopRow + SelRow
        If SelRow >= 0 And n < MaxBankCounts - 1 Then
            If TotalBanks(TopRow + SelRow).Defined(ToMonth - 1) Then
                ReDim NewTotalBanks(1)
                '選択行と一行下の行のデータをワークにセット
                NewTotalBanks(0).ID = TotalBanks(n).ID
                NewTotalBanks(0).Name = TotalBanks(n).Name
                NewTotalBanks(0).InitialAccount = TotalBanks(n).InitialAccount.Clone
                NewTotalBanks(0).CurrentAccount = TotalBanks(n).CurrentAccount.Clone
                NewTotalBanks(0).Defined = TotalBanks(n).Defined.Clone
                NewTotalBanks(1).ID = TotalBanks(n + 1).ID
                NewTotalBanks(1).Name = TotalBanks(n + 1).Name
                NewTotalBanks(1).InitialAccount = TotalBanks(n + 1).InitialAccount.Clone
                NewTotalBanks(1).CurrentAccount = TotalBanks(n + 1).CurrentAccount.Clone
                NewTotalBanks(1).Defined = TotalBanks(n + 1).Defined.Clone
                '選択行と一行下の行のデータを入れかえる。
                TotalBanks(n + 1).ID = NewTotalBanks(0).ID
                TotalBanks(n + 1).Name = NewTotalBanks(0).Name
                TotalBanks(n + 1).InitialAccount = NewTotalBanks(0).InitialAccount.Clone
                TotalBanks(n + 1).CurrentAccount = NewTotalBanks(0).CurrentAccount.Clone
                TotalBanks(n + 1).Defined = NewTotalBanks(0).Defined.Clone
                TotalBanks(n).ID = NewTotalBanks(1).ID
                TotalBanks(n).Name = NewTotalBanks(1).Name
                TotalBanks(n).InitialAccount = NewTotalBanks(1).InitialAccount.Clone
                TotalBanks(n).CurrentAccount = NewTotalBanks(1).CurrentAccount.Clone
                TotalBanks(n).Defined = NewTotalBanks(1).Defined.Clone
                SelRow = SelRow + 1
                ' When the row moves below the last grid row, the view scrolls down one row, but
                ' not beyond the scroll bar maximum.
                If SelRow > bkRows - 1 Then
                    If TopRow < VScrollBar.Maximum Then
                        SelRow = SelRow - 1
                        TopRow = TopRow + 1
                        VScrollBar.Value = TopRow
                    End If
                End If
                Timer1.Enabled = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' Ends row operations: drops the selection, resets the delete button and the move buttons, and
    ''' clears the text boxes.
    ''' </summary>
    Private Sub EndButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EndButton.Click
        If SelRow >= 0 Then
            SelRow = -(TopRow + SelRow)
            If SelRow >= 0 Then
                SelRow = -1
            End If
            Panel2.Enabled = False
            Edit.Enabled = False
            DeleteButton.Text = "削除"
            UpButton.Enabled = True
            DownButton.Enabled = True
            IDText.Text = ""              'テキストボックスを初期化する
            BankText.Text = ""
            DepositText.Text = ""
            SelRow = -1
            Timer1.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' SelRow is moved by the opposite of the scroll step, so it keeps pointing at the same entry:
    ''' TopRow 2 to 5 turns SelRow 4 into 1.
    ''' </summary>
    Private Sub VScrollBar1_Scroll(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ScrollEventArgs) Handles VScrollBar.Scroll
        Dim s As Integer

        s = TopRow
        TopRow = VScrollBar.Value
        SelRow = SelRow + (s - TopRow)
        Timer1.Enabled = True
    End Sub

    Private Sub PictureBox1_MouseWheel(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PictureBox1.MouseWheel
        Dim row As Integer

        If VScrollBar.Visible Then
            ' A positive Delta, which is wheel up, lowers the value by the system's scroll-lines
            ' setting; for example, value 5 with 3 lines gives 2, and the result is then clamped
            ' to the scroll bar range.
            row = VScrollBar.Value - Math.Sign(e.Delta) * SystemInformation.MouseWheelScrollLines
            If row > VScrollBar.Maximum Then
                row = VScrollBar.Maximum
            End If
            If row < VScrollBar.Minimum Then
                row = VScrollBar.Minimum
            End If
            ' Nothing is redrawn when clamping leaves the view where it was; otherwise SelRow is
            ' shifted the same way as in VScrollBar1_Scroll.
            If row >= VScrollBar.Minimum And row <> TopRow Then
                VScrollBar.Value = row
                Dim s As Integer

                s = TopRow
                TopRow = VScrollBar.Value
                SelRow = SelRow + (s - TopRow)
                Timer1.Enabled = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' Selects, deselects or offers restore for the clicked row; clicks on the title row or below
    ''' the last account are ignored.
    ''' </summary>
    Private Sub PictureBox1_MouseClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PictureBox1.MouseClick
        Dim row As Integer
        If e.Button = System.Windows.Forms.MouseButtons.Left Then
            ' Converts the click height to a data row, with row 0 under the title: with RowHeight
            ' 20, Y = 45 gives Int(2.25) - 1 = 1.
            row = Int(e.Y / RowHeight) - 1
            If row >= 0 And TopRow + row < MaxBankCounts Then
                ' Clicking the selected row again clears the selection by storing -MaxBankCounts
                ' instead of -1.
                If row = SelRow Then
                    SelRow = -MaxBankCounts
                    Panel2.Enabled = False
                    Edit.Enabled = False
                    DeleteButton.Text = "削除"
                ElseIf TotalBanks(TopRow + row).Defined(ToMonth - 1) Then
                    SelRow = row
                    Panel2.Enabled = True
                    Edit.Enabled = True
                    DeleteButton.Text = "削除"
                    UpButton.Enabled = True
                    DownButton.Enabled = True
                ElseIf Not TotalBanks(TopRow + row).Defined(ToMonth - 1) Then
                    SelRow = row
                    Panel2.Enabled = True
                    Edit.Enabled = False
                    DeleteButton.Text = "復元"
                    UpButton.Enabled = False
                    DownButton.Enabled = False
                End If
            End If
            Timer1.Enabled = True
        End If
    End Sub
End Class
