''' <summary>
''' Lets the user maintain the list of budget codes for the month ToMonth: add an entry, change its
''' name, income or payment group and budget, delete or restore it, and move it up or down. The
''' shared TotalCodes array holds every entry with twelve monthly slots, and ReNewTable pairs each
''' entry's loaded ID and name with its edited values. Every handler that changes data, selection or
''' scrolling re-enables Timer1, and Timer1_Tick then draws the whole grid onto PictureBox1 once.
''' The selected entry is always TotalCodes(TopRow + SelRow), and OK copies the entries defined for
''' the month into Code and CodeCounts.
''' </summary>
Public Class SetupBudgetDialog

    ''' <summary>
    ''' Pixel height of one grid row, used both for drawing and for turning a mouse Y position into
    ''' a row.
    ''' </summary>
    Dim RowHeight As Integer
    Dim PictHeight As Integer
    ''' <summary>
    ''' Index into TotalCodes of the entry drawn in the first row under the title row; it matches
    ''' VScrollBar.Value.
    ''' </summary>
    Dim TopRow As Integer
    ''' <summary>
    ''' Selected row relative to TopRow, -1 when nothing is selected. The scroll handlers shift it
    ''' so that it keeps pointing at the same entry, so it can be negative or at least bgRows while
    ''' that entry is scrolled out of view.
    ''' </summary>
    Dim SelRow As Integer
    ''' <summary>
    ''' Two-element scratch array that holds both entries while UpButton and DownButton swap them.
    ''' </summary>
    Dim NewTotalCode() As CodeGroupType
    ''' <summary>
    ''' Set to True only by Setup_Click and Edit_Click; it decides whether OK returns Yes or OK.
    ''' </summary>
    Dim Renew As Boolean
    ''' <summary>
    ''' Highest code ID so far; each added entry takes MaxID + 1, so IDs keep rising even after
    ''' deletions.
    ''' </summary>
    Dim MaxID As Integer

    'OK ボタン
    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        Dim I As Integer
        'データテーブルの作成
        CodeCounts = 0
        ReDim Code(0)
        For I = 0 To MaxCodeCounts - 1
            If TotalCodes(I).Defined(ToMonth - 1) = True Then
                Code(CodeCounts).ID = TotalCodes(I).ID
                Code(CodeCounts).Name = TotalCodes(I).Name
                Code(CodeCounts).Group = TotalCodes(I).Group
                Code(CodeCounts).Budget = TotalCodes(I).Budget(ToMonth - 1)
                Code(CodeCounts).Account = TotalCodes(I).Account(ToMonth - 1)
                CodeCounts = CodeCounts + 1
                ReDim Preserve Code(CodeCounts)
            End If
        Next
        ' Yes tells the caller that entries were added or edited; deletions, restores and
        ' reordering alone still give OK.
        If Renew = False Then
            DialogResult = DialogResult.OK
        Else
            DialogResult = DialogResult.Yes
        End If
        Me.Close()
    End Sub

    ' キャンセル ボタン
    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub

    'フォームロード時処理
    Private Sub SetupBudgetDialog_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim I As Integer

        'テキストボックスの初期化
        IDText.Text = ""
        CodeText.Text = ""
        BudgetText.Text = ""

        'コード、残高の取込み
        If GetAllCodes() < 0 Then
            Exit Sub
        End If
        ' Seeds MaxID so that new entries get IDs above every existing one.
        MaxID = GetMaxID(Account)

        'テーブルの作成
        If MaxCodeCounts > 0 Then
            'config保存用テーブル
            ReDim ReNewTable(MaxCodeCounts - 1)
            ' ReNewTable starts by mapping each loaded code to itself. Edits change the new fields,
            ' deletion sets newID to 0 and restoring sets it back, while the old fields keep the
            ' loaded values.
            For I = 0 To MaxCodeCounts - 1
                ReNewTable(I).oldName = TotalCodes(I).Name
                ReNewTable(I).oldID = TotalCodes(I).ID
                ReNewTable(I).newName = TotalCodes(I).Name
                ReNewTable(I).newID = TotalCodes(I).ID
                ReNewTable(I).newGroup = TotalCodes(I).Group
                ReNewTable(I).newValue = TotalCodes(I).Budget(ToMonth - 1)
            Next
        Else
            ' With no codes, ReNewTable still gets one slot so that later ReDim Preserve and loops
            ' have an array to work on.
            ReDim ReNewTable(0)
        End If

        'リネームフラグ
        Renew = False

        'scroll

        RowHeight = PixelCount(myFontSize, 2)

        'Row Counts
        'max picture box
        PictHeight = RowHeight * (bgRows + 1)
        PictureBox1.Height = PictHeight + 2
        PictureBox1.Width = bgColPos(bgCols) + 2

        VScrollBar.Top = PictureBox1.Top
        VScrollBar.Left = PictureBox1.Left + PictureBox1.Width
        VScrollBar.Height = PictureBox1.Height

        ' Stacks the two panels below the grid with 10-pixel gaps, then sizes the form around the
        ' grid, the scroll bar and the panels, and centres the panels.
        Panel1.Top = PictureBox1.Top + PictureBox1.Height + 10
        Panel2.Top = Panel1.Top + Panel1.Height + 10

        Me.Width = VScrollBar.Left + VScrollBar.Width + 20
        Me.Height = Panel2.Top + Panel2.Height + 40
        Panel1.Left = (Me.Width - Panel1.Width) / 2
        Panel2.Left = Panel1.Left

        ' Starts with no selection, the first entry at the top and the editing panel disabled
        ' until a row is clicked.
        SelRow = -1
        TopRow = 0
        Panel2.Enabled = False
        Edit.Enabled = False

        ' The scroll bar is needed only when the entries do not fit in bgRows rows; for example,
        ' 30 entries with 20 rows give a Maximum of 11 here.
        If MaxCodeCounts > bgRows Then
            VScrollBar.Visible = True
            VScrollBar.Maximum = MaxCodeCounts - bgRows + 1
            VScrollBar.Minimum = 0
            VScrollBar.Value = 0
        Else
            VScrollBar.Visible = False
        End If
        ' Starts the first draw 10 ms after loading.
        Timer1.Interval = 10
        Timer1.Enabled = True

    End Sub

    'タイマーTick時の描画処理
    Private Sub Timer1_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        Dim To_Mem As Graphics
        Dim I As Integer
        Dim J As Integer
        Dim L As Integer
        Dim dtl As Integer
        Dim dtt As Integer
        Dim tb As String
        Dim tc As Color

        'PictureBox1への描画手段
        To_Mem = PictureBox1.CreateGraphics()
        ' Turns the timer off at once so that each request from a handler gives exactly one
        ' redraw.
        Timer1.Enabled = False
        'PictureBox全体を塗りつぶす
        To_Mem.Clear(PictureBox1.BackColor)

        '科目の背景
        'タイトル行分の科目描画
        dtl = 1
        dtt = 1
        ' Fills the title row and, for each data row, the number column in the title colour; the
        ' selected row's other columns are filled blue, the rest in AccountColor.
        To_Mem.FillRectangle(New SolidBrush(AccountTitleColor), dtl, dtt, PictureBox1.Width - 1, RowHeight)
        '項目分の科目描画
        For J = 1 To bgRows
            dtt = RowHeight * J
            dtl = 1
            To_Mem.FillRectangle(New SolidBrush(AccountTitleColor), dtl, dtt, bgColPos(1) - bgColPos(0), RowHeight)
            dtl = bgColPos(1)
            If J = SelRow + 1 Then
                To_Mem.FillRectangle(Brushes.Blue, dtl, dtt, PictureBox1.Width - 1, RowHeight)
            Else
                To_Mem.FillRectangle(New SolidBrush(AccountColor), dtl, dtt, PictureBox1.Width - 1, RowHeight)
            End If
        Next

        '罫線の描画
        dtl = 1
        dtt = 1
        ' Draws the outer border, one horizontal line per row boundary and one vertical line per
        ' inner column boundary from bgColPos.
        To_Mem.DrawRectangle(Pens.Black, dtl, dtt, PictureBox1.Width - 2, PictureBox1.Height - 2)
        '行線
        dtl = 1
        For J = 1 To bgRows
            dtt = RowHeight * J
            To_Mem.DrawLine(Pens.Black, dtl, dtt, PictureBox1.Width - 1, dtt)
        Next
        '列線
        dtt = 1
        For J = 1 To bgCols - 1
            dtl = bgColPos(J)
            To_Mem.DrawLine(Pens.Black, dtl, dtt, dtl, PictureBox1.Height - 1)
        Next

        'タイトル行の描画
        For J = 0 To bgCols - 1
            dtl = bgColPos(J)
            ' Puts the titles a third of a row down from the top edge.
            dtt = RowHeight / 3
            To_Mem.DrawString(bgColTitle(J), myFont, Brushes.Black, dtl, dtt)
        Next

        '項目分の描画
        I = TopRow
        For J = 1 To bgRows
            'ディフォルト
            If SelRow >= 0 And J = SelRow + 1 Then
                'On screen data
                tc = Color.White
                If TotalCodes(I).Defined(ToMonth - 1) = True Then
                    IDText.Text = Format(TotalCodes(I).ID, "")
                    CodeText.Text = TotalCodes(I).Name
                    BudgetText.Text = Format(TotalCodes(I).Budget(ToMonth - 1), "0")
                    If TotalCodes(I).Group = IncomeGroup Then
                        IncomeButton.Checked = True
                    Else
                        PaymentButton.Checked = True
                    End If
                End If
            ElseIf TotalCodes(I).Defined(ToMonth - 1) = True Then
                tc = Color.Black
            Else
                tc = Color.Gray
            End If
            ' Stops drawing text once the entries run out, so trailing rows stay empty.
            If MaxCodeCounts > I Then

                '番号・ＩＤ
                'タイトル行の描画
                tb = Format(I + 1, "")
                L = tb.Length
                ' Centres the row number in column 0 by subtracting the text width, taken from
                ' PixelCount at half the character count, from the column width and halving the
                ' rest. For example, "12" has length 2 and passes 1.
                dtl = bgColPos(0) + (bgColPos(1) - bgColPos(0) - PixelCount(myFontSize, L / 2)) / 2
                ' Each data row's text starts 0.3 of a row below the row's top line.
                dtt = RowHeight * (J + 0.3)
                To_Mem.DrawString(tb, myFont, Brushes.Black, dtl, dtt)
                tb = Format(TotalCodes(I).ID, "")
                L = tb.Length
                dtl = bgColPos(1) + (bgColPos(2) - bgColPos(1) - PixelCount(myFontSize, L / 2)) / 2
                dtt = RowHeight * (J + 0.3)
                To_Mem.DrawString(tb, myFont, New SolidBrush(tc), dtl, dtt)

                '科目
                'タイトル行の描画
                tb = CripString(TotalCodes(I).Name, bgColSize(2))
                dtl = bgColPos(2) + PixelCount(myFontSize, 0.5)
                dtt = RowHeight * (J + 0.3)
                To_Mem.DrawString(tb, myFont, New SolidBrush(tc), dtl, dtt)

                '収入支出
                'タイトル行の描画
                If TotalCodes(I).Group = IncomeGroup Then
                    tb = "収入"
                Else
                    tb = "支出"
                End If
                dtl = bgColPos(3) + PixelCount(myFontSize, 0.5)
                dtt = RowHeight * (J + 0.3)
                To_Mem.DrawString(tb, myFont, New SolidBrush(tc), dtl, dtt)

                '予算金額
                'タイトル行の描画
                tb = RSet(Format(TotalCodes(I).Budget(ToMonth - 1), "#,##0"), bgColSize(4) * 2)
                dtl = bgColPos(4)
                dtt = RowHeight * (J + 0.3)
                To_Mem.DrawString(tb, myFont, New SolidBrush(tc), dtl, dtt)

                I = I + 1
                If (I >= MaxCodeCounts) Then
                    Exit For
                End If
            End If
        Next J


        ' Moves focus to the scroll bar after each draw.
        VScrollBar.Focus()

    End Sub

    '画面ペイント時の処理
    Private Sub Me_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
        ' The grid is drawn straight onto the picture box, not kept, so each paint of the form
        ' asks for a fresh draw.
        Timer1.Enabled = True
    End Sub

    '科目新規追加処理
    Private Sub Setup_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Setup.Click
        Dim BG As Long
        Dim DG As Integer
        Dim I As Integer
        Dim TC As String
        ' Checks run in this order: name given, name unused by any entry (deleted ones included,
        ' since every entry is checked), budget given, numeric and not negative, and a group
        ' chosen. Each failure shows a message, redraws and leaves the list unchanged.
        If (CodeText.Text = "") Then
            MsgBox("科目名称を指定してください。", MsgBoxStyle.Exclamation)
            Timer1.Enabled = True
            Exit Sub
        End If
        TC = CodeText.Text
        For I = 0 To MaxCodeCounts - 1
            If TC = TotalCodes(I).Name Then
                MsgBox("「" + TC + "」は既に登録済です。", MsgBoxStyle.Exclamation)
                Timer1.Enabled = True
                Exit Sub
            End If
        Next
        If BudgetText.Text <> "" Then
            If IsNumeric(BudgetText.Text) = True Then
                ' CLng rounds decimals to the nearest even whole number, so "100.5" becomes 100
                ' and "101.5" becomes 102.
                BG = CLng(BudgetText.Text)
                If BG < 0 Then
                    MsgBox("予算金額が不正です。", MsgBoxStyle.Exclamation)
                    Timer1.Enabled = True
                    Exit Sub
                End If
            Else
                MsgBox("予算金額が不正です。", MsgBoxStyle.Exclamation)
                Timer1.Enabled = True
                Exit Sub
            End If
        Else
            MsgBox("予算金額を指定してください。", MsgBoxStyle.Exclamation)
            Timer1.Enabled = True
            Exit Sub
        End If
        If IncomeButton.Checked = True Then
            DG = IncomeGroup
        ElseIf PaymentButton.Checked = True Then
            DG = PaymentGroup
        Else
            MsgBox("収支を設定してください。", MsgBoxStyle.Exclamation)
            Timer1.Enabled = True
            Exit Sub
        End If

        ' Grows TotalCodes by one and gives the new element twelve monthly slots (0 to 11);
        ' ReNewTable grows in step so that both stay indexed alike.
        ReDim Preserve TotalCodes(MaxCodeCounts)
        ReDim Preserve TotalCodes(MaxCodeCounts).Budget(11)
        ReDim Preserve TotalCodes(MaxCodeCounts).Account(11)
        ReDim Preserve TotalCodes(MaxCodeCounts).Defined(11)
        ReDim Preserve ReNewTable(MaxCodeCounts)

        ' For example, with MaxID 15 the new entry gets ID 16 and the next one 17.
        TotalCodes(MaxCodeCounts).ID = MaxID + 1
        MaxID = MaxID + 1
        TotalCodes(MaxCodeCounts).Name = TC
        TotalCodes(MaxCodeCounts).Group = DG
        ' Only the ToMonth slot is defined and holds the budget; the other months are zero and
        ' undefined.
        For I = 0 To 11
            If I <> ToMonth - 1 Then
                TotalCodes(MaxCodeCounts).Budget(I) = 0
                TotalCodes(MaxCodeCounts).Account(I) = 0
                TotalCodes(MaxCodeCounts).Defined(I) = False
            Else
                TotalCodes(MaxCodeCounts).Budget(I) = BG
                TotalCodes(MaxCodeCounts).Account(I) = 0
                TotalCodes(MaxCodeCounts).Defined(I) = True
            End If
        Next
        ' The new entry maps to itself in ReNewTable, like the loaded ones, so Edit and Delete can
        ' find it by ID.
        ReNewTable(MaxCodeCounts).oldName = TotalCodes(MaxCodeCounts).Name
        ReNewTable(MaxCodeCounts).oldID = TotalCodes(MaxCodeCounts).ID
        ReNewTable(MaxCodeCounts).newName = TotalCodes(MaxCodeCounts).Name
        ReNewTable(MaxCodeCounts).newID = TotalCodes(MaxCodeCounts).ID
        ReNewTable(MaxCodeCounts).newGroup = TotalCodes(MaxCodeCounts).Group
        ReNewTable(MaxCodeCounts).newValue = TotalCodes(MaxCodeCounts).Budget(ToMonth - 1)

        MaxCodeCounts = MaxCodeCounts + 1
        VScrollBar.Maximum = MaxCodeCounts - bgRows
        ' The scroll bar shows once the list has more than bgRows entries. While it is hidden,
        ' TopRow stays 0.
        VScrollBar.Visible = MaxCodeCounts > bgRows
        If VScrollBar.Visible Then
            VScrollBar.Minimum = 0
            ' Scrolls to the end so that the new entry shows in the last row; for example, 25
            ' entries and 20 rows give TopRow 5, showing entries 5 to 24.
            TopRow = MaxCodeCounts - bgRows
            VScrollBar.Value = TopRow
        Else
            TopRow = 0
        End If
        IDText.Text = ""
        CodeText.Text = ""
        BudgetText.Text = ""
        SelRow = -1
        Renew = True
        Timer1.Enabled = True
    End Sub

    '科目・予算額変更処理
    Private Sub Edit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Edit.Click
        Dim TC As String
        Dim NC As Integer
        Dim BG As Long
        Dim DG As Integer
        Dim I As Integer
        ' Acts only on a selected entry that is defined for the month. The ID is read back from
        ' IDText, which Timer1_Tick filled from that entry.
        If SelRow >= 0 AndAlso TotalCodes(TopRow + SelRow).Defined(ToMonth - 1) = True Then
            NC = CInt(IDText.Text)
            If (CodeText.Text = "") Then
                MsgBox("科目名称を指定してください。", MsgBoxStyle.Exclamation)
                Timer1.Enabled = True
                Exit Sub
            End If
            TC = CodeText.Text
            For I = 0 To MaxCodeCounts - 1
                ' As when adding, the name must differ from every other entry.
                If TC = TotalCodes(I).Name And TotalCodes(I).ID <> NC Then
                    MsgBox("「" + TC + "」は既に登録済です。", MsgBoxStyle.Exclamation)
                    Timer1.Enabled = True
                    Exit Sub
                End If
            Next
            ' Changing the group in either direction is refused while CheckUsedCodes reports the
            ' ID as used; keeping the same group skips that check. Any state other than
            ' IncomeButton checked counts as payment.
            DG = TotalCodes(TopRow + SelRow).Group
            If IncomeButton.Checked = True Then
                If (DG = PaymentGroup) Then
                    If CheckUsedCodes(clItem, NC) = True Then
                        MsgBox("使用中の科目名の収支は変更できません。", MsgBoxStyle.Exclamation)
                        Timer1.Enabled = True
                        Exit Sub
                    End If
                End If
                DG = IncomeGroup
            Else
                If (DG = IncomeGroup) Then
                    If CheckUsedCodes(clItem, NC) = True Then
                        MsgBox("使用中の科目名の収支は変更できません。", MsgBoxStyle.Exclamation)
                        Timer1.Enabled = True
                        Exit Sub
                    End If
                End If
                DG = PaymentGroup
            End If
            If BudgetText.Text <> "" Then
                If IsNumeric(BudgetText.Text) = True Then
                    BG = CLng(BudgetText.Text)
                    If BG < 0 Then
                        MsgBox("予算金額が不正です。", MsgBoxStyle.Exclamation)
                        Timer1.Enabled = True
                        Exit Sub
                    End If
                Else
                    MsgBox("予算金額が不正です。", MsgBoxStyle.Exclamation)
                    Timer1.Enabled = True
                    Exit Sub
                End If
            Else
                MsgBox("予算金額を指定してください。", MsgBoxStyle.Exclamation)
                Timer1.Enabled = True
                Exit Sub
            End If
            ' Finds the entry to change by ID, not by position, and stops at the first match.
            For I = 0 To MaxCodeCounts - 1
                If TotalCodes(I).ID = NC Then
                    TotalCodes(I).Name = TC
                    TotalCodes(I).Group = DG
                    TotalCodes(I).Budget(ToMonth - 1) = BG
                    Exit For
                End If
            Next
            ' Copies the new values into ReNewTable by the entry's current newID; deleted entries
            ' have newID 0 and are skipped.
            For I = 0 To MaxCodeCounts - 1
                If ReNewTable(I).newID = NC Then
                    ReNewTable(I).newName = TC
                    ReNewTable(I).newValue = BG
                    ReNewTable(I).newGroup = DG
                End If
            Next
            Renew = True
            IDText.Text = ""
            CodeText.Text = ""
            BudgetText.Text = ""
            SelRow = -1
            Timer1.Enabled = True
        End If
    End Sub

    'キャンセル処理
    Private Sub Cancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel.Click
        ' Clears the edit fields every time, but drops the selection and redraws only when a row
        ' was selected.
        IDText.Text = ""
        CodeText.Text = ""
        BudgetText.Text = ""
        If SelRow >= 0 Then
            SelRow = -1
            Panel2.Enabled = False
            Edit.Enabled = False
            Timer1.Enabled = True
        End If
    End Sub

    '行削除処理
    Private Sub DeleteButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DeleteButton.Click
        Dim I As Integer
        Dim NC As Integer
        If SelRow >= 0 Then
            ' The row must be on screen; a selection scrolled out of view does nothing here.
            If SelRow >= 0 And SelRow < bgRows Then
                I = TopRow + SelRow
                ' The button caption, set by PictureBox1_MouseClick, chooses between deleting a
                ' defined entry and restoring a deleted one.
                If DeleteButton.Text = "削除" Then
                    NC = TotalCodes(I).ID
                    ' An entry still reported as used by CheckUsedCodes cannot be deleted; the
                    ' selection is dropped and the list stays as it was.
                    If CheckUsedCodes(clItem, NC) = True Then
                        MsgBox("使用中の科目は削除できません。", MsgBoxStyle.Exclamation)
                        SelRow = -1
                        Timer1.Enabled = True
                        Exit Sub
                    End If
                    ' Deletion only marks the month's slot undefined; the entry stays in the list,
                    ' is drawn gray, and OK leaves it out of Code.
                    TotalCodes(I).Defined(ToMonth - 1) = False
                    For J = 0 To MaxCodeCounts - 1
                        ' Setting newID to 0 marks the entry as removed in ReNewTable.
                        If ReNewTable(J).oldID = NC Then
                            ReNewTable(J).newID = 0
                        End If
                    Next
                    Panel2.Enabled = False
                    Edit.Enabled = False
                    IDText.Text = ""
                    CodeText.Text = ""
                    BudgetText.Text = ""
                    SelRow = -1
                Else
                    ' Restoring marks the month's slot defined again and puts the entry's ID back
                    ' into its ReNewTable row.
                    TotalCodes(I).Defined(ToMonth - 1) = True
                    For J = 0 To MaxCodeCounts - 1
                        If ReNewTable(J).oldID = TotalCodes(I).ID Then
                            ReNewTable(J).newID = TotalCodes(I).ID
                        End If
                    Next
                    DeleteButton.Text = "削除"
                    Panel2.Enabled = False
                    Edit.Enabled = False
                    IDText.Text = ""
                    CodeText.Text = ""
                    BudgetText.Text = ""
                    SelRow = -1
                End If
                Timer1.Enabled = True
            End If
            Exit Sub
        End If
    End Sub
    '行更新処理
    Private Sub UpButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UpButton.Click
        Dim CP As Integer
        ' CP is the absolute index of the selected entry; it must have an entry above it and be
        ' defined for the month, while the entry above may be deleted.
        CP = TopRow + SelRow
        If SelRow >= 0 And CP > 0 Then
            If TotalCodes(CP).Defined(ToMonth - 1) = True Then
                ' Swaps the two entries whole through NewTotalCode, cloning the monthly arrays at
                ' each step so the two entries never end up sharing one array. ReNewTable is not
                ' reordered, since it is searched by ID.
                ReDim NewTotalCode(1)
                NewTotalCode(0).ID = TotalCodes(CP).ID
                NewTotalCode(0).Name = TotalCodes(CP).Name
                NewTotalCode(0).Group = TotalCodes(CP).Group
                NewTotalCode(0).Budget = CType(TotalCodes(CP).Budget.Clone(), Long())
                NewTotalCode(0).Account = CType(TotalCodes(CP).Account.Clone(), Long())
                NewTotalCode(0).Defined = CType(TotalCodes(CP).Defined.Clone(), Boolean())

                NewTotalCode(1).ID = TotalCodes(CP - 1).ID
                NewTotalCode(1).Name = TotalCodes(CP - 1).Name
                NewTotalCode(1).Group = TotalCodes(CP - 1).Group
                NewTotalCode(1).Budget = CType(TotalCodes(CP - 1).Budget.Clone(), Long())
                NewTotalCode(1).Account = CType(TotalCodes(CP - 1).Account.Clone(), Long())
                NewTotalCode(1).Defined = CType(TotalCodes(CP - 1).Defined.Clone(), Boolean())

                TotalCodes(CP - 1).ID = NewTotalCode(0).ID
                TotalCodes(CP - 1).Name = NewTotalCode(0).Name
                TotalCodes(CP - 1).Group = NewTotalCode(0).Group
                TotalCodes(CP - 1).Budget = CType(NewTotalCode(0).Budget.Clone(), Long())
                TotalCodes(CP - 1).Account = CType(NewTotalCode(0).Account.Clone(), Long())
                TotalCodes(CP - 1).Defined = CType(NewTotalCode(0).Defined.Clone(), Boolean())

                TotalCodes(CP).ID = NewTotalCode(1).ID
                TotalCodes(CP).Name = NewTotalCode(1).Name
                TotalCodes(CP).Group = NewTotalCode(1).Group
                TotalCodes(CP).Budget = CType(NewTotalCode(1).Budget.Clone(), Long())
                TotalCodes(CP).Account = CType(NewTotalCode(1).Account.Clone(), Long())
                TotalCodes(CP).Defined = CType(NewTotalCode(1).Defined.Clone(), Boolean())

                ' The selection follows the moved entry. It can fall below 0 only when TopRow > 0,
                ' because CP > 0 was required, so the view then scrolls up one row and the entry
                ' stays in row 0.
                SelRow = SelRow - 1
                If SelRow < 0 Then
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

    '行降順処理
    Private Sub DownButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DownButton.Click
        Dim CP As Integer

        CP = TopRow + SelRow
        ' Same swap as UpButton_Click, with the entry below the selected one.
        If SelRow >= 0 And CP < (MaxCodeCounts - 1) Then
            If TotalCodes(CP).Defined(ToMonth - 1) = True Then
                ReDim NewTotalCode(1)
                NewTotalCode(0).ID = TotalCodes(CP).ID
                NewTotalCode(0).Name = TotalCodes(CP).Name
                NewTotalCode(0).Group = TotalCodes(CP).Group
                NewTotalCode(0).Budget = CType(TotalCodes(CP).Budget.Clone(), Long())
                NewTotalCode(0).Account = CType(TotalCodes(CP).Account.Clone(), Long())
                NewTotalCode(0).Defined = CType(TotalCodes(CP).Defined.Clone(), Boolean())

                NewTotalCode(1).ID = TotalCodes(CP + 1).ID
                NewTotalCode(1).Name = TotalCodes(CP + 1).Name
                NewTotalCode(1).Group = TotalCodes(CP + 1).Group
                NewTotalCode(1).Budget = CType(TotalCodes(CP + 1).Budget.Clone(), Long())
                NewTotalCode(1).Account = CType(TotalCodes(CP + 1).Account.Clone(), Long())
                NewTotalCode(1).Defined = CType(TotalCodes(CP + 1).Defined.Clone(), Boolean())

                TotalCodes(CP + 1).ID = NewTotalCode(0).ID
                TotalCodes(CP + 1).Name = NewTotalCode(0).Name
                TotalCodes(CP + 1).Group = NewTotalCode(0).Group
                TotalCodes(CP + 1).Budget = CType(NewTotalCode(0).Budget.Clone(), Long())
                TotalCodes(CP + 1).Account = CType(NewTotalCode(0).Account.Clone(), Long())
                TotalCodes(CP + 1).Defined = CType(NewTotalCode(0).Defined.Clone(), Boolean())

                TotalCodes(CP).ID = NewTotalCode(1).ID
                TotalCodes(CP).Name = NewTotalCode(1).Name
                TotalCodes(CP).Group = NewTotalCode(1).Group
                TotalCodes(CP).Budget = CType(NewTotalCode(1).Budget.Clone(), Long())
                TotalCodes(CP).Account = CType(NewTotalCode(1).Account.Clone(), Long())
                TotalCodes(CP).Defined = CType(NewTotalCode(1).Defined.Clone(), Boolean())

                SelRow = SelRow + 1
                ' When the moved entry passes the last visible row, the view scrolls down one row
                ' if it can, keeping the entry in the bottom row.
                If SelRow > (bgRows - 1) Then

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

    '終了ボタンクリック処理
    Private Sub EndButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EndButton.Click
        ' Closes editing for a selected row: the panel and Edit are disabled, the delete caption
        ' and the Up and Down buttons are reset, the fields are cleared and the selection ends at
        ' -1.
        If SelRow >= 0 Then
            SelRow = 0 - (TopRow + SelRow)
            If SelRow >= 0 Then
                SelRow = -1
            End If
            Panel2.Enabled = False
            Edit.Enabled = False
            DeleteButton.Text = "削除"
            UpButton.Enabled = True
            DownButton.Enabled = True
            IDText.Text = ""
            CodeText.Text = ""
            BudgetText.Text = ""
            SelRow = -1
            Timer1.Enabled = True
        End If
    End Sub

    '垂直スクロールバー処理
    Private Sub VScrollBar1_Scroll(ByVal sender As Object, ByVal e As System.Windows.Forms.ScrollEventArgs) Handles VScrollBar.Scroll
        Dim OldRow As Integer
        OldRow = TopRow
        ' Shifts SelRow opposite to the scroll so that TopRow + SelRow, the selected entry, stays
        ' the same. For example, TopRow 3 and SelRow 2 (entry 5) scrolled to TopRow 4 give SelRow
        ' 1, still entry 5.
        TopRow = VScrollBar.Value
        SelRow = SelRow + (OldRow - TopRow)
        Timer1.Enabled = True
    End Sub

    ' マウスホイールイベントを処理
    Private Sub PictureBox1_MouseWheel(ByVal sender As Object, _
                        ByVal e As System.Windows.Forms.MouseEventArgs) _
                        Handles PictureBox1.MouseWheel
        Dim OldRow As Integer

        If VScrollBar.Visible Then
            ' Moves by SystemInformation.MouseWheelScrollLines rows per notch, against the sign of
            ' Delta: turning the wheel up with Value 5 and 3 lines gives 2. The result is then
            ' clamped to the scroll bar's range.
            Dim scrollAmount As Integer = _
                VScrollBar.Value - Math.Sign(e.Delta) _
                    * SystemInformation.MouseWheelScrollLines
            If scrollAmount > VScrollBar.Maximum Then
                scrollAmount = VScrollBar.Maximum
            End If
            If scrollAmount < VScrollBar.Minimum Then
                scrollAmount = VScrollBar.Minimum
            End If

            ' Updates only when the position actually changes, then keeps SelRow on the same entry
            ' as in the scroll-bar handler.
            If scrollAmount >= VScrollBar.Minimum _
                And scrollAmount <> TopRow Then
                VScrollBar.Value = scrollAmount

                OldRow = TopRow
                TopRow = VScrollBar.Value
                SelRow = SelRow + (OldRow - TopRow)
                Timer1.Enabled = True
            End If
        End If

    End Sub

    'マウスボタンクリック処理
    Private Sub PictureBox1_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PictureBox1.MouseClick
        If e.Button = Windows.Forms.MouseButtons.Left Then
            Dim RID As Integer
            ' Subtracts one because the title row is row 0. For example, with RowHeight 20 a click
            ' at Y = 65 gives Int(3.25) - 1 = 2, the entry at TopRow + 2; a click on the title row
            ' gives -1 and is ignored.
            RID = Int(e.Y / RowHeight) - 1
            If RID >= 0 And TopRow + RID < MaxCodeCounts Then
                ' Clicking the selected row again clears the selection. SelRow is set to
                ' -MaxCodeCounts instead of -1, so with 30 entries it becomes -30 and scrolling up
                ' 5 rows only brings it to -25, still outside the visible rows.
                If RID = SelRow Then
                    SelRow = 0 - MaxCodeCounts
                    Panel2.Enabled = False
                    Edit.Enabled = False
                    DeleteButton.Text = "削除"
                ElseIf TotalCodes(TopRow + RID).Defined(ToMonth - 1) = True Then
                    SelRow = RID
                    Panel2.Enabled = True
                    Edit.Enabled = True
                    DeleteButton.Text = "削除"
                    UpButton.Enabled = True
                    DownButton.Enabled = True
                ElseIf TotalCodes(TopRow + RID).Defined(ToMonth - 1) = False Then
                    SelRow = RID
                    Panel2.Enabled = True
                    Edit.Enabled = False
                    DeleteButton.Text = "復元"
                    UpButton.Enabled = False
                    DownButton.Enabled = False
                End If
            End If
            ' Any left click requests a redraw, even one that changes nothing.
            Timer1.Enabled = True
        End If
    End Sub

End Class
