''' <summary>
''' Shows a picker dialog with three tabbed grids of five columns. The tabs list codes, banks and
''' cards, and each grid starts with a cash cell. Load builds the three tables, sizes the picture
''' boxes and form, and arms Timer1. Each tick draws all three grids straight onto the boxes, and
''' Paint and tab clicks re-arm the timer so the drawing is redone. A left click on a filled cell
''' writes the shared EntryData, EntryText and EntryGroup, then closes the form with OK.
''' </summary>
Public Class SelectAllDialog

    ' Graphicsオブジェクト
    Private g1 As System.Drawing.Graphics
    ''' <summary>
    ''' The three graphics objects are created on each timer tick from PictureBox1, PictureBox2 and
    ''' PictureBox3 in turn, and disposed again when the tick ends.
    ''' </summary>
    Private g2 As System.Drawing.Graphics
    Private g3 As System.Drawing.Graphics

    ' 描画領域の設定
    Private Counts As Integer
    ''' <summary>
    ''' Rows is the grid height in cells. It is sized from the longest of the three lists, so all
    ''' three grids get the same number of rows.
    ''' </summary>
    Private Rows As Integer
    Private Cols As Integer
    Private ColWidth As Integer
    Private RowHeight As Integer

    ' Codeテーブル（Member Subデータ付き）の宣言
    Dim tCode() As CodeType
    ''' <summary>
    ''' In each table, index 0 holds the cash entry and index i+1 holds source item i.
    ''' </summary>
    Dim tBank() As BankType
    Dim tCard() As CardType

    ''' <summary>
    ''' Each count is the number of filled slots including cash. The click handlers use it as the
    ''' upper bound for a valid cell index.
    ''' </summary>
    Private tCodeCounts As Integer
    Private tBankCounts As Integer
    Private tCardCounts As Integer

    ''' <summary>
    ''' Releases the drawing surfaces when the form closes.
    ''' </summary>
    Private Sub Me_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

        g1.Dispose()
        g2.Dispose()
        g3.Dispose()

    End Sub

    ''' <summary>
    ''' Copies the shared Code, Bank and Card lists into local tables, then sizes and places the
    ''' dialog.
    ''' </summary>
    Private Sub SelectAllDialog_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Dim j As Integer = 0
        Dim i As Integer

        ' Codeテーブル（Member Subデータ付き）の作成・設定
        ReDim tCode(CodeCounts)

        tCode(0).Name = "現金"
        tCode(0).ID = 0

        ' Filling starts at slot 1 because slot 0 was set to cash above.
        j = 1
        For i = 0 To CodeCounts - 1
            tCode(j).ID = Code(i).ID
            tCode(j).Name = GetCodeName(Code(i).ID)

            j = j + 1
        Next i
        ' After the loop, j equals CodeCounts + 1.
        tCodeCounts = j

        ' ****************************************************
        j = 0

        ReDim tBank(BankCounts)

        tBank(0).Name = "現金"
        tBank(0).ID = 0

        j = 1
        For i = 0 To BankCounts - 1
            tBank(j).ID = Bank(i).ID
            tBank(j).Name = GetBankName(Bank(i).ID)
            j = j + 1
        Next i
        tBankCounts = j

        ' ****************************************************
        j = 0
        ReDim tCard(CardCounts)

        tCard(0).Name = "現金"
        tCard(0).ID = 0

        j = 1
        For i = 0 To CardCounts - 1
            tCard(j).ID = Card(i).ID
            tCard(j).Name = GetCardName(Card(i).ID)
            j = j + 1
        Next i
        tCardCounts = j

        ' Fontの設定
        Me.Font = myFont

        ' 描画領域の設定
        Counts = Math.Max(CodeCounts, BankCounts)
        ' The extra 1 is for the cash cell. For example, with 7 codes, 3 banks and 12 cards,
        ' Counts is 13, Int(13/5) gives 2 rows and the remainder 3 adds a third row.
        Counts = Math.Max(Counts, CardCounts) + 1
        Cols = 5
        Rows = Int(Counts / Cols)
        If (Counts Mod Cols) > 0 Then
            Rows = Rows + 1
        End If
        ' Cell sizes are derived from the font size through PixelCount.
        ColWidth = PixelCount(myFontSize, 12)
        RowHeight = PixelCount(myFontSize, 2)

        ' All three boxes share one size, so the click handlers can use the same ColWidth and
        ' RowHeight for hit testing.
        PictureBox1.Width = ColWidth * 5
        PictureBox1.Height = RowHeight * Rows

        PictureBox2.Width = ColWidth * 5
        PictureBox2.Height = RowHeight * Rows

        PictureBox3.Width = ColWidth * 5
        PictureBox3.Height = RowHeight * Rows

        ' Form位置・大きさの設定
        TabControl1.Width = PictureBox1.Width + 18
        TabControl1.Height = PictureBox1.Height + 35
        Me.Width = DialogWidth

        ' The height adds fixed margins around the tab control.
        Me.Height = TabControl1.Height + 45 + 50

        TabControl1.Left = ((Me.Width - TabControl1.Width) / 2) - 3
        Me.Left = DialogLeft
        ' The dialog opens below the anchor at DialogTop + DialogHeight if it fits above
        ' ScreenHeight - 25. Otherwise it opens above the anchor.
        If (DialogTop + DialogHeight + Me.Height) < (ScreenHeight - 25) Then
            Me.Top = DialogTop + DialogHeight
        Else
            Me.Top = DialogTop - Me.Height
        End If

        ' An EntryGroup above 2 selects tab EntryGroup - 2, so 3 selects tab 1. Any other value
        ' selects tab 0.
        If EntryGroup > 2 Then
            TabControl1.SelectedIndex = EntryGroup - 2
        Else
            TabControl1.SelectedIndex = 0
        End If
        ' Drawing is deferred to a 10 ms timer tick instead of being done during Load.
        Timer1.Interval = 10
        Timer1.Enabled = True

    End Sub

    ''' <summary>
    ''' The timer turns itself off first, so each arming gives exactly one redraw. Drawing made
    ''' through CreateGraphics is not kept by the boxes, which is why Paint and tab clicks re-arm
    ''' the timer.
    ''' </summary>
    Private Sub Timer1_Tick_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick

        Timer1.Enabled = False

        g1 = PictureBox1.CreateGraphics
        g2 = PictureBox2.CreateGraphics
        g3 = PictureBox3.CreateGraphics

        g1.Clear(Color.White)
        g2.Clear(Color.White)
        g3.Clear(Color.White)

        Dim i As Integer
        Dim j As Integer
        Dim k As Integer

        Dim s1 As String

        Dim x1 As Integer
        Dim y1 As Integer
        Dim x2 As Integer
        Dim y2 As Integer

        ' 枠の作成と描画
        x1 = 0
        y1 = 0
        ' The vertical dividers run from y = 0 to the box height, with x2 briefly used to hold
        ' that height.
        x2 = PictureBox1.Height
        y2 = x2
        For i = 1 To Cols - 1
            x1 = ColWidth * i
            x2 = x1
            g1.DrawLine(Pens.Black, x1, y1, x2, y2)
        Next

        x1 = 0
        x2 = PictureBox1.Width
        For k = 1 To Rows
            y1 = RowHeight * k
            y2 = y1
            g1.DrawLine(Pens.Black, x1, y1, x2, y2)
        Next

        ' 科目名の作成と描画
        j = 0
        k = 0
        ' Names fill cells left to right and wrap after Cols cells. For example, i = 7 lands at
        ' column 2, row 1.
        For i = 0 To CodeCounts
            s1 = CripString(tCode(i).Name, 12)
            ' Text is indented half a unit from the cell's left edge and a quarter row down from
            ' its top.
            x1 = ColWidth * j + PixelCount(myFontSize, 0.5)
            y1 = RowHeight * (k + 0.25)
            g1.DrawString(s1, myFont, Drawing.Brushes.Black, x1, y1)
            j = j + 1
            If j = Cols Then
                j = 0
                k = k + 1
            End If
        Next i

        g2.Clear(Color.White)

        ' 枠の作成と描画
        x1 = 0
        y1 = 0
        x2 = PictureBox1.Height
        y2 = x2
        For i = 1 To Cols - 1
            x1 = ColWidth * i
            x2 = x1
            g2.DrawLine(Pens.Black, x1, y1, x2, y2)
        Next

        x1 = 0
        x2 = PictureBox1.Width
        For k = 1 To Rows - 1
            y1 = RowHeight * k
            y2 = y1
            g2.DrawLine(Pens.Black, x1, y1, x2, y2)
        Next

        ' 科目名の作成と描画
        j = 0
        k = 0
        ' The bank grid uses the same layout as the code grid.
        For i = 0 To BankCounts
            s1 = CripString(tBank(i).Name, 12)
            x1 = ColWidth * j + PixelCount(myFontSize, 0.5)
            y1 = RowHeight * (k + 0.25)
            g2.DrawString(s1, myFont, Drawing.Brushes.Black, x1, y1)
            j = j + 1
            If j = Cols Then
                j = 0
                k = k + 1
            End If
        Next i

        g3.Clear(Color.White)

        ' 枠の作成と描画
        x1 = 0
        y1 = 0
        x2 = PictureBox1.Height
        y2 = x2
        For i = 1 To Cols - 1
            x1 = ColWidth * i
            x2 = x1
            g3.DrawLine(Pens.Black, x1, y1, x2, y2)
        Next

        x1 = 0
        x2 = PictureBox1.Width
        For k = 1 To Rows - 1
            y1 = RowHeight * k
            y2 = y1
            g3.DrawLine(Pens.Black, x1, y1, x2, y2)
        Next

        ' 科目名の作成と描画
        j = 0
        k = 0
        ' The card grid uses the same layout again.
        For i = 0 To CardCounts
            s1 = CripString(tCard(i).Name, 12)
            x1 = ColWidth * j + PixelCount(myFontSize, 0.5)
            y1 = RowHeight * (k + 0.25)
            g3.DrawString(s1, myFont, Drawing.Brushes.Black, x1, y1)
            j = j + 1
            If j = Cols Then
                j = 0
                k = k + 1
            End If
        Next i

        ' The graphics objects are released after each pass, and the next tick creates new ones.
        g1.Dispose()
        g2.Dispose()
        g3.Dispose()

    End Sub

    ''' <summary>
    ''' Any repaint of the form re-arms the timer so the grids are drawn again.
    ''' </summary>
    Private Sub Me_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint

        Timer1.Enabled = True

    End Sub

    Private Sub PictureBox1_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PictureBox1.MouseClick

        ' 左クリックの処理
        Dim X As Integer
        Dim Y As Integer
        Dim CharNumber As Integer

        If e.Button = Windows.Forms.MouseButtons.Left Then

            ' 座標と行番号の特定と確認
            Y = Int(e.Y / RowHeight)
            X = Int(e.X / ColWidth)
            CharNumber = X + (Y * Cols)

            ' Cell 0 is always cash, with EntryData set to 1 and group clCash.
            If CharNumber = 0 Then
                EntryData = 1
                EntryText = "現金"
                EntryGroup = clCash
            ElseIf CharNumber < tCodeCounts Then
                EntryData = tCode(CharNumber).ID
                EntryText = tCode(CharNumber).Name
                EntryGroup = clItem
            Else
                Exit Sub
            End If

            g1.Dispose()
            g2.Dispose()
            g3.Dispose()

            ' The OK result tells the caller that the Entry values were set.
            DialogResult = Windows.Forms.DialogResult.OK
            Me.Close()

        End If

    End Sub

    ''' <summary>
    ''' Works like the code tab but looks cells up in tBank and sets the group to clBank.
    ''' </summary>
    Private Sub PictureBox2_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PictureBox2.MouseClick

        ' 左クリックの処理
        Dim X As Integer
        Dim Y As Integer
        Dim CharNumber As Integer

        If e.Button = Windows.Forms.MouseButtons.Left Then

            ' 座標と行番号の特定と確認
            Y = Int(e.Y / RowHeight)
            X = Int(e.X / ColWidth)
            CharNumber = X + (Y * Cols)

            If CharNumber = 0 Then
                EntryData = 1
                EntryText = "現金"
                EntryGroup = clCash
            ElseIf CharNumber < tBankCounts Then
                EntryData = tBank(CharNumber).ID
                EntryText = tBank(CharNumber).Name
                EntryGroup = clBank
            Else
                Exit Sub
            End If

            g1.Dispose()
            g2.Dispose()
            g3.Dispose()

            DialogResult = Windows.Forms.DialogResult.OK
            Me.Close()

        End If

    End Sub

    ''' <summary>
    ''' Works like the code tab but looks cells up in tCard and sets the group to clCard.
    ''' </summary>
    Private Sub PictureBox3_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PictureBox3.MouseClick

        ' 左クリックの処理
        Dim X As Integer
        Dim Y As Integer
        Dim CharNumber As Integer

        If e.Button = Windows.Forms.MouseButtons.Left Then

            ' 座標と行番号の特定と確認
            Y = Int(e.Y / RowHeight)
            X = Int(e.X / ColWidth)
            CharNumber = X + (Y * Cols)

            If CharNumber = 0 Then
                EntryData = 1
                EntryText = "現金"
                EntryGroup = clCash
            ElseIf CharNumber < tCardCounts Then
                EntryData = tCard(CharNumber).ID
                EntryText = tCard(CharNumber).Name
                EntryGroup = clCard
            Else
                Exit Sub
            End If

            g1.Dispose()
            g2.Dispose()
            g3.Dispose()

            DialogResult = Windows.Forms.DialogResult.OK
            Me.Close()

        End If

    End Sub

    ''' <summary>
    ''' Switching tabs re-arms the timer so the newly shown grid is drawn.
    ''' </summary>
    Private Sub TabPage1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles TabPage1.Click, TabControl1.Click
        Timer1.Enabled = True
    End Sub
End Class
