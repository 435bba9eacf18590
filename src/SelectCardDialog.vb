''' <summary>
''' Shows card names in a five-column grid of at most five visible rows, and puts the clicked card's
''' ID into EntryData with DialogResult OK. Load computes the layout and positions the dialog. Paint
''' and scroll handlers re-arm Timer1, whose tick redraws everything. RowTop, the index of the first
''' visible row, ties the drawing to the click hit test.
''' </summary>
Public Class SelectCardDialog
    Private MeWidth, MeHeight, Rows, Cols As Integer
    Private RowHeight, ColWidth, RowTop, vRows As Integer
    Private g As Graphics

    Private Sub SelectCardDialog_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Dim i, j As Integer, hs As Boolean
        Me.Font = myFont
        RowHeight = PixelCount(myFontSize, 2)
        ColWidth = PixelCount(myFontSize, 12)
        Cols = 5
        Rows = Int(CardCounts / Cols)
        ' This rounds up, so 12 cards take 3 rows, the last holding two.
        If CardCounts Mod Cols > 0 Then Rows += 1
        hs = False
        vRows = Math.Min(5, Rows)
        If Rows > vRows Then
            VScrollBar1.Maximum = Rows - vRows
            VScrollBar1.Value = 0
            VScrollBar1.Visible = True
            hs = True
        Else
            vRows = Rows
            VScrollBar1.Visible = False
        End If
        PictureBox1.Width = ColWidth * 5
        PictureBox1.Height = RowHeight * vRows
        VScrollBar1.Top = PictureBox1.Top
        VScrollBar1.Height = PictureBox1.Height
        Me.Width = DialogWidth
        Me.Height = PictureBox1.Height + 55
        If hs Then
            PictureBox1.Left = (Me.Width - PictureBox1.Width - VScrollBar1.Width) / 2 - 3
        Else
            PictureBox1.Left = (Me.Width - PictureBox1.Width) / 2 - 3
        End If
        VScrollBar1.Left = PictureBox1.Left + PictureBox1.Width
        PictureBox1.Top = 11
        VScrollBar1.Top = PictureBox1.Top
        Me.Left = DialogLeft
        If DialogTop + DialogHeight + Me.Height < ScreenHeight - 25 Then
            Me.Top = DialogTop + DialogHeight
        Else
            Me.Top = DialogTop - Me.Height
        End If
        If (EntryData <> 0) And hs Then
            j = 0
            For i = 0 To CardCounts - 1
                If EntryData = Card(i).ID Then
                    j = i + 1
                    Exit For
                End If
            Next i
            ' The selected card's row becomes the bottom visible row: position 14 is in row
            ' ceil(14/5) = 3, minus 3 visible rows gives 0. An ID not found leaves j at 0, which
            ' is clamped to the top.
            RowTop = Int(j / Cols)
            If j Mod Cols > 0 Then RowTop += 1
            RowTop -= vRows
            If RowTop < 0 Then RowTop = 0
        Else
            RowTop = 0
        End If
        VScrollBar1.Value = RowTop
        Timer1.Interval = 10
        Timer1.Enabled = True
    End Sub
    Private Sub Timer1_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        ' Graphics from CreateGraphics are not retained by the control, so each repaint of the
        ' form must trigger this tick again to restore the grid.
        Timer1.Enabled = False
        g = PictureBox1.CreateGraphics
        g.Clear(Color.White)
        Dim i, j, ee As Integer
        Dim CardName As String
        Dim w, h, t, b As Integer
        t = 0
        b = PictureBox1.Height
        For ee = 1 To Cols - 1
            w = ColWidth * ee
            h = w
            g.DrawLine(Pens.Black, w, t, h, b)
        Next
        w = 0
        h = PictureBox1.Width
        For ee = 1 To Cols - 1
            t = RowHeight * ee
            b = t
            g.DrawLine(Pens.Black, w, t, h, b)
        Next
        j = 0
        ee = 0
        ' The loop runs from the first card of the top visible row to the end of the list. Output
        ' below the box is clipped by the control.
        For i = (RowTop * Cols) To CardCounts - 1
            CardName = CripString(GetCardName(Card(i).ID), 12)
            w = ColWidth * j + PixelCount(myFontSize, 0.5)
            ' The integer assignment rounds the quarter-row text offset.
            t = RowHeight * (ee + 0.25)
            g.DrawString(CardName, myFont, Brushes.Black, w, t)
            j += 1
            If j = Cols Then
                j = 0
                ee += 1
            End If
        Next
        g.Dispose()
    End Sub
    Private Sub Me_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
        Timer1.Enabled = True
    End Sub
    Private Sub PictureBox1_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PictureBox1.MouseClick
        Dim r, c, i As Integer
        If e.Button = Windows.Forms.MouseButtons.Left Then
            r = Int(e.Y / RowHeight)
            c = Int(e.X / ColWidth)
            ' A click in row 0, column 4 with RowTop 1 maps to 4 + 1*5 = 9. Indexes at or past
            ' CardCounts are blank cells and do nothing.
            i = c + (r + RowTop) * Cols
            If i < CardCounts Then
                EntryData = Card(i).ID
                g.Dispose()
                Me.DialogResult = Windows.Forms.DialogResult.OK
                Me.Close()
            End If
        End If
    End Sub
    Private Sub VScrollBar1_Scroll(ByVal sender As Object, ByVal e As System.Windows.Forms.ScrollEventArgs) Handles VScrollBar1.Scroll
        ' This keeps RowTop in step with the bar so both drawing and clicks use the new offset.
        RowTop = VScrollBar1.Value
        Timer1.Enabled = True
    End Sub

End Class
