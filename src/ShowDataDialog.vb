''' <summary>
''' Shows one voucher as a two-row grid drawn onto PictureBox1, with column titles on top and, for
''' an existing record, the payer, item, amount, payee and comment below, while Label1 shows the
''' number and date. Load copies the record at ShowPosition into tData, or builds a blank one, then
''' sizes and places the form, creates the Graphics and starts Timer1. Each Paint re-arms the timer,
''' and Tick does the drawing once. Every close path saves the window position in ShowTop/ShowLeft.
''' Exit returns OK and Continue returns Retry.
''' </summary>
Public Class ShowDataDialog
    ''' <summary>
    ''' Created once in Load from PictureBox1 and reused by every Tick.
    ''' </summary>
    Dim g As Graphics
    ''' <summary>
    ''' Pixel height of one grid row; the picture box is two rows tall.
    ''' </summary>
    Dim LineHeight As Integer
    Dim tData As DataType

    Private Sub Exit_Button_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Exit_Button.Click
        ' Load reuses any saved value that is zero or more, so the next dialog reopens at this
        ' spot.
        ShowTop = Me.Top
        ShowLeft = Me.Left
        g.Dispose()
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub Continue_Button_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Continue_Button.Click
        ShowTop = Me.Top
        ShowLeft = Me.Left
        g.Dispose()
        ' Retry lets the caller tell Continue apart from Exit, which returns OK.
        Me.DialogResult = Windows.Forms.DialogResult.Retry
        Me.Close()
    End Sub

    Private Sub Me_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        g.Dispose()
        ShowTop = Me.Top
        ShowLeft = Me.Left
    End Sub

    Private Sub ShowSearchDialog_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Valid indexes run from 0 to DataCounts-1, so any other value, such as -1, means a new
        ' voucher.
        If ShowPosition >= 0 And ShowPosition < DataCounts Then
            tData.No = Data(ShowPosition).No                '伝票番号
            tData.Day = Data(ShowPosition).Day              '日
            tData.Code1 = Data(ShowPosition).Code1          'コード
            tData.Group1 = Data(ShowPosition).Group1        '入金元
            tData.Item = Data(ShowPosition).Item            '項目
            tData.Code2 = Data(ShowPosition).Code2          'コード
            tData.Group2 = Data(ShowPosition).Group2        '支払先
            tData.Account = Data(ShowPosition).Account      '金額
            tData.Comment = Data(ShowPosition).Comment      'コメント
        Else
            ' A new voucher takes the next number after the highest one, so a highest number of 57
            ' gives 58. The -1 codes and groups mark the payer and payee as unset.
            tData.No = GetMaxNo() + 1
            tData.Day = ToDay               'Day
            tData.Code1 = -1             'Code
            tData.Group1 = -1            '入金元
            tData.Item = ""                 '項目
            tData.Code2 = -1                'Code
            tData.Group2 = -1            '支払先
            tData.Account = 0               '金額
            tData.Comment = ""              'コメント
        End If
        LineHeight = PixelCount(myFontSize, 2)
        PictureBox1.Height = LineHeight * 2
        ' The right edge of the last column, so dtColPos needs dtCols+1 entries.
        PictureBox1.Width = dtColPos(dtCols)
        PictureBox1.Height = LineHeight * 2

        Label1.Left = 30
        Label1.Top = 25
        PictureBox1.Top = Label1.Top + Label1.Height + 10
        PictureBox1.Left = 30
        ' A 30-pixel margin on each side adds 60 to the width, and 150 extra height leaves room
        ' for the label and buttons.
        Me.Width = PictureBox1.Width + 60
        Me.Height = PictureBox1.Height + 150

        If ShowCommand = ShowSearch Then                                'コマンドが検索だったら
            Exit_Button.Text = "終了"
            '初版ここから
            Exit_Button.Visible = True
            Continue_Button.Visible = True
            TableLayoutPanel1.Left = (Me.Width - TableLayoutPanel1.Width) / 2
            '初版ここまで
        Else
            Exit_Button.Text = "閉じる"
            '初版ここから
            Exit_Button.Visible = True
            Continue_Button.Visible = False
            ' With only one button visible, the panel is shifted 50 pixels right of centre.
            TableLayoutPanel1.Left = (Me.Width - TableLayoutPanel1.Width) / 2 + 50
            '初版ここまで
        End If

        ' A negative saved position means none is stored yet, so the form is centred on the
        ' screen.
        If ShowTop >= 0 Then
            Me.Top = ShowTop
        Else
            Me.Top = (ScreenHeight - Me.Height) / 2
        End If
        If ShowLeft >= 0 Then
            Me.Left = ShowLeft
        Else
            Me.Left = (ScreenWidth - Me.Width) / 2
        End If
        ' Output from CreateGraphics is not kept, so the whole grid is redrawn in Tick after every
        ' Paint.
        g = Me.PictureBox1.CreateGraphics()
        Timer1.Interval = 10
        Timer1.Enabled = True
    End Sub

    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        Dim Code As Integer
        Dim W, Group, I As Integer
        Dim GroupName As String, DispItem As String
        Dim P1 As Point, P2 As Point
        ' The timer is disabled first, so each Paint yields exactly one redraw.
        Timer1.Enabled = False
        g.Clear(Color.White)
        P1.X = 0
        P2.X = PictureBox1.Width
        P1.Y = PictureBox1.Height / 2
        P2.Y = P1.Y
        g.DrawLine(Pens.Black, P1, P2)
        P1.Y = 0
        P2.Y = PictureBox1.Height
        ' Separators are drawn only at inner column boundaries, so the outer edges are skipped.
        For I = 1 To dtCols - 1
            P1.X = dtColPos(I)
            P2.X = P1.X
            g.DrawLine(Pens.Black, P1, P2)
        Next
        P1.Y = LineHeight * 0.3
        For I = 0 To dtCols - 1
            W = dtColTitle(I).Length
            ' Centres the title in its column: (column width minus PixelCount for its character
            ' count) / 2. With edges 0 and 200 and a text width of 80, x = 60.
            P1.X = dtColPos(I) + (dtColPos(I + 1) - dtColPos(I) - PixelCount(myFontSize, W)) / 2
            g.DrawString(dtColTitle(I), myFont, Brushes.Black, P1.X, P1.Y)
        Next
        ' Data text sits 0.3 of a line below the top of the second row, matching the title offset.
        P2.Y = LineHeight * 1.3
        '1行目
        Label1.Text = "伝票番号 " & Format(tData.No, "") & "    " & Format(ToMonth, "") & "月 " & Format(tData.Day, "") & "日"
        ' A new voucher (ShowPosition out of the record range, as in Load) shows only the column
        ' titles and the header line.
        If ShowPosition >= 0 And ShowPosition < DataCounts Then
            Group = tData.Group1
            GroupName = ""
            Select Case Group
                Case clItem : GroupName = "科目"
                Case clBank : GroupName = "口座"
                Case clCard : GroupName = "カード"
            End Select
            Code = tData.Code1
            ' Non-cash groups show the name with the group label and code, such as name(口座-3).
            ' Cash shows only the name.
            If Group <> clCash Then
                DispItem = GetGroupCodeName(Group, Code) & "(" & GroupName & "-" & Format(Code, "") & ")"
            Else
                DispItem = GetGroupCodeName(Group, Code)
            End If
            P2.X = dtColPos(0) + PixelCount(myFontSize, 0.5)
            g.DrawString(DispItem, myFont, Brushes.Black, P2.X, P2.Y)                          '入金元
            DispItem = tData.Item
            P2.X = dtColPos(1) + PixelCount(myFontSize, 0.5)
            g.DrawString(DispItem, myFont, Brushes.Black, P2.X, P2.Y)                          '項目
            ' Thousands separators are added, and RSet pads on the left to dtColSize(2)*2
            ' characters, so the amount is right-aligned by spaces and drawn with no indent.
            DispItem = RSet(Format(tData.Account, "#,##0"), dtColSize(2) * 2)
            P2.X = dtColPos(2)
            g.DrawString(DispItem, myFont, Brushes.Black, P2.X, P2.Y)                           'Account

            Group = tData.Group2
            GroupName = ""
            Select Case Group
                Case clItem : GroupName = "科目"
                Case clBank : GroupName = "口座"
                Case clCard : GroupName = "カード"
            End Select
            Code = tData.Code2
            If Group <> clCash Then
                DispItem = GetGroupCodeName(Group, Code) & "(" & GroupName & "-" & Format(Code, "") & ")"
            Else
                DispItem = GetGroupCodeName(Group, Code)
            End If
            P2.X = dtColPos(3) + PixelCount(myFontSize, 0.5)
            g.DrawString(DispItem, myFont, Brushes.Black, P2.X, P2.Y)                          '支払先
            DispItem = tData.Comment
            P2.X = dtColPos(4) + PixelCount(myFontSize, 0.5)
            g.DrawString(DispItem, myFont, Brushes.Black, P2.X, P2.Y)                          'コメント
        End If
    End Sub

    Private Sub Me_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
        ' Re-arming the timer makes every repaint, such as after the form is uncovered, redraw the
        ' grid.
        Timer1.Enabled = True
    End Sub
End Class
