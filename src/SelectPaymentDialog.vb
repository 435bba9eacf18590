''' <summary>
''' Shows a pop-up grid of payment choices on two tabs and records the cell the user clicks. Load
''' copies the shared Code, Bank and Card lists into local arrays that each begin with a 現金 entry.
''' It then sizes both picture boxes to five columns and enough rows for the longer of the two
''' chosen lists, and places the form below or above the calling area. Timer1 draws the grids, and
''' Load, Paint and tab clicks restart it because CreateGraphics drawing is not kept by the control.
''' A left click turns the pixel position into a cell index, writes EntryData, EntryText and
''' EntryGroup, and closes with OK.
''' </summary>
Public Class SelectPaymentDialog

    ''' <summary>
    ''' Created afresh from CreateGraphics on each timer tick and disposed at the end of that tick.
    ''' </summary>
    Dim g1, g2 As Drawing.Graphics
    ''' <summary>
    ''' Counts is the number of cells including 現金; ColWidth and RowHeight are the pixel cell sizes
    ''' shared by the drawing code and the click hit-test.
    ''' </summary>
    Dim Counts, Rows, Cols, ColWidth, RowHeight As Integer
    ''' <summary>
    ''' In each local list, index 0 holds the 現金 entry with ID 0, and index n+1 holds item n of the
    ''' shared list.
    ''' </summary>
    Dim tBank() As BankType
    Dim tCard() As CardType
    Dim tCode() As CodeType
    ''' <summary>
    ''' Element counts of the local lists, one more than the shared counts; the click handlers
    ''' ignore cell indexes at or above them.
    ''' </summary>
    Dim tCodeCounts, tBankCounts, tCardCounts As Integer

    ''' <summary>
    ''' Filled from PaymentType split on commas: entry 0 selects the first tab's list and entry 1
    ''' the second's, each being code, bank or card.
    ''' </summary>
    Dim Tabs() As String

    Private Sub Me_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        g1.Dispose()
        g2.Dispose()
    End Sub

    Private Sub SelectPaymentDialog_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Dim i, j As Integer
        ' The caption shows the EntryText held before the dialog opens.
        Me.Text = EntryText
        Tabs = PaymentType.Split(",")
        j = 0

        ' An upper bound of CodeCounts gives CodeCounts+1 slots, room for 現金 plus every code; j
        ' stays one ahead of i.
        ReDim tCode(CodeCounts)
        tCode(0).Name = "現金" : tCode(0).ID = 0 : j = 1
        For i = 0 To CodeCounts - 1
            tCode(j).ID = Code(i).ID
            tCode(j).Name = GetCodeName(Code(i).ID)
            j = j + 1
        Next
        ' For example, 7 codes give tCodeCounts = 8.
        tCodeCounts = j

        j = 0

        ReDim tBank(BankCounts)
        tBank(0).Name = "現金" : tBank(0).ID = 0 : j = 1

        For i = 0 To BankCounts - 1
            tBank(j).ID = Bank(i).ID
            tBank(j).Name = GetBankName(Bank(i).ID)
            j = j + 1
        Next
        tBankCounts = j

        j = 0

        ReDim tCard(CardCounts)
        tCard(0).Name = "現金" : tCard(0).ID = 0 : j = 1

        For i = 0 To CardCounts - 1
            tCard(j).ID = Card(i).ID
            tCard(j).Name = GetCardName(Card(i).ID)
            j = j + 1
        Next
        tCardCounts = j
        '---------------------------------
        Me.Font = myFont
        Select Case Tabs(0)
            Case "code" : Counts = CodeCounts
            Case "bank" : Counts = BankCounts
            Case "card" : Counts = CardCounts
        End Select

        ' Both picture boxes share one size, so the row count follows the longer of the two lists,
        ' plus one for the 現金 cell that each list starts with.
        Select Case Tabs(1)
            Case "code" : Counts = Math.Max(Counts, CodeCounts)
            Case "bank" : Counts = Math.Max(Counts, BankCounts)
            Case "card" : Counts = Math.Max(Counts, CardCounts)
        End Select
        Counts = Counts + 1

        Cols = 5
        ' Ceiling division: for Counts 12, 12/5 = 2.4 truncates to 2, and remainder 2 adds a row,
        ' giving 3 rows.
        Rows = Int(Counts / Cols) : If Counts Mod Cols > 0 Then Rows = Rows + 1

        ' Cells are twelve font units wide, the same 12 passed to CripString for each label.
        ColWidth = PixelCount(myFontSize, 12) : RowHeight = PixelCount(myFontSize, 2)
        PictureBox1.Width = ColWidth * 5 : PictureBox1.Height = RowHeight * Rows
        PictureBox2.Width = ColWidth * 5 : PictureBox2.Height = RowHeight * Rows

        TabControl1.Width = PictureBox1.Width + 18 : TabControl1.Height = PictureBox1.Height + 35 : TabControl1.Top = 10

        Me.Width = DialogWidth : Me.Height = TabControl1.Height + 65
        TabControl1.Left = (Me.Width - TabControl1.Width) / 2 - 3
        Me.Left = DialogLeft
        ' The form goes below the calling area when its bottom edge would stay 25 pixels above the
        ' screen bottom; otherwise it goes above.
        If DialogTop + DialogHeight + Me.Height < ScreenHeight - 25 Then
            Me.Top = DialogTop + DialogHeight
        Else
            Me.Top = DialogTop - Me.Height
        End If

        Select Case Tabs(0)
            Case "code" : TabPage1.Text = "科目"
            Case "bank" : TabPage1.Text = "口座"
            Case "card" : TabPage1.Text = "カード"
        End Select

        Select Case Tabs(1)
            Case "code" : TabPage2.Text = "科目"
            Case "bank" : TabPage2.Text = "口座"
            Case "card" : TabPage2.Text = "カード"
        End Select

        ' Drawing is left to the timer so that it runs once the form is on screen.
        Timer1.Interval = 10 : Timer1.Enabled = True

    End Sub

    Private Sub Timer1_Tick_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        Dim D As String
        Dim i, j, k, ColPosition, RowPosition As Integer
        Dim x1, y1, x2, y2 As Integer
        ' The timer is one-shot: it is switched off first, so each restart gives exactly one
        ' redraw.
        Timer1.Enabled = False
        g1 = PictureBox1.CreateGraphics : g2 = PictureBox2.CreateGraphics
        g1.Clear(Color.White) : g2.Clear(Color.White)

        '罫線描画（１）
        y1 = 0 : y2 = PictureBox1.Height
        ' Only interior vertical lines are drawn; the outer edges get none.
        For k = 1 To Cols - 1
            x1 = ColWidth * k : x2 = x1
            g1.DrawLine(Pens.Black, x1, y1, x2, y2)
        Next

        '罫線描画（２）
        x1 = 0 : x2 = PictureBox1.Width
        ' Running k up to Rows puts the last horizontal line at RowHeight*Rows, the bottom edge of
        ' the picture box.
        For k = 1 To Rows
            y1 = RowHeight * k : y2 = y1
            g1.DrawLine(Pens.Black, x1, y1, x2, y2)
        Next

        ' j is the column cursor and k the row cursor; after Cols cells, j wraps to 0 and k
        ' advances.
        j = 0 : k = 0

        Select Case Tabs(0)
            Case "code"
                ' Looping to CodeCounts inclusive draws 現金 plus every code; with five columns,
                ' item 7 lands at j = 2, k = 1.
                For i = 0 To CodeCounts
                    D = CripString(tCode(i).Name, 12)
                    ' Each label sits half a font unit from the cell's left edge and a quarter row
                    ' below its top.
                    ColPosition = ColWidth * j + PixelCount(myFontSize, 0.5)
                    RowPosition = RowHeight * (k + 0.25)
                    g1.DrawString(D, myFont, Brushes.Black, ColPosition, RowPosition)
                    j = j + 1
                    If j = Cols Then j = 0 : k = k + 1
                Next
            Case "bank"
                For i = 0 To BankCounts
                    D = CripString(tBank(i).Name, 12)
                    ColPosition = ColWidth * j + PixelCount(myFontSize, 0.5)
                    RowPosition = RowHeight * (k + 0.25)
                    g1.DrawString(D, myFont, Brushes.Black, ColPosition, RowPosition)
                    j = j + 1
                    If j = Cols Then j = 0 : k = k + 1
                Next
            Case "card"
                For i = 0 To CardCounts
                    D = CripString(tCard(i).Name, 12)
                    ColPosition = ColWidth * j + PixelCount(myFontSize, 0.5)
                    RowPosition = RowHeight * (k + 0.25)
                    g1.DrawString(D, myFont, Brushes.Black, ColPosition, RowPosition)
                    j = j + 1
                    If j = Cols Then j = 0 : k = k + 1
                Next
        End Select

        '--------------------------------------------
        g2.Clear(Color.White)
        '罫線描画（１）
        y1 = 0 : y2 = PictureBox1.Height
        For k = 1 To Cols - 1
            x1 = ColWidth * k : x2 = x1
            g2.DrawLine(Pens.Black, x1, y1, x2, y2)
        Next

        '罫線描画（２）
        x1 = 0 : x2 = PictureBox1.Width
        ' Unlike the first grid, this loop stops at Rows-1, so no line is drawn at the bottom
        ' edge.
        For k = 1 To Rows - 1
            y1 = RowHeight * k : y2 = y1
            g2.DrawLine(Pens.Black, x1, y1, x2, y2)
        Next

        j = 0 : k = 0

        ' The layout matches the first tab, so both click handlers use the same cell formula.
        Select Case Tabs(1)
            Case "code"
                For i = 0 To CodeCounts
                    D = CripString(tCode(i).Name, 12)
                    ColPosition = ColWidth * j + PixelCount(myFontSize, 0.5)
                    RowPosition = RowHeight * (k + 0.25)
                    g2.DrawString(D, myFont, Brushes.Black, ColPosition, RowPosition)
                    j = j + 1
                    If j = Cols Then j = 0 : k = k + 1
                Next
            Case "bank"
                For i = 0 To BankCounts
                    D = CripString(tBank(i).Name, 12)
                    ColPosition = ColWidth * j + PixelCount(myFontSize, 0.5)
                    RowPosition = RowHeight * (k + 0.25)
                    g2.DrawString(D, myFont, Brushes.Black, ColPosition, RowPosition)
                    j = j + 1
                    If j = Cols Then j = 0 : k = k + 1
                Next
            Case "card"
                For i = 0 To CardCounts
                    D = CripString(tCard(i).Name, 12)
                    ColPosition = ColWidth * j + PixelCount(myFontSize, 0.5)
                    RowPosition = RowHeight * (k + 0.25)
                    g2.DrawString(D, myFont, Brushes.Black, ColPosition, RowPosition)
                    j = j + 1
                    If j = Cols Then j = 0 : k = k + 1
                Next
        End Select
        ' The drawn pixels stay visible until the control repaints; the objects themselves are no
        ' longer needed.
        g1.Dispose() : g2.Dispose()
    End Sub

    Private Sub Me_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
        ' Every form repaint can wipe the grids, so each one restarts the timer to draw them
        ' again.
        Timer1.Enabled = True
    End Sub

    Private Sub PictureBox1_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PictureBox1.MouseClick
        If e.Button = Windows.Forms.MouseButtons.Left Then
            Dim Column, Row, Select_Number As Integer
            ' Example: with ColWidth 100 and RowHeight 20, a click at (250,45) gives Row 2 and
            ' Column 2, so Select_Number = 2 + 2*5 = 12, the local list's index 12.
            Row = Int(e.Y / RowHeight)
            Column = Int(e.X / ColWidth)
            Select_Number = Column + Row * Cols

            ' Cell 0 is 現金 on every tab; it sets EntryData to 1 rather than the stored ID of 0 and
            ' uses the cash group.
            If Select_Number = 0 Then
                EntryData = 1 : EntryText = "現金" : EntryGroup = clCash
            Else
                Select Case Tabs(0)
                    Case "code"
                        ' Empty cells past the end of the list give an index at or above the
                        ' count, and the dialog stays open.
                        If Select_Number >= tCodeCounts Then Exit Sub
                        EntryData = tCode(Select_Number).ID : EntryText = tCode(Select_Number).Name
                        EntryGroup = clItem
                    Case "bank"
                        If Select_Number >= tBankCounts Then Exit Sub
                        EntryData = tBank(Select_Number).ID : EntryText = tBank(Select_Number).Name
                        EntryGroup = clBank
                    Case "card"
                        If Select_Number >= tCardCounts Then Exit Sub
                        EntryData = tCard(Select_Number).ID : EntryText = tCard(Select_Number).Name
                        EntryGroup = clCard
                End Select
            End If
            g1.Dispose()
            g2.Dispose()
            ' The choice goes back through the shared EntryData, EntryText and EntryGroup; OK
            ' tells the caller that one was made.
            Me.DialogResult = System.Windows.Forms.DialogResult.OK
            Me.Close()
        End If
    End Sub

    ''' <summary>
    ''' Mirrors the PictureBox1 handler but reads the second tab's list kind from Tabs(1).
    ''' </summary>
    Private Sub PictureBox2_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PictureBox2.MouseClick
        If e.Button = Windows.Forms.MouseButtons.Left Then
            Dim Column, Row, Select_Number As Integer
            Row = Int(e.Y / RowHeight)
            Column = Int(e.X / ColWidth)
            Select_Number = Column + Row * Cols

            If Select_Number = 0 Then
                EntryData = 1 : EntryText = "現金" : EntryGroup = clCash
            Else
                Select Case Tabs(1)
                    Case "code"
                        If Select_Number >= tCodeCounts Then Exit Sub
                        EntryData = tCode(Select_Number).ID : EntryText = tCode(Select_Number).Name
                        EntryGroup = clItem
                    Case "bank"
                        If Select_Number >= tBankCounts Then Exit Sub
                        EntryData = tBank(Select_Number).ID : EntryText = tBank(Select_Number).Name
                        EntryGroup = clBank
                    Case "card"
                        If Select_Number >= tCardCounts Then Exit Sub
                        EntryData = tCard(Select_Number).ID : EntryText = tCard(Select_Number).Name
                        EntryGroup = clCard
                End Select
            End If

            g1.Dispose()
            g2.Dispose()
            Me.DialogResult = System.Windows.Forms.DialogResult.OK
            Me.Close()
        End If
    End Sub


    Private Sub TabControl1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles TabControl1.Click
        ' Switching tabs shows the other picture box, whose earlier drawing is not kept, so the
        ' timer redraws both grids.
        Timer1.Enabled = True
    End Sub
End Class
