''' <summary>
''' Edits the shared card list for the month ToMonth selects: adding, renaming, moving,
''' soft-deleting and restoring entries in TotalCards while keeping ReNewTable as a map from each
''' card's old ID and name to its new values. Every handler changes state and then sets
''' Timer1.Enabled, and Timer1_Tick redraws the whole grid on PictureBox1 once and turns the timer
''' off, so the timer serves as a deferred redraw request. TopRow is the list index shown in the
''' first visible row, and SelRow is relative to it, so a card's list index is always TopRow +
''' SelRow. On OK the defined cards are copied into Card, and the result is Yes instead of OK when
''' Setup or Edit changed anything.
''' </summary>
Public Class SetupCardDialog
    ''' <summary>
    ''' Pixel height of one grid row. PictureBox1 paints from it, and mouse clicks are turned back
    ''' into rows with it.
    ''' </summary>
    Dim RowHeight As Integer
    Dim PictHeight As Integer
    ''' <summary>
    ''' List index of the card drawn in the first data row. It is kept equal to VScrollBar.Value
    ''' after scrolling.
    ''' </summary>
    Dim TopRow As Integer
    ''' <summary>
    ''' Selected row relative to TopRow. Any negative value means nothing is selected, because
    ''' Timer1_Tick only highlights rows 1 and up.
    ''' </summary>
    Dim SelRow As Integer
    ''' <summary>
    ''' Two-slot buffer that the Up and Down handlers use to swap adjacent TotalCards entries.
    ''' </summary>
    Dim NewTotalCards() As CardGroupType
    ''' <summary>
    ''' Set by Setup_Click and Edit_Click. It makes OK_Button_Click return Yes instead of OK.
    ''' </summary>
    Dim Renew As Boolean
    ''' <summary>
    ''' Highest card ID handed out so far. Each new card takes MaxID + 1, so IDs stay unique within
    ''' a session.
    ''' </summary>
    Dim MaxID As Integer

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        ' Card is rebuilt from scratch. Only entries defined for the current month (index ToMonth
        ' - 1) are copied, so soft-deleted cards drop out while keeping their order.
        CardCounts = 0
        ReDim Card(0 To 0)

        For j = 0 To MaxCardCounts - 1
            If TotalCards(j).Defined(ToMonth - 1) Then
                Card(CardCounts).ID = TotalCards(j).ID
                Card(CardCounts).Name = TotalCards(j).Name
                Card(CardCounts).Bank = TotalCards(j).Bank
                Card(CardCounts).InitialResidue = TotalCards(j).InitialResidue(ToMonth - 1)
                Card(CardCounts).CurrentResidue = TotalCards(j).CurrentResidue(ToMonth - 1)
                CardCounts = CardCounts + 1
                ' Card always keeps one spare slot past the last copied entry. For example, with 3
                ' defined cards CardCounts ends at 3 and Card spans 0 to 3.
                ReDim Preserve Card(0 To CardCounts)
            End If
        Next j
        If Renew = False Then
            DialogResult = Windows.Forms.DialogResult.OK
        Else
            DialogResult = Windows.Forms.DialogResult.Yes
        End If
        Close()
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        DialogResult = Windows.Forms.DialogResult.Cancel
        Close()
    End Sub

    Private Sub SetupCardDialog_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim i As Integer, v As Integer
        IDText.Text = ""
        CardText.Text = ""
        CreditText.Text = ""
        BankCombo.Text = ""
        ' A negative result from GetAllCards closes the dialog with Cancel before any layout is
        ' done.
        v = GetAllCards(True)
        If v >= 0 Then
            MaxID = GetMaxID(Credit)
            If MaxCardCounts > 0 Then
                ' ReNewTable starts as an identity mapping, with the old ID and name equal to the
                ' new ones. Edits and deletions later change only the new side.
                ReDim ReNewTable(0 To MaxCardCounts - 1)
                For i = 0 To MaxCardCounts - 1
                    ReNewTable(i).oldName = TotalCards(i).Name
                    ReNewTable(i).oldID = TotalCards(i).ID
                    ReNewTable(i).newName = TotalCards(i).Name
                    ReNewTable(i).newID = TotalCards(i).ID
                    ReNewTable(i).newGroup = TotalCards(i).Bank
                    ReNewTable(i).newValue = TotalCards(i).InitialResidue(ToMonth - 1)
                Next i
            Else
                ' When there are no cards this sizes ReNewTable from CardCounts instead.
                ReDim ReNewTable(0 To CardCounts - 1)
            End If
            Renew = False
            RowHeight = PixelCount(myFontSize, 2)
            ' One extra row holds the column titles above the bkRows data rows.
            PictHeight = RowHeight * (bkRows + 1)
            PictureBox1.Height = PictHeight + 2
            PictureBox1.Width = cdColPos(cdCols) + 2
            VScrollBar.Top = PictureBox1.Top
            VScrollBar.Left = PictureBox1.Left + PictureBox1.Width
            VScrollBar.Height = PictureBox1.Height
            Panel1.Top = PictureBox1.Top + PictureBox1.Height + 10
            Panel2.Top = Panel1.Top + Panel1.Height + 10
            Me.Width = VScrollBar.Left + VScrollBar.Width + 20
            Me.Height = Panel2.Top + Panel2.Height + 40
            ' Panel2 is left-aligned under Panel1, which is centred in the resized form.
            Panel1.Left = (Me.Width - Panel1.Width) / 2
            Panel2.Left = Panel1.Left
            TopRow = 0
            SelRow = -1
            Panel2.Enabled = False
            Edit.Enabled = False
            BankCombo.Items.Clear()
            For i = 0 To BankCounts - 1
                BankCombo.Items.Add(Bank(i).Name)
            Next i
            BankCombo.SelectedIndex = -1

            ' The scroll bar only appears when there are more cards than visible rows.
            If MaxCardCounts > bkRows Then
                VScrollBar.Visible = True
                VScrollBar.Maximum = MaxCardCounts - bkRows + 1
                VScrollBar.Minimum = 0
                VScrollBar.Value = 0
            Else
                VScrollBar.Visible = False
            End If
            ' The short interval makes the first grid drawing run just after the form has finished
            ' loading.
            Timer1.Interval = 10
            Timer1.Enabled = True
        Else
            DialogResult = Windows.Forms.DialogResult.Cancel
            Close()
        End If
    End Sub

    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        Dim TextColor As System.Drawing.Color
        Dim TextLen As Integer
        Dim TextLeft As Integer, TextTop As Integer
        Dim TextString As String
        Dim RowCount As Integer
        Dim graphic As System.Drawing.Graphics
        ' The grid is drawn with CreateGraphics, so it does not survive a repaint of the form.
        ' Me_Paint re-arms this timer for that reason.
        graphic = PictureBox1.CreateGraphics
        ' The timer is switched off at once, so each request produces a single redraw.
        Timer1.Enabled = False
        Call graphic.Clear(PictureBox1.BackColor)
        ' Title band across the top row.
        Call graphic.FillRectangle(New SolidBrush(CardTitleColor), 1, 1, PictureBox1.Width - 1, RowHeight)
        ' The first column (the row number) always uses the title colour. The rest of the row is
        ' blue when it is the selected row, and the normal card colour otherwise.
        For RowCount = 1 To (cdRows)
            Call graphic.FillRectangle(New SolidBrush(CardTitleColor), 1, _
              RowHeight * RowCount, cdColPos(1) - cdColPos(0), RowHeight)
            If RowCount = (SelRow + 1) Then
                Call graphic.FillRectangle(Brushes.Blue, cdColPos(1), _
                RowHeight * RowCount, PictureBox1.Width - 1, RowHeight)
            Else
                Call graphic.FillRectangle(New SolidBrush(CardColor), cdColPos(1), _
                RowHeight * RowCount, PictureBox1.Width - 1, RowHeight)
            End If
        Next RowCount

        Call graphic.DrawRectangle(Pens.Black, 1, 1, PictureBox1.Width - 2, PictureBox1.Height - 2)
        For RowCount = 1 To (bkRows)
            Call graphic.DrawLine(Pens.Black, 1, RowHeight * RowCount, _
            PictureBox1.Width - 1, RowHeight * RowCount)
        Next RowCount

        For RowCount = 1 To (cdCols - 1)
            Call graphic.DrawLine(Pens.Black, cdColPos(RowCount), 1, _
            cdColPos(RowCount), PictureBox1.Height - 1)
        Next RowCount

        ' Column titles are drawn a third of a row down from the top.
        For RowCount = 0 To ((cdCols) - 1)
            Call graphic.DrawString((cdColTitle(RowCount)), myFont, Brushes.Black, _
            cdColPos(RowCount), CInt(RowHeight / 3))
        Next RowCount

        Dim i As Integer
        i = TopRow
        ' Data row RowCount shows TotalCards(TopRow + RowCount - 1). The counter i advances only
        ' while cards remain.
        For RowCount = 1 To cdRows
            ' The selected row is drawn in white, and its card is also loaded into the edit
            ' fields, which Edit_Click reads back later. Unselected rows are black, or gray when
            ' the card is soft-deleted for this month.
            If SelRow >= 0 And RowCount = SelRow + 1 Then
                TextColor = System.Drawing.Color.White
                If TotalCards(i).Defined(ToMonth - 1) = True Then
                    IDText.Text = Format(TotalCards(i).ID)
                    CardText.Text = TotalCards(i).Name
                    CreditText.Text = Format(TotalCards(i).InitialResidue(ToMonth - 1), "0")
                    BankCombo.Text = GetBankName(TotalCards(i).Bank)
                End If
            Else
                If TotalCards(i).Defined(ToMonth - 1) = True Then
                    TextColor = System.Drawing.Color.Black
                Else
                    TextColor = System.Drawing.Color.Gray
                End If
            End If

            If MaxCardCounts > i Then
                TextString = Format(i + 1)
                TextLen = TextString.Length
                ' The row number is centred in column 0. Its pixel width is estimated with
                ' PixelCount at half its character count, and that width is subtracted from the
                ' column width before halving.
                TextLeft = cdColPos(0) + ((cdColPos(1) - cdColPos(0)) _
                  - PixelCount(myFontSize, TextLen / 2)) / 2
                TextTop = RowHeight * (RowCount + 0.3)
                Call graphic.DrawString(TextString, myFont, Brushes.Black, _
                TextLeft, TextTop)
                TextString = Format(TotalCards(i).ID)
                TextLen = TextString.Length
                TextLeft = cdColPos(1) + ((cdColPos(2) - cdColPos(1)) _
                  - PixelCount(myFontSize, TextLen / 2)) / 2
                TextTop = RowHeight * (RowCount + 0.3)
                Call graphic.DrawString(TextString, myFont, New SolidBrush(TextColor), _
                TextLeft, TextTop)
                TextLeft = cdColPos(2) + (PixelCount(myFontSize, 0.5))
                TextTop = RowHeight * (RowCount + 0.3)
                ' CripString cuts the name to fit the column width in cdColSize.
                Call graphic.DrawString(CripString(TotalCards(i).Name, cdColSize(2)), myFont, New SolidBrush(TextColor), _
                TextLeft, TextTop)
                TextLeft = cdColPos(3) + (PixelCount(myFontSize, 0.5))
                TextTop = RowHeight * (RowCount + 0.3)
                Call graphic.DrawString(CripString(GetBankName(TotalCards(i).Bank), cdColSize(3)), myFont, New SolidBrush(TextColor), _
                TextLeft, TextTop)
                ' Unless the row is selected, a negative balance is drawn in red and zero or
                ' positive in black.
                If TextColor <> System.Drawing.Color.White Then
                    If TotalCards(i).InitialResidue(ToMonth - 1) >= 0 Then
                        TextColor = System.Drawing.Color.Black
                    Else
                        TextColor = System.Drawing.Color.Red
                    End If
                End If
                ' RSet pads the formatted amount on the left to twice the column size, which
                ' right-aligns it. The current balance below is handled the same way.
                TextString = (RSet(Format(TotalCards(i).InitialResidue(ToMonth - 1), "#,##0"), cdColSize(4) * 2))
                TextLeft = cdColPos(4)
                TextTop = RowHeight * (RowCount + 0.3)
                Call graphic.DrawString((TextString), myFont, New SolidBrush(TextColor), _
                  TextLeft, TextTop)
                If TextColor <> System.Drawing.Color.White Then
                    If TotalCards(i).CurrentResidue(ToMonth - 1) >= 0 Then
                        TextColor = System.Drawing.Color.Black
                    Else
                        TextColor = System.Drawing.Color.Red
                    End If
                End If
                TextString = (RSet(Format(TotalCards(i).CurrentResidue(ToMonth - 1), "#,##0"), cdColSize(5) * 2))
                TextLeft = cdColPos(5)
                TextTop = RowHeight * (RowCount + 0.3)
                Call graphic.DrawString((TextString), myFont, New SolidBrush(TextColor), _
                  TextLeft, TextTop)
                i = i + 1
                ' Once the list runs out, the remaining rows are left blank.
                If i >= MaxCardCounts Then
                    Exit For
                End If
            End If
        Next RowCount
        VScrollBar.Focus()
    End Sub

    Private Sub Me_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
        ' Any repaint of the form re-arms the timer, so the grid is drawn again on top.
        Timer1.Enabled = True
    End Sub

    Private Sub Setup_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Setup.Click
        Dim BankName As String
        Dim newBankID As Integer
        If CardText.Text = "" Then
            MsgBox("カード名称を指定してください。", MsgBoxStyle.Exclamation)
            Timer1.Enabled = True
            Exit Sub
        End If
        Dim i As Integer
        Dim n1 As String
        Dim n2 As Long
        n1 = CardText.Text
        ' The name must differ from every entry in the list, including soft-deleted ones.
        For i = 0 To MaxCardCounts - 1
            If n1 = TotalCards(i).Name Then
                MsgBox("「" & n1 & "」は既に登録済です。", MsgBoxStyle.Exclamation)
                Timer1.Enabled = True
                Exit Sub
            End If
        Next i
        BankName = ""
        If BankCombo.Text = "" Then
            MsgBox("口座名称を指定してください。", MsgBoxStyle.Exclamation)
            Exit Sub
        End If
        ' The bank is looked up by display name. If two banks share a name, the last match
        ' supplies the ID.
        For i = 0 To BankCounts - 1
            If BankCombo.Text = Bank(i).Name Then
                BankName = BankCombo.Text
                newBankID = Bank(i).ID
            End If
        Next i
        If BankName = "" Then
            MsgBox("口座名称が未定義です。", MsgBoxStyle.Exclamation)
            Exit Sub
        End If
        If CreditText.Text <> "" Then
            If IsNumeric(CreditText.Text) Then
                ' CLng rounds a decimal entry to a whole number.
                n2 = CLng(CreditText.Text)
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

        ' The new card is appended at index MaxCardCounts, which still holds the old count. Each
        ' month array gets 12 slots, one per month.
        ReDim Preserve TotalCards(0 To MaxCardCounts)
        ReDim Preserve TotalCards(MaxCardCounts).InitialResidue(0 To 11)
        ReDim Preserve TotalCards(MaxCardCounts).CurrentResidue(0 To 11)
        ReDim Preserve TotalCards(MaxCardCounts).Defined(0 To 11)
        ReDim Preserve ReNewTable(0 To MaxCardCounts)

        TotalCards(MaxCardCounts).ID = MaxID + 1
        MaxID = MaxID + 1
        TotalCards(MaxCardCounts).Name = n1
        TotalCards(MaxCardCounts).Bank = newBankID
        ' Only the current month is defined. Its initial and current balances both start at the
        ' entered amount, and the other 11 months are zero and undefined.
        For i = 0 To 11
            If i <> ToMonth - 1 Then
                TotalCards(MaxCardCounts).InitialResidue(i) = 0
                TotalCards(MaxCardCounts).CurrentResidue(i) = 0
                TotalCards(MaxCardCounts).Defined(i) = False
            Else
                TotalCards(MaxCardCounts).InitialResidue(i) = n2
                TotalCards(MaxCardCounts).CurrentResidue(i) = n2
                TotalCards(MaxCardCounts).Defined(i) = True
            End If
        Next i
        ' The new card gets an identity entry in ReNewTable, the same as cards loaded at startup.
        ReNewTable(MaxCardCounts).oldName = TotalCards(MaxCardCounts).Name
        ReNewTable(MaxCardCounts).oldID = TotalCards(MaxCardCounts).ID
        ReNewTable(MaxCardCounts).newName = TotalCards(MaxCardCounts).Name
        ReNewTable(MaxCardCounts).newID = TotalCards(MaxCardCounts).ID
        ReNewTable(MaxCardCounts).newGroup = TotalCards(MaxCardCounts).Bank
        ReNewTable(MaxCardCounts).newValue = TotalCards(MaxCardCounts).InitialResidue(ToMonth - 1)
        MaxCardCounts = MaxCardCounts + 1
        VScrollBar.Maximum = MaxCardCounts - cdRows
        VScrollBar.Minimum = 0
        VScrollBar.Visible = MaxCardCounts > cdRows
        If VScrollBar.Visible = True Then
            ' The view jumps to the end so the new card is visible. For example, with 12 cards and
            ' cdRows of 10, TopRow becomes 2 and rows 3 to 12 are shown.
            TopRow = MaxCardCounts - cdRows
            VScrollBar.Value = TopRow
        Else
            TopRow = 0
        End If
        Renew = True
        IDText.Text = ""
        CardText.Text = ""
        CreditText.Text = ""
        BankCombo.Text = ""
        SelRow = -1
        Timer1.Enabled = True
    End Sub

    Private Sub Edit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Edit.Click
        Dim newCredit As Long
        Dim i As Integer
        If SelRow < 0 Then Exit Sub
        ' Soft-deleted cards cannot be edited.
        If TotalCards(TopRow + SelRow).Defined(ToMonth - 1) = False Then
            Exit Sub
        Else
            Dim n1 As Integer
            Dim oldBankName As String
            Dim BankName As String
            Dim newBankID As Integer
            Dim newName As String
            ' The ID comes from IDText, which Timer1_Tick filled from the selected card. All later
            ' lookups go by this ID, not by row.
            n1 = IDText.Text

            If CardText.Text = "" Then
                MsgBox("カード名称を指定してください。", MsgBoxStyle.Exclamation)
                Exit Sub

            Else
                For i = 0 To MaxCardCounts - 1
                    ' The card's own ID is skipped, so saving an unchanged name is allowed.
                    If CardText.Text = TotalCards(i).Name And n1 <> TotalCards(i).ID Then
                        MsgBox("「" & CardText.Text & "」は既に登録済です。", MsgBoxStyle.Exclamation)
                        Timer1.Enabled = True
                        Exit Sub
                    End If
                Next i
                oldBankName = GetBankName(TotalCards((TopRow + SelRow)).Bank)
                ' Once CheckUsedCodes reports the card as in use, its name and balance can still
                ' change but its bank cannot.
                If CheckUsedCodes(clCard, n1) = True AndAlso BankCombo.Text <> oldBankName Then
                    MsgBox("使用中のカードの口座は変更できません。")
                    Timer1.Enabled = True
                    Exit Sub
                End If
                newName = CardText.Text
                BankName = BankCombo.Text
                newBankID = GetBankID(BankName)
            End If

            If CreditText.Text <> "" Then
                If IsNumeric(CreditText.Text) Then
                    newCredit = CLng(CreditText.Text)

                Else
                    MsgBox("予算金額が不正です。")
                    Timer1.Enabled = True
                    Exit Sub
                End If
            Else
                MsgBox("予算金額を指定してください。")
                Timer1.Enabled = True
                Exit Sub
            End If
            Dim oldCredit As Long
            Dim oldResidue As Long
            ' The current balance moves by the same amount as the initial balance. For example,
            ' with an initial balance of 1000, a current balance of 700 and a new initial balance
            ' of 1500, the current balance becomes 1500 - 1000 + 700 = 1200.
            For i = 0 To MaxCardCounts - 1
                If TotalCards(i).ID = n1 Then
                    oldCredit = TotalCards((i)).InitialResidue((ToMonth - 1))
                    oldResidue = TotalCards((i)).CurrentResidue((ToMonth - 1))

                    TotalCards((i)).Name = newName
                    TotalCards((i)).Bank = newBankID
                    TotalCards((i)).InitialResidue((ToMonth - 1)) = newCredit
                    TotalCards((i)).CurrentResidue((ToMonth - 1)) = newCredit - oldCredit + oldResidue
                    Exit For
                End If
            Next i
            ' The mapping is matched on newID. A soft-deleted card has newID 0, so it is not
            ' touched.
            For i = 0 To MaxCardCounts - 1
                If ReNewTable(i).newID = n1 Then
                    ReNewTable(i).newName = newName
                    ReNewTable(i).newValue = newCredit
                    ReNewTable(i).newGroup = newBankID
                End If
            Next i
            Renew = True
            IDText.Text = ""
            CardText.Text = ""
            CreditText.Text = ""
            BankCombo.Text = ""
            SelRow = -1
            Timer1.Enabled = True
            Exit Sub
        End If
    End Sub

    Private Sub Cancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel.Click
        IDText.Text = ""
        CardText.Text = ""
        CreditText.Text = ""
        BankCombo.SelectedIndex = -1
        ' The text fields are cleared even when nothing is selected. Only an active selection also
        ' disables the panels and redraws.
        If SelRow < 0 Then Exit Sub
        SelRow = 0 - (TopRow + SelRow)
        If SelRow >= 0 Then
            SelRow = -1
        End If
        Panel2.Enabled = False
        Edit.Enabled = False
        IDText.Text = ""
        CardText.Text = ""
        CreditText.Text = ""
        BankCombo.Text = ""
        SelRow = -1
        Timer1.Enabled = True
    End Sub

    Private Sub DeleteButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DeleteButton.Click
        Dim RowNumb As Integer
        ' Acts only when the selection lies within the visible rows.
        If SelRow < 0 OrElse SelRow >= 0 And Not (SelRow < bkRows) Then Exit Sub
        RowNumb = TopRow + SelRow
        ' The button caption picks the action: the delete caption soft-deletes the card and the
        ' other caption restores it. PictureBox1_MouseClick sets the caption from the clicked
        ' card's state.
        If DeleteButton.Text = "削除" Then
            Dim CardID As Integer
            CardID = TotalCards(RowNumb).ID
            ' A card in use cannot be deleted. Its entry is left unchanged.
            If CheckUsedCodes(clCard, CardID) = True Then
                MsgBox("使用中の口座は削除できません。", MsgBoxStyle.Exclamation)
                SelRow = 0 - (TopRow + SelRow)
                Timer1.Enabled = True
                Exit Sub
            End If

            ' Deletion only clears the current month's Defined flag. The entry stays in
            ' TotalCards, and OK_Button_Click leaves it out of Card.
            TotalCards(RowNumb).Defined(ToMonth - 1) = False
            For i = 0 To MaxCardCounts - 1
                ' A newID of 0 records in ReNewTable that this card was removed.
                If ReNewTable(i).oldID = CardID Then ReNewTable(i).newID = 0
            Next i
            SelRow = 0 - (TopRow + SelRow)
            Panel2.Enabled = False
            Edit.Enabled = False
            IDText.Text = ""
            CardText.Text = ""
            CreditText.Text = ""
            BankCombo.Text = ""
            SelRow = -1
            Timer1.Enabled = True
        Else
            TotalCards(RowNumb).Defined(ToMonth - 1) = True
            For i = 0 To MaxCardCounts - 1
                ' The restored card maps to itself again.
                If ReNewTable(i).oldID = TotalCards(RowNumb).ID Then ReNewTable(i).newID = TotalCards(RowNumb).ID
            Next i
            DeleteButton.Text = "削除"
            Panel2.Enabled = False
            Edit.Enabled = False
            IDText.Text = ""
            CardText.Text = ""
            CreditText.Text = ""
            BankCombo.Text = ""
            SelRow = -1
            Timer1.Enabled = True
        End If

    End Sub

    Private Sub UpButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UpButton.Click
        Dim CurrRow As Integer
        CurrRow = TopRow + SelRow
        ' Only defined cards move, and never past the first entry of the list.
        If SelRow < 1 Or CurrRow <= 0 Then Exit Sub
        If TotalCards(TopRow + SelRow).Defined(ToMonth - 1) = False Then Exit Sub
        ' The two neighbouring entries are copied out and written back crossed. Clone gives every
        ' entry its own month arrays, so the swapped entries never share an array.
        ReDim NewTotalCards(0 To 1)
        NewTotalCards(0).ID = TotalCards(CurrRow).ID
        NewTotalCards(0).Name = TotalCards(CurrRow).Name
        NewTotalCards(0).Bank = TotalCards(CurrRow).Bank
        NewTotalCards(0).InitialResidue = TotalCards(CurrRow).InitialResidue.Clone
        NewTotalCards(0).CurrentResidue = TotalCards(CurrRow).CurrentResidue.Clone
        NewTotalCards(0).Defined = TotalCards(CurrRow).Defined.Clone

        NewTotalCards(1).ID = TotalCards(CurrRow - 1).ID
        NewTotalCards(1).Name = TotalCards(CurrRow - 1).Name
        NewTotalCards(1).Bank = TotalCards(CurrRow - 1).Bank
        NewTotalCards(1).InitialResidue = TotalCards(CurrRow - 1).InitialResidue.Clone
        NewTotalCards(1).CurrentResidue = TotalCards(CurrRow - 1).CurrentResidue.Clone
        NewTotalCards(1).Defined = TotalCards(CurrRow - 1).Defined.Clone

        TotalCards(CurrRow - 1).ID = NewTotalCards(0).ID
        TotalCards(CurrRow - 1).Name = NewTotalCards(0).Name
        TotalCards(CurrRow - 1).Bank = NewTotalCards(0).Bank
        TotalCards(CurrRow - 1).InitialResidue = NewTotalCards(0).InitialResidue.Clone
        TotalCards(CurrRow - 1).CurrentResidue = NewTotalCards(0).CurrentResidue.Clone
        TotalCards(CurrRow - 1).Defined = NewTotalCards(0).Defined.Clone

        TotalCards(CurrRow).ID = NewTotalCards(1).ID
        TotalCards(CurrRow).Name = NewTotalCards(1).Name
        TotalCards(CurrRow).Bank = NewTotalCards(1).Bank
        TotalCards(CurrRow).InitialResidue = NewTotalCards(1).InitialResidue.Clone
        TotalCards(CurrRow).CurrentResidue = NewTotalCards(1).CurrentResidue.Clone
        TotalCards(CurrRow).Defined = NewTotalCards(1).Defined.Clone

        ' The selection follows the moved card up by one row.
        SelRow = SelRow - 1
        If SelRow < 0 AndAlso TopRow > 0 Then
            SelRow = 0
            TopRow = TopRow - 1
            VScrollBar.Value = TopRow
        End If
        Timer1.Enabled = True
    End Sub

    Private Sub DownButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DownButton.Click
        Dim CurrRow As Integer
        CurrRow = TopRow + SelRow
        ' A card cannot move down from the last entry, and a soft-deleted card cannot move at all.
        If SelRow < 0 OrElse CurrRow >= (MaxCardCounts - 1) OrElse TotalCards(TopRow + SelRow).Defined(ToMonth - 1) = False Then Exit Sub
        ReDim NewTotalCards(0 To 1)
        NewTotalCards(0).ID = TotalCards(CurrRow).ID
        NewTotalCards(0).Name = TotalCards(CurrRow).Name
        NewTotalCards(0).Bank = TotalCards(CurrRow).Bank
        NewTotalCards(0).InitialResidue = TotalCards(CurrRow).InitialResidue.Clone
        NewTotalCards(0).CurrentResidue = TotalCards(CurrRow).CurrentResidue.Clone
        NewTotalCards(0).Defined = TotalCards(CurrRow).Defined.Clone
        NewTotalCards(1).ID = TotalCards(CurrRow + 1).ID
        NewTotalCards(1).Name = TotalCards(CurrRow + 1).Name
        NewTotalCards(1).Bank = TotalCards(CurrRow + 1).Bank
        NewTotalCards(1).InitialResidue = TotalCards(CurrRow + 1).InitialResidue.Clone
        NewTotalCards(1).CurrentResidue = TotalCards(CurrRow + 1).CurrentResidue.Clone
        NewTotalCards(1).Defined = TotalCards(CurrRow + 1).Defined.Clone

        TotalCards(CurrRow + 1).ID = NewTotalCards(0).ID
        TotalCards(CurrRow + 1).Name = NewTotalCards(0).Name
        TotalCards(CurrRow + 1).Bank = NewTotalCards(0).Bank
        TotalCards(CurrRow + 1).InitialResidue = NewTotalCards(0).InitialResidue.Clone
        TotalCards(CurrRow + 1).CurrentResidue = NewTotalCards(0).CurrentResidue.Clone
        TotalCards(CurrRow + 1).Defined = NewTotalCards(0).Defined.Clone

        TotalCards(CurrRow).ID = NewTotalCards(1).ID
        TotalCards(CurrRow).Name = NewTotalCards(1).Name
        TotalCards(CurrRow).Bank = NewTotalCards(1).Bank
        TotalCards(CurrRow).InitialResidue = NewTotalCards(1).InitialResidue.Clone
        TotalCards(CurrRow).CurrentResidue = NewTotalCards(1).CurrentResidue.Clone
        TotalCards(CurrRow).Defined = NewTotalCards(1).Defined.Clone

        ' If the card moves below the last visible row, the view scrolls down one row. The
        ' selection then stays on the bottom row, still pointing at the moved card.
        SelRow = SelRow + 1
        If SelRow > (cdRows - 1) AndAlso TopRow < VScrollBar.Maximum Then
            SelRow = SelRow - 1
            TopRow = TopRow + 1
            VScrollBar.Value = TopRow
        End If
        Timer1.Enabled = True
    End Sub

    Private Sub EndButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EndButton.Click
        ' Ends editing: it clears the selection and fields, resets the delete caption and turns
        ' the move buttons back on.
        If SelRow < 0 Then Exit Sub
        SelRow = -1
        Panel2.Enabled = False
        Edit.Enabled = False
        DeleteButton.Text = "削除"
        UpButton.Enabled = True
        DownButton.Enabled = True
        IDText.Text = ""
        CardText.Text = ""
        CreditText.Text = ""
        BankCombo.Text = ""
        Timer1.Enabled = True
    End Sub

    Private Sub VScrollBar1_Scroll(ByVal sender As Object, _
    ByVal e As System.Windows.Forms.ScrollEventArgs) Handles VScrollBar.Scroll
        Dim v As Integer
        v = TopRow
        TopRow = VScrollBar.Value
        ' SelRow is shifted against the scroll so TopRow + SelRow still names the same card. For
        ' example, if TopRow goes from 2 to 5, a SelRow of 4 becomes 1. The selection may leave
        ' the visible range and simply not be highlighted.
        SelRow = SelRow + (v - TopRow)
        Timer1.Enabled = True

    End Sub

    Private Sub PictureBox1_MouseWheel(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PictureBox1.MouseWheel

        If VScrollBar.Visible = False Then Exit Sub
        Dim newVal As Integer
        Dim oldVal As Integer
        ' Wheel-up (positive Delta) lowers the value by the system's lines-per-notch setting. For
        ' example, a value of 3 with 3 lines per notch gives 0, and the result is then clamped to
        ' the scroll range.
        newVal = VScrollBar.Value - System.Math.Sign(e.Delta) * SystemInformation.MouseWheelScrollLines
        'Adjust our position if we are out of range.
        If newVal > VScrollBar.Maximum Then
            newVal = VScrollBar.Maximum
        End If
        If newVal < VScrollBar.Minimum Then
            newVal = VScrollBar.Minimum
        End If
        If newVal >= VScrollBar.Minimum And newVal <> TopRow Then
            VScrollBar.Value = newVal
            oldVal = TopRow
            TopRow = VScrollBar.Value
            ' Keeps the selection on the same card, in the same way as VScrollBar1_Scroll.
            SelRow = SelRow + (oldVal - TopRow)
            Timer1.Enabled = True
        End If

    End Sub

    Private Sub PictureBox1_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PictureBox1.MouseClick
        Dim RowClick As Integer
        ' Only left clicks are handled.
        If e.Button = Windows.Forms.MouseButtons.Left = False Then Exit Sub
        ' The header occupies row 0, so one is subtracted. For example, with a RowHeight of 20, Y
        ' = 45 gives Int(2.25) - 1 = 1, the second visible data row. Clicks on the header give -1
        ' and are ignored.
        RowClick = Int(e.Y / RowHeight) - 1
        If RowClick >= 0 And TopRow + RowClick < MaxCardCounts Then
            ' Clicking the selected row again deselects it. -MaxCardCounts is negative, which
            ' every handler reads as no selection.
            If RowClick = SelRow Then
                SelRow = 0 - MaxCardCounts
                Panel2.Enabled = False
                Edit.Enabled = False
                BankCombo.Text = ""
                DeleteButton.Text = "削除"

            ElseIf TotalCards(TopRow + RowClick).Defined(ToMonth - 1) = True Then
                SelRow = RowClick
                Panel2.Enabled = True
                Edit.Enabled = True
                BankCombo.Text = GetBankName(TotalCards(TopRow + RowClick).Bank)
                DeleteButton.Text = "削除"
                UpButton.Enabled = True
                DownButton.Enabled = True
            ElseIf TotalCards(TopRow + RowClick).Defined(ToMonth - 1) = False Then
                SelRow = RowClick
                Panel2.Enabled = True
                Edit.Enabled = False
                BankCombo.Text = GetBankName(TotalCards(TopRow + RowClick).Bank)
                DeleteButton.Text = "復元"
                UpButton.Enabled = False
                DownButton.Enabled = False
            End If
        End If
        Timer1.Enabled = True
    End Sub

End Class
