''' <summary>
''' Lets the user enter or edit one record in one of four modes chosen by DispStatus (Account,
''' Deposit, Credit, Cash), working on the shared NewTable record and handing the result back in
''' NewData. Load picks the mode's columns, colours and source table, then finds the existing row by
''' its No or builds a blank one. It also sizes the form and creates the Graphics object g on
''' PictureBox1. A one-shot timer draws the two-row grid through g; Paint and most user actions
''' re-arm it. Clicking a cell in the second row opens a helper dialog, with values exchanged
''' through the shared EntryData, EntryGroup and EntryText. OK, Delete and Cancel save the dialog
''' position, dispose g and close.
''' </summary>
Public Class DataEntryDialog
    ''' <summary>
    ''' Drawing surface created from PictureBox1 at the end of Load; Timer1_Tick paints through it
    ''' and every closing path disposes it, so it has to exist before the timer first fires.
    ''' </summary>
    Private g As Graphics

    ''' <summary>
    ''' Pixel height of one grid row (PixelCount for two characters); the picture box is two rows
    ''' high and clicks are mapped to a row by dividing the y position by this value.
    ''' </summary>
    Private LineHeight As Integer
    ''' <summary>
    ''' Character widths of the shown columns, copied in Load from the mode's own size table;
    ''' PixelCount turns them into pixel widths.
    ''' </summary>
    Private ColSize(8) As Integer
    ''' <summary>
    ''' Left pixel edge of each shown column, with ColPos(0) = 0 and ColPos(Cols) the right edge;
    ''' used for grid lines, text placement and click hit-testing.
    ''' </summary>
    Private ColPos(8) As Integer
    ''' <summary>
    ''' InPos, OutPos and ComPos hold the x offsets of the income, expense and comment columns,
    ''' passed to the pop-up dialogs through EntryGroup.
    ''' </summary>
    Private InPos As Integer
    Private OutPos As Integer
    Private ComPos As Integer
    ''' <summary>
    ''' Total grid width in pixels; the form is made 80 pixels wider than this.
    ''' </summary>
    Private TabWidth As Integer
    Private ColTitle(8) As String
    ''' <summary>
    ''' Number of columns actually shown for the current mode.
    ''' </summary>
    Private Cols As Integer
    ''' <summary>
    ''' TtlColor fills the title row and BaseColor clears the whole grid; both are chosen per mode
    ''' in Load.
    ''' </summary>
    Private TtlColor As Color
    Private BaseColor As Color
    ''' <summary>
    ''' Copy of the mode's table array, searched in Load for the row being edited; TableLines holds
    ''' its length.
    ''' </summary>
    Private DispTable() As TableType
    Private TableLines As Integer

    Private Sub OK_Button_Click(sender As Object, e As EventArgs) Handles OK_Button.Click
        ' Empty Item or any -1 field blocks saving. A new row starts with Account, Code and InOut
        ' at -1, so a category and an amount must both be entered; InOut only leaves -1 when an
        ' amount dialog returns OK.
        If NewTable.Item = "" Or NewTable.Account = -1 Or NewTable.Code = -1 _
            Or NewTable.Group = -1 Or NewTable.InOut = -1 Or NewTable.PayCode = -1 _
            Or NewTable.PayGrp = -1 Then
            MsgBox("入力が完了していません。", MsgBoxStyle.Exclamation)
            ' Re-arm the timer so the grid is redrawn once the message box has closed.
            Timer1.Enabled = True
            Exit Sub
        End If
        ' NewTable keeps the category in Code/Group and the counterpart in PayCode/PayGrp, while
        ' NewData orders the two by direction. For Account, InOut 1 puts the counterpart in slot 1
        ' and the category in slot 2, and InOut 2 swaps them. For example, InOut 2 with Code 5
        ' gives Code1 = 5 and Code2 = PayCode.
        If DispStatus = Account Then
            NewData.No = NewTable.No
            NewData.Day = NewTable.Day
            NewData.Item = NewTable.Item
            If NewTable.InOut = 1 Then
                '収入
                NewData.Code1 = NewTable.PayCode
                NewData.Group1 = NewTable.PayGrp
                NewData.Code2 = NewTable.Code
                NewData.Group2 = NewTable.Group
            Else
                '支出
                NewData.Code1 = NewTable.Code
                NewData.Group1 = NewTable.Group
                NewData.Code2 = NewTable.PayCode
                NewData.Group2 = NewTable.PayGrp
            End If
            NewData.Account = NewTable.Account
            NewData.Comment = NewTable.Comment
        ElseIf DispStatus = Deposit Then
            ' Deposit uses the opposite order from Account: InOut 1 puts Code/Group in slot 1 and
            ' PayCode/PayGrp in slot 2.
            NewData.No = NewTable.No
            NewData.Day = NewTable.Day
            NewData.Item = NewTable.Item
            If NewTable.InOut = 1 Then
                '入金
                NewData.Code1 = NewTable.Code
                NewData.Group1 = NewTable.Group
                NewData.Code2 = NewTable.PayCode
                NewData.Group2 = NewTable.PayGrp
            Else
                '出金
                NewData.Code1 = NewTable.PayCode
                NewData.Group1 = NewTable.PayGrp
                NewData.Code2 = NewTable.Code
                NewData.Group2 = NewTable.Group
            End If
            NewData.Account = NewTable.Account
            NewData.Comment = NewTable.Comment
        ElseIf DispStatus = Credit Then
            ' Credit orders the slots the same way as Deposit.
            NewData.No = NewTable.No
            NewData.Day = NewTable.Day
            NewData.Item = NewTable.Item
            If NewTable.InOut = 1 Then
                '引き落とし
                NewData.Code1 = NewTable.Code
                NewData.Group1 = NewTable.Group
                NewData.Code2 = NewTable.PayCode
                NewData.Group2 = NewTable.PayGrp
            Else
                '使用
                NewData.Code1 = NewTable.PayCode
                NewData.Group1 = NewTable.PayGrp
                NewData.Code2 = NewTable.Code
                NewData.Group2 = NewTable.Group
            End If
            NewData.Account = NewTable.Account
            NewData.Comment = NewTable.Comment
        ElseIf DispStatus = Cash Then
            ' Cash orders the slots the same way as Account.
            NewData.No = NewTable.No
            NewData.Day = NewTable.Day
            NewData.Item = NewTable.Item
            If NewTable.InOut = 1 Then
                '収入
                NewData.Code1 = NewTable.PayCode
                NewData.Group1 = NewTable.PayGrp
                NewData.Code2 = NewTable.Code
                NewData.Group2 = NewTable.Group
            Else
                '支出
                NewData.Code1 = NewTable.Code
                NewData.Group1 = NewTable.Group
                NewData.Code2 = NewTable.PayCode
                NewData.Group2 = NewTable.PayGrp
            End If
            NewData.Account = NewTable.Account
            NewData.Comment = NewTable.Comment
        End If
        ' Saving the position lets the next Load reopen the dialog in the same place.
        DialogLeft = Left
        DialogTop = Top
        g.Dispose()
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    ''' <summary>
    ''' Cancel leaves NewData as it was and only reports a Cancel result.
    ''' </summary>
    Private Sub Cancel_Button_Click_1(sender As Object, e As EventArgs) Handles Cancel_Button.Click
        DialogLeft = Left
        DialogTop = Top
        g.Dispose()
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub Delete_Button_Click(sender As Object, e As EventArgs) Handles Delete_Button.Click
        ' Deletion is returned as an OK result. NewData carries the record's No and Day with an
        ' empty Item and -1 for every code and for the amount, the same blank markers
        ' OK_Button_Click refuses to save.
        If MsgBox("伝票番号" & Format(NewTable.No) & "のデータを削除します。", MsgBoxStyle.OkCancel) = MsgBoxResult.Ok Then
            NewData.No = NewTable.No
            NewData.Day = NewTable.Day
            NewData.Item = ""
            NewData.Code1 = -1
            NewData.Group1 = -1
            NewData.Code2 = -1
            NewData.Group2 = -1
            NewData.Account = -1
            NewData.Comment = ""
            DialogLeft = Left
            DialogTop = Top
            g.Dispose()
            Me.DialogResult = System.Windows.Forms.DialogResult.OK
            Me.Close()
        Else
            ' Declining the deletion keeps the dialog open and just redraws the grid.
            Timer1.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' Runs on every close, including the title-bar button; stopping the timer keeps Tick from
    ''' drawing through g after it is disposed.
    ''' </summary>
    Private Sub Me_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        DialogLeft = Left
        DialogTop = Top
        Timer1.Enabled = False
        g.Dispose()
    End Sub

    ''' <summary>
    ''' Settings are copied in a fixed order: mode tables first, then the record, then column
    ''' positions, form size and g, and finally the timer that draws with all of them.
    ''' </summary>
    Private Sub DataEntryDialog_Load(sender As Object, e As EventArgs) Handles Me.Load
        Dim ii, i As Integer

        ' Columns 2 to 8 of the mode's table go to positions 0 to 6 and column 10 to position 7,
        ' so source columns 0, 1 and 9 are not shown. Cols = aCols - 3 counts what remains.
        If DispStatus = Account Then
            Cols = aCols - 3
            For i = 2 To 8
                ColSize(ii) = aColSize(i)
                ColTitle(ii) = aColTitle(i)
                ii += 1
            Next
            ' After the loop ii is 7, so the last shown column sits at position 7.
            ColSize(ii) = aColSize(10)
            ColTitle(ii) = aColTitle(10)
            DispTable = BookTable.Clone
            TtlColor = AccountTitleColor
            BaseColor = AccountColor
            TableLines = DispTable.Length
        ElseIf DispStatus = Deposit Then
            Cols = bCols - 3
            For i = 2 To 8
                ColSize(ii) = bColSize(i)
                ColTitle(ii) = bColTitle(i)
                ii += 1
            Next
            ColSize(ii) = bColSize(10)
            ColTitle(ii) = bColTitle(10)
            DispTable = NoteTable.Clone
            TtlColor = BankTitleColor
            BaseColor = BankColor
            TableLines = DispTable.Length
        ElseIf DispStatus = Credit Then
            Cols = cCols - 3
            For i = 2 To 8
                ColSize(ii) = cColSize(i)
                ColTitle(ii) = cColTitle(i)
                ii += 1
            Next
            ColSize(ii) = cColSize(10)
            ColTitle(ii) = cColTitle(10)
            DispTable = CardTable.Clone
            TtlColor = CardTitleColor
            BaseColor = CardColor
            TableLines = DispTable.Length
        ElseIf DispStatus = Cash Then
            ' Cash copies columns 2 to 7 into positions 0 to 5 and column 9 into position 6, one
            ' column fewer than the other modes.
            Cols = csCols - 3
            For i = 2 To 7
                ColSize(ii) = csColSize(i)
                ColTitle(ii) = csColTitle(i)
                ii += 1
            Next
            ColSize(ii) = csColSize(9)
            ColTitle(ii) = csColTitle(9)
            DispTable = CashTable.Clone
            TtlColor = CashTitleColor
            BaseColor = CashColor
            TableLines = DispTable.Length
        End If

        ' A ShowPosition below DispLines means an existing row is edited: it is located in
        ' DispTable by matching the No of Data(DispIndex(ShowPosition)). Any other position builds
        ' a new blank row.
        If ShowPosition < DispLines Then
            For i = 0 To TableLines - 1
                If DispTable(i).No = Data(DispIndex(ShowPosition)).No Then
                    NewTable = DispTable(i)
                    Exit For
                End If
            Next
        Else
            ' A new row takes index DataCounts, the next free number after GetMaxNo() and today's
            ' day. It gets -1 markers so OK refuses it until it is filled in. Its counterpart
            ' defaults to code 1 of clCash.
            NewTable.Index = DataCounts
            NewTable.No = GetMaxNo() + 1 '新しいデータの場合
            NewTable.Day = ToDay
            NewTable.Item = ""
            NewTable.Account = -1
            NewTable.Code = -1
            NewTable.Group = -1
            NewTable.InOut = -1
            NewTable.PayCode = 1
            NewTable.PayGrp = clCash
            NewTable.Residual = -1
            NewTable.Comment = ""
        End If
        ' In Cash mode the counterpart is fixed to code 1 of clCash, even for an existing row.
        If DispStatus = Cash Then
            NewTable.PayCode = 1
            NewTable.PayGrp = clCash
        End If

        ' ColPos is a running sum of pixel widths. For example, first two columns of 40 and 24
        ' pixels give ColPos 0, 40, 64.
        ColPos(0) = 0
        For i = 1 To Cols
            ColPos(i) = ColPos(i - 1) + PixelCount(myFontSize, ColSize(i - 1))
        Next i
        ' TabWidth adds the same widths as ColPos, so it equals ColPos(Cols).
        TabWidth = 0
        For i = 0 To Cols - 1
            TabWidth += PixelCount(myFontSize, ColSize(i))
        Next

        ' Non-cash modes force Group to the mode's own group, overriding any loaded value. Their
        ' amount and comment columns are 5, 6 and 7, while Cash, having one column fewer, uses 4,
        ' 5 and 6.
        If DispStatus = Account Then
            NewTable.Group = clItem
            InPos = ColPos(5)
            OutPos = ColPos(6)
            ComPos = ColPos(7)
        ElseIf DispStatus = Deposit Then
            NewTable.Group = clBank
            InPos = ColPos(5)
            OutPos = ColPos(6)
            ComPos = ColPos(7)
        ElseIf DispStatus = Credit Then
            NewTable.Group = clCard
            InPos = ColPos(5)
            OutPos = ColPos(6)
            ComPos = ColPos(7)
        ElseIf DispStatus = Cash Then
            NewTable.PayCode = 1
            NewTable.PayGrp = clCash
            InPos = ColPos(4)
            OutPos = ColPos(5)
            ComPos = ColPos(6)
        End If

        ' Every control uses the shared font, so PixelCount(myFontSize, …) matches what is drawn.
        Font = myFont
        OK_Button.Font = myFont
        Cancel_Button.Font = myFont
        Delete_Button.Font = myFont

        ' The grid is two rows: the title row and one data row.
        LineHeight = PixelCount(myFontSize, 2)
        PictureBox1.Width = ColPos(Cols)
        PictureBox1.Height = LineHeight * 2
        Label1.Left = 30
        Label1.Top = 25
        PictureBox1.Top = Label1.Top + Label1.Height + 10
        ' The picture box width equals TabWidth, so this works out to Left = (TabWidth + 80 -
        ' TabWidth) / 2 = 40, with 40 pixels of margin on each side.
        PictureBox1.Left = (TabWidth + 80 - PictureBox1.Width) / 2
        Width = TabWidth + 80
        Height = PictureBox1.Height + 150
        ' Only edit mode shows Delete; the button panel is centred on the form using a width that
        ' depends on whether Delete is visible.
        If ShowCommand = ShowEdit Then
            '修正
            Delete_Button.Visible = True
            TableLayoutPanel1.Left = (Width - TableLayoutPanel1.Width) / 2
            Text = "データ修正"
        ElseIf ShowCommand = ShowEntry Then
            '入力
            Delete_Button.Visible = False
            TableLayoutPanel1.Left = (Width - (TableLayoutPanel1.Width * 0.66)) / 2
            Text = "データ入力"
        End If
        ' The final size is published in DialogWidth and DialogHeight for use outside this form.
        DialogWidth = Width
        DialogHeight = Height
        ' A saved position is reused only when both coordinates are non-negative; otherwise the
        ' form is centred using ScreenWidth and ScreenHeight.
        If DialogTop >= 0 And DialogLeft >= 0 Then
            Top = DialogTop
            Left = DialogLeft
        Else
            Top = (ScreenHeight - Height) / 2
            Left = (ScreenWidth - Width) / 2
        End If
        ' g is created after PictureBox1 has its final size and before the timer starts, because
        ' Tick draws through it.
        g = PictureBox1.CreateGraphics

        ' A 10 ms delay lets the form finish showing before the first draw.
        Timer1.Interval = 10
        Timer1.Enabled = True
    End Sub

    Private Sub Timer1_Tick(sender As Object, e As EventArgs) Handles Timer1.Tick
        ' The timer turns itself off, so each enable produces exactly one redraw.
        Timer1.Enabled = False
        ' The whole box is cleared to the mode colour, then the top half is filled with the title
        ' colour.
        g.Clear(BaseColor)

        Dim p1 As Point
        p1.X = 0
        Dim p2 As Point
        p2.X = PictureBox1.Width
        p1.Y = 0
        p2.Y = PictureBox1.Height / 2

        Using TtlBrush As New SolidBrush(TtlColor)
            g.FillRectangle(TtlBrush, p1.X, p1.Y, p2.X, p2.Y)
        End Using

        ' The horizontal line at half height separates the title row from the data row.
        p1.X = 0
        p2.X = PictureBox1.Width
        p1.Y = PictureBox1.Height / 2
        p2.Y = p1.Y
        g.DrawLine(Pens.Black, p1, p2)

        p1.Y = 0
        p2.Y = PictureBox1.Height
        ' Only inner separators are drawn (1 to Cols - 1); the outer edges are the box edges.
        For i = 1 To Cols - 1
            p1.X = ColPos(i)
            p2.X = p1.X
            g.DrawLine(Pens.Black, p1, p2)
        Next

        Dim sx As Integer
        p1.Y = LineHeight * 0.3
        For i = 0 To Cols - 1
            sx = ColTitle(i).Length
            ' Titles are centred in their column. For example, a column from 0 to 60 with a title
            ' 20 pixels wide gives x = 0 + (60 - 20) / 2 = 20.
            p1.X = ColPos(i) + (ColPos(i + 1) - ColPos(i) - PixelCount(myFontSize, sx)) / 2
            g.DrawString(ColTitle(i), myFont, Brushes.Black, p1.X, p1.Y)
        Next

        Dim s As String

        ' Data text starts a quarter row into the second row, mirroring the 0.3-row offset of the
        ' titles.
        p2.Y = LineHeight * 1.25
        Label1.Text = "伝票番号 " & Format(NewTable.No)
        s = Format(NewTable.Day)
        ' Text cells are indented by half a character from the column's left line.
        p2.X = ColPos(0) + PixelCount(myFontSize, 0.5)
        g.DrawString(s, myFont, Brushes.Black, p2.X, p2.Y)
        ' The weekday name comes from the current ToYear and ToMonth combined with the row's own
        ' day.
        s = DayName(ToYear, ToMonth, NewTable.Day)
        p2.X = ColPos(1) + PixelCount(myFontSize, 0.5)
        g.DrawString(s, myFont, Brushes.Black, p2.X, p2.Y)

        Dim z, y As Integer
        ' Account layout: day, weekday, category name from clItem, item, counterpart, income,
        ' expense, comment.
        If DispStatus = Account Then
            ' Names are drawn only for a positive code, so a blank row with -1 leaves the cell
            ' empty.
            If NewTable.Code > 0 Then
                z = NewTable.Code
                s = CripString(GetGroupCodeName(clItem, z), ColSize(2))
                p2.X = ColPos(2) + PixelCount(myFontSize, 0.5)
                g.DrawString(s, myFont, Brushes.Black, p2.X, p2.Y)
            End If
            s = CripString(NewTable.Item, ColSize(3))
            p2.X = ColPos(3) + PixelCount(myFontSize, 0.5)
            g.DrawString(s, myFont, Brushes.Black, p2.X, p2.Y)
            ' The counterpart is looked up by its own group and code; a group of 0 or less leaves
            ' the cell blank.
            If NewTable.PayGrp > 0 Then
                y = NewTable.PayGrp
                z = NewTable.PayCode
                s = CripString(GetGroupCodeName(y, z), ColSize(4))
                p2.X = ColPos(4) + PixelCount(myFontSize, 0.5)
                g.DrawString(s, myFont, Brushes.Black, p2.X, p2.Y)
            End If
            ' The amount appears in the income column only when InOut is 1 and in the expense
            ' column only when it is 2; -1 draws nothing. RSet pads it to twice ColSize
            ' characters, so with ColSize 6 the text 12,345 is right-aligned in 12 characters from
            ' the column's left edge.
            If NewTable.InOut = 1 Then
                s = RSet(Format(NewTable.Account, "#,##0"), ColSize(5) * 2)
                p2.X = ColPos(5)
                g.DrawString(s, myFont, Brushes.Black, p2.X, p2.Y)
            ElseIf NewTable.InOut = 2 Then
                s = RSet(Format(NewTable.Account, "#,##0"), ColSize(6) * 2)
                p2.X = ColPos(6)
                g.DrawString(s, myFont, Brushes.Black, p2.X, p2.Y)
            End If
            ' The comment is drawn in full without trimming to the column width.
            s = NewTable.Comment
            p2.X = ColPos(7) + PixelCount(myFontSize, 0.5)
            g.DrawString(s, myFont, Brushes.Black, p2.X, p2.Y)
        ElseIf DispStatus = Deposit Then
            ' Deposit layout differs from Account: column 2 is the bank name from clBank, column 3
            ' the counterpart and column 4 the item.
            If NewTable.Code > 0 Then
                z = NewTable.Code
                s = CripString(GetGroupCodeName(clBank, z), ColSize(2))
                p2.X = ColPos(2) + PixelCount(myFontSize, 0.5)
                g.DrawString(s, myFont, Brushes.Black, p2.X, p2.Y)
            End If
            If NewTable.PayGrp > 0 Then
                z = NewTable.PayCode
                y = NewTable.PayGrp
                s = CripString(GetGroupCodeName(y, z), ColSize(3))
                p2.X = ColPos(3) + PixelCount(myFontSize, 0.5)
                g.DrawString(s, myFont, Brushes.Black, p2.X, p2.Y)
            End If
            s = CripString(NewTable.Item, ColSize(4))
            p2.X = ColPos(4) + PixelCount(myFontSize, 0.5)
            g.DrawString(s, myFont, Brushes.Black, p2.X, p2.Y)

            If NewTable.InOut = 1 Then
                s = RSet(Format(NewTable.Account, "#,##0"), ColSize(5) * 2)
                p2.X = ColPos(5)
                g.DrawString(s, myFont, Brushes.Black, p2.X, p2.Y)
            ElseIf NewTable.InOut = 2 Then
                s = RSet(Format(NewTable.Account, "#,##0"), ColSize(6) * 2)
                p2.X = ColPos(6)
                g.DrawString(s, myFont, Brushes.Black, p2.X, p2.Y)
            End If
            s = NewTable.Comment
            p2.X = ColPos(7) + PixelCount(myFontSize, 0.5)
            g.DrawString(s, myFont, Brushes.Black, p2.X, p2.Y)
        ElseIf DispStatus = Credit Then
            ' Credit follows the Deposit layout, with the card name from clCard in column 2.
            If NewTable.Code > 0 Then
                z = NewTable.Code
                s = CripString(GetGroupCodeName(clCard, z), ColSize(2))
                p2.X = ColPos(2) + PixelCount(myFontSize, 0.5)
                g.DrawString(s, myFont, Brushes.Black, p2.X, p2.Y)
            End If
            If NewTable.PayGrp > 0 Then
                z = NewTable.PayCode
                y = NewTable.PayGrp
                s = CripString(GetGroupCodeName(y, z), ColSize(3))
                p2.X = ColPos(3) + PixelCount(myFontSize, 0.5)
                g.DrawString(s, myFont, Brushes.Black, p2.X, p2.Y)
            End If
            s = CripString(NewTable.Item, ColSize(4))
            p2.X = ColPos(4) + PixelCount(myFontSize, 0.5)
            g.DrawString(s, myFont, Brushes.Black, p2.X, p2.Y)

            If NewTable.InOut = 1 Then
                s = RSet(Format(NewTable.Account, "#,##0"), ColSize(5) * 2)
                p2.X = ColPos(5)
                g.DrawString(s, myFont, Brushes.Black, p2.X, p2.Y)
            ElseIf NewTable.InOut = 2 Then
                s = RSet(Format(NewTable.Account, "#,##0"), ColSize(6) * 2)
                p2.X = ColPos(6)
                g.DrawString(s, myFont, Brushes.Black, p2.X, p2.Y)
            End If
            s = NewTable.Comment
            p2.X = ColPos(7) + PixelCount(myFontSize, 0.5)
            g.DrawString(s, myFont, Brushes.Black, p2.X, p2.Y)
        ElseIf DispStatus = Cash Then
            ' Cash takes the category name from the row's own Group, since Cash does not force it.
            ' The item is in column 3, the amounts in 4 and 5 and the comment in 6.
            If NewTable.Code > 0 Then
                z = NewTable.Code
                y = NewTable.Group
                s = CripString(GetGroupCodeName(y, z), ColSize(2))
                p2.X = ColPos(2) + PixelCount(myFontSize, 0.5)
                g.DrawString(s, myFont, Brushes.Black, p2.X, p2.Y)
            End If
            s = CripString(NewTable.Item, ColSize(3))
            p2.X = ColPos(3) + PixelCount(myFontSize, 0.5)
            g.DrawString(s, myFont, Brushes.Black, p2.X, p2.Y)

            If NewTable.InOut = 1 Then
                s = RSet(Format(NewTable.Account, "#,##0"), ColSize(4) * 2)
                p2.X = ColPos(4)
                g.DrawString(s, myFont, Brushes.Black, p2.X, p2.Y)
            ElseIf NewTable.InOut = 2 Then
                s = RSet(Format(NewTable.Account, "#,##0"), ColSize(5) * 2)
                p2.X = ColPos(5)
                g.DrawString(s, myFont, Brushes.Black, p2.X, p2.Y)
            End If
            s = NewTable.Comment
            p2.X = ColPos(6) + PixelCount(myFontSize, 0.5)
            g.DrawString(s, myFont, Brushes.Black, p2.X, p2.Y)
        End If

    End Sub

    ''' <summary>
    ''' Painting the form erases what was drawn through g, so each repaint re-arms the timer to draw
    ''' the grid again.
    ''' </summary>
    Private Sub Me_Paint(sender As Object, e As PaintEventArgs) Handles Me.Paint
        Timer1.Enabled = True
    End Sub

    Private Sub PictureBox1_MouseClick(sender As Object, e As MouseEventArgs) Handles PictureBox1.MouseClick
        ' Anything but a left click skips straight to the redraw at M0.
        If e.Button <> MouseButtons.Left Then GoTo M0
        Dim LineIndex As Integer
        ' Row index from the y position. With LineHeight 30, y = 45 gives 1.5, which Int turns
        ' into 1, the data row; the title row gives 0 and is ignored.
        LineIndex = Int(e.Y / LineHeight)
        If LineIndex <> 1 Then GoTo M0

        ' The position is saved before child dialogs open, since they may place themselves using
        ' it.
        DialogLeft = Left
        DialogTop = Top
        Dim i As Integer
        ' Account hit-testing uses <= on the right edge, so a click on a shared boundary pixel
        ' goes to the left column; Exit For stops at the first match.
        If DispStatus = Account Then
            For i = 0 To Cols - 1
                If e.X >= ColPos(i) And e.X <= ColPos(i + 1) Then
                    Select Case i
                        ' Either date column opens the calendar, which leaves the chosen day in
                        ' ToDay; cancelling keeps the old day.
                        Case 0, 1
                            If CalenderDialog.ShowDialog <> System.Windows.Forms.DialogResult.OK Then Exit For
                            NewTable.Day = ToDay
                        Case 2
                            ' The current code goes out in EntryData, and on OK the chosen code
                            ' and group come back in EntryData and EntryGroup.
                            EntryData = NewTable.Code
                            If SelectCodeDialog.ShowDialog <> System.Windows.Forms.DialogResult.OK Then Exit For
                            NewTable.Code = EntryData
                            NewTable.Group = EntryGroup
                        Case 3
                            ' An item can only be chosen once a category exists. The loop reopens
                            ' the item dialog until an item is accepted or the dialog is
                            ' cancelled.
                            If NewTable.Code > 0 Then
                                Do
                                    EntryData = NewTable.Code
                                    EntryGroup = NewTable.Group
                                    EntryText = NewTable.Item
                                    If SelectItemDialog.ShowDialog <> System.Windows.Forms.DialogResult.OK Then Exit For

                                    ' A negative EntryData means the text was typed as a new item.
                                    ' AddNewItem must return 0 or more for it to be accepted;
                                    ' otherwise the grid is redrawn and the dialog opens again.
                                    If EntryData < 0 Then
                                        If AddNewItem(NewTable.Group, NewTable.Code, EntryText) >= 0 Then
                                            NewTable.Item = EntryText
                                            Exit For
                                        Else
                                            Timer1.Enabled = True
                                        End If
                                    Else
                                        NewTable.Item = EntryText
                                        Exit For
                                    End If
                                Loop
                            End If
                            ' Reached only when no category is set, because every accepted item or
                            ' cancel leaves through Exit For first.
                            MsgBox("科目を指定してください。", MsgBoxStyle.Exclamation)
                        Case 4
                            ' PaymentType and EntryText configure the shared payment dialog for
                            ' this column before it opens.
                            PaymentType = "bank,card"
                            EntryGroup = NewTable.PayGrp
                            EntryText = "支払科目"
                            If SelectPaymentDialog.ShowDialog <> System.Windows.Forms.DialogResult.OK Then Exit For
                            NewTable.PayCode = EntryData
                            NewTable.PayGrp = EntryGroup
                        Case 5
                            ' When the row already has this direction, its amount is edited.
                            ' Otherwise the calculator starts at 0 and InOut switches only on OK,
                            ' so the amount for the other direction is replaced rather than kept.
                            EntryGroup = InPos
                            If NewTable.InOut = 1 Then
                                EntryData = NewTable.Account
                                If Calcurater.ShowDialog <> System.Windows.Forms.DialogResult.OK Then Exit For
                                NewTable.Account = EntryData
                            Else
                                EntryData = 0
                                If Calcurater.ShowDialog = System.Windows.Forms.DialogResult.OK Then
                                    NewTable.Account = EntryData
                                    NewTable.InOut = 1
                                End If
                            End If
                        Case 6
                            EntryGroup = OutPos
                            If NewTable.InOut = 2 Then
                                EntryData = NewTable.Account
                                If Calcurater.ShowDialog <> System.Windows.Forms.DialogResult.OK Then Exit For
                                NewTable.Account = EntryData
                            Else
                                EntryData = 0
                                If Calcurater.ShowDialog = System.Windows.Forms.DialogResult.OK Then
                                    NewTable.Account = EntryData
                                    NewTable.InOut = 2
                                End If
                            End If
                        ' The comment is edited in the text dialog and is kept only on OK.
                        Case 7
                            EntryGroup = ComPos
                            EntryText = NewTable.Comment
                            If EnterTextDialog.ShowDialog = System.Windows.Forms.DialogResult.OK Then
                                NewTable.Comment = EntryText
                            End If
                    End Select
                    ' Only one column can match a click, so the search ends here.
                    Exit For
                End If
            Next i
        ElseIf DispStatus = Deposit Then
            ' These modes test with < on the right edge, so columns never overlap, and Continue
            ' For after a cancel finds no further match.
            For i = 0 To Cols - 1
                If e.X >= ColPos(i) And e.X < ColPos(i + 1) Then
                    Select Case i
                        Case 0, 1
                            If CalenderDialog.ShowDialog <> System.Windows.Forms.DialogResult.OK Then Continue For
                            NewTable.Day = ToDay
                        Case 2
                            EntryData = NewTable.Code
                            If SelectBankDialog.ShowDialog <> System.Windows.Forms.DialogResult.OK Then Continue For
                            NewTable.Code = EntryData
                        Case 3
                            ' The counterpart is chosen from SelectAllDialog, returning both code
                            ' and group.
                            EntryData = NewTable.PayCode
                            EntryGroup = NewTable.PayGrp
                            If SelectAllDialog.ShowDialog <> System.Windows.Forms.DialogResult.OK Then Continue For
                            NewTable.PayCode = EntryData
                            NewTable.PayGrp = EntryGroup
                        Case 4
                            ' In Deposit the item belongs to the counterpart, so the lookup uses
                            ' PayCode and PayGrp. GoTo M1 leaves the loop and the Select together.
                            If NewTable.PayCode > 0 Then
                                Do
                                    EntryData = NewTable.PayCode
                                    EntryGroup = NewTable.PayGrp
                                    EntryText = NewTable.Item
                                    If SelectItemDialog.ShowDialog <> System.Windows.Forms.DialogResult.OK Then GoTo M1

                                    If EntryData < 0 Then
                                        If AddNewItem(NewTable.PayGrp, NewTable.PayCode, EntryText) >= 0 Then
                                            NewTable.Item = EntryText
                                            GoTo M1
                                        Else
                                            Timer1.Enabled = True
                                        End If
                                    Else
                                        NewTable.Item = EntryText
                                        GoTo M1
                                    End If
                                Loop
                            End If
                            ' Shown only when no counterpart is set, since every other path jumps
                            ' to M1.
                            MsgBox("科目を指定してください。", MsgBoxStyle.Exclamation)
                            Continue For
                        Case 5
                            EntryGroup = InPos
                            If NewTable.InOut = 1 Then
                                EntryData = NewTable.Account
                                If Calcurater.ShowDialog <> System.Windows.Forms.DialogResult.OK Then Continue For
                                NewTable.Account = EntryData
                            Else
                                EntryData = 0
                                If Calcurater.ShowDialog = System.Windows.Forms.DialogResult.OK Then
                                    NewTable.Account = EntryData
                                    NewTable.InOut = 1
                                End If
                            End If
                        Case 6
                            EntryGroup = OutPos
                            If NewTable.InOut = 2 Then
                                EntryData = NewTable.Account
                                If Calcurater.ShowDialog <> System.Windows.Forms.DialogResult.OK Then Continue For
                                NewTable.Account = EntryData
                            Else
                                EntryData = 0
                                If Calcurater.ShowDialog = System.Windows.Forms.DialogResult.OK Then
                                    NewTable.Account = EntryData
                                    NewTable.InOut = 2
                                End If
                            End If
                        Case 7
                            EntryGroup = ComPos
                            EntryText = NewTable.Comment
                            If EnterTextDialog.ShowDialog = System.Windows.Forms.DialogResult.OK Then
                                NewTable.Comment = EntryText
                            End If
                    End Select
                End If
M1:
            Next i
        ElseIf DispStatus = Credit Then
            For i = 0 To Cols - 1
                If e.X >= ColPos(i) And e.X < ColPos(i + 1) Then
                    Select Case i
                        Case 0, 1
                            If CalenderDialog.ShowDialog <> System.Windows.Forms.DialogResult.OK Then Continue For
                            NewTable.Day = ToDay
                        Case 2
                            EntryData = NewTable.Code
                            If SelectCardDialog.ShowDialog <> System.Windows.Forms.DialogResult.OK Then Continue For
                            NewTable.Code = EntryData
                        Case 3
                            ' Credit picks its counterpart through the payment dialog, configured
                            ' with "code,bank" and its own title text.
                            PaymentType = "code,bank"
                            EntryGroup = NewTable.PayGrp
                            EntryText = "科目選択"
                            If SelectPaymentDialog.ShowDialog <> System.Windows.Forms.DialogResult.OK Then Continue For
                            NewTable.PayCode = EntryData
                            NewTable.PayGrp = EntryGroup
                        Case 4
                            ' As in Deposit, the Credit item hangs off the counterpart; GoTo M2
                            ' ends the search after a choice or a cancel.
                            If NewTable.PayCode > 0 Then
                                Do
                                    EntryData = NewTable.PayCode
                                    EntryGroup = NewTable.PayGrp
                                    EntryText = NewTable.Item
                                    If SelectItemDialog.ShowDialog <> System.Windows.Forms.DialogResult.OK Then GoTo M2

                                    If EntryData < 0 Then
                                        If AddNewItem(NewTable.PayGrp, NewTable.PayCode, EntryText) >= 0 Then
                                            NewTable.Item = EntryText
                                            GoTo M2
                                        Else
                                            Timer1.Enabled = True
                                        End If
                                    Else
                                        NewTable.Item = EntryText
                                        GoTo M2
                                    End If
                                Loop
                            End If
                            MsgBox("科目を指定してください。", MsgBoxStyle.Exclamation)
                            Continue For
                        Case 5
                            EntryGroup = InPos
                            If NewTable.InOut = 1 Then
                                EntryData = NewTable.Account
                                If Calcurater.ShowDialog <> System.Windows.Forms.DialogResult.OK Then Continue For
                                NewTable.Account = EntryData
                            Else
                                EntryData = 0
                                If Calcurater.ShowDialog = System.Windows.Forms.DialogResult.OK Then
                                    NewTable.Account = EntryData
                                    NewTable.InOut = 1
                                End If
                            End If
                        Case 6
                            EntryGroup = OutPos
                            If NewTable.InOut = 2 Then
                                EntryData = NewTable.Account
                                If Calcurater.ShowDialog <> System.Windows.Forms.DialogResult.OK Then Continue For
                                NewTable.Account = EntryData
                            Else
                                EntryData = 0
                                If Calcurater.ShowDialog = System.Windows.Forms.DialogResult.OK Then
                                    NewTable.Account = EntryData
                                    NewTable.InOut = 2
                                End If
                            End If
                        Case 7
                            EntryGroup = ComPos
                            EntryText = NewTable.Comment
                            If EnterTextDialog.ShowDialog = System.Windows.Forms.DialogResult.OK Then
                                NewTable.Comment = EntryText
                            End If
                    End Select
                End If
M2:
            Next i
        ElseIf DispStatus = Cash Then
            ' Cash mode hit-testing follows Deposit, with one column fewer.
            For i = 0 To Cols - 1
                If e.X >= ColPos(i) And e.X < ColPos(i + 1) Then
                    Select Case i
                        Case 0, 1
                            If CalenderDialog.ShowDialog <> System.Windows.Forms.DialogResult.OK Then Continue For
                            NewTable.Day = ToDay
                        Case 2
                            ' Cash lets the category come from any group, so both code and group
                            ' are taken from SelectAllDialog.
                            EntryData = NewTable.Code
                            EntryGroup = NewTable.Group
                            If SelectAllDialog.ShowDialog <> System.Windows.Forms.DialogResult.OK Then Continue For
                            NewTable.Code = EntryData
                            NewTable.Group = EntryGroup
                        Case 3
                            ' The Cash item hangs off the category (Code/Group), as in Account;
                            ' GoTo M3 ends the search after a choice or a cancel.
                            If NewTable.Code > 0 Then
                                Do
                                    EntryData = NewTable.Code
                                    EntryGroup = NewTable.Group
                                    EntryText = NewTable.Item
                                    If SelectItemDialog.ShowDialog <> System.Windows.Forms.DialogResult.OK Then GoTo M3

                                    If EntryData < 0 Then
                                        If AddNewItem(NewTable.Group, NewTable.Code, EntryText) >= 0 Then
                                            NewTable.Item = EntryText
                                            GoTo M3
                                        Else
                                            Timer1.Enabled = True
                                        End If
                                    Else
                                        NewTable.Item = EntryText
                                        GoTo M3
                                    End If
                                Loop
                            End If
                            MsgBox("科目を指定してください。", MsgBoxStyle.Exclamation)
                            Continue For
                        ' The Cash amount columns are 4 and 5, with the same rules for switching
                        ' direction.
                        Case 4
                            EntryGroup = InPos
                            If NewTable.InOut = 1 Then
                                EntryData = NewTable.Account
                                If Calcurater.ShowDialog <> System.Windows.Forms.DialogResult.OK Then Continue For
                                NewTable.Account = EntryData
                            Else
                                EntryData = 0
                                If Calcurater.ShowDialog = System.Windows.Forms.DialogResult.OK Then
                                    NewTable.Account = EntryData
                                    NewTable.InOut = 1
                                End If
                            End If
                        Case 5
                            EntryGroup = OutPos
                            If NewTable.InOut = 2 Then
                                EntryData = NewTable.Account
                                If Calcurater.ShowDialog <> System.Windows.Forms.DialogResult.OK Then Continue For
                                NewTable.Account = EntryData
                            Else
                                EntryData = 0
                                If Calcurater.ShowDialog = System.Windows.Forms.DialogResult.OK Then
                                    NewTable.Account = EntryData
                                    NewTable.InOut = 2
                                End If
                            End If
                        Case 6
                            EntryGroup = ComPos
                            EntryText = NewTable.Comment
                            If EnterTextDialog.ShowDialog = System.Windows.Forms.DialogResult.OK Then
                                NewTable.Comment = EntryText
                            End If
                    End Select
                End If

M3:
            Next i
        End If
M0:
        ' Every click path ends here, redrawing the grid with whatever changed.
        Timer1.Enabled = True
    End Sub

End Class
