''' <summary>
''' Shows bank names in a five-column grid of at most five visible rows, and returns the clicked
''' bank's ID in EntryData with DialogResult OK. Load sizes and places the dialog and scrolls so the
''' bank already in EntryData is visible. Paint, scroll and wheel handlers only re-arm Timer1, whose
''' tick does all drawing. RowTop, the first visible row, is shared by the drawing and the click hit
''' test.
''' </summary>
Public Class SelectBankDialog
    Private MeWidth, MeHeight, Rows, Cols As Integer
    Private RowHeight, ColWidth, RowTop, vRows As Integer
    Private g As Graphics

    Private Sub SelectBankDialog_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Dim i, j As Integer, hs As Boolean
        Me.Font = myFont
        RowHeight = PixelCount(myFontSize, 2)
        ColWidth = PixelCount(myFontSize, 12)
        Cols = 5
        ' Rows is the ceiling of BankCounts over five: for 23 banks, Int(4.6) gives 4 and the
        ' remainder 3 adds one, making 5.
        Rows = Int(BankCounts / Cols)
        If BankCounts Mod Cols > 0 Then Rows += 1
        hs = False
        vRows = Math.Min(5, Rows)
        ' The scroll range counts the hidden rows: 37 banks give 8 rows, 5 visible, Maximum 3.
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
            For i = 0 To BankCounts - 1
                If EntryData = Bank(i).ID Then
                    ' j is a 1-based position, so 0 means not found and is later clamped to row 0.
                    j = i + 1
                    Exit For
                End If
            Next i
            RowTop = Int(j / Cols)
            If j Mod Cols > 0 Then RowTop += 1
            ' This scrolls so the selected bank's row is the bottom visible row. Position 33 gives
            ' ceil(33/5) = 7, and minus 5 gives RowTop 2, so rows 2 to 6 show and index 32 sits in
            ' row 6.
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
        ' Drawing through CreateGraphics does not persist, so the form's paint handler restarts
        ' this timer to redraw after each repaint.
        Timer1.Enabled = False
        g = PictureBox1.CreateGraphics
        g.Clear(Color.White)
        Dim i, j, ee As Integer
        Dim BankName As String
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
        ' Names start at the first bank of row RowTop and wrap every five. Those past the visible
        ' rows fall below the box and are clipped.
        For i = (RowTop * Cols) To BankCounts - 1
            BankName = CripString(GetBankName(Bank(i).ID), 12)
            w = ColWidth * j + PixelCount(myFontSize, 0.5)
            t = RowHeight * (ee + 0.25)
            g.DrawString(BankName, myFont, Brushes.Black, w, t)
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
            ' This adds the scroll offset to the clicked cell: row 1, column 3 with RowTop 2 gives
            ' 3 + 3*5 = 18. Empty cells past the last bank are ignored.
            i = c + (r + RowTop) * Cols
            If i < BankCounts Then
                EntryData = Bank(i).ID
                g.Dispose()
                Me.DialogResult = Windows.Forms.DialogResult.OK
                Me.Close()
            End If
        End If
    End Sub
    Private Sub VScrollBar1_Scroll(ByVal sender As Object, ByVal e As System.Windows.Forms.ScrollEventArgs) Handles VScrollBar1.Scroll
        RowTop = VScrollBar1.Value
        Timer1.Enabled = True
    End Sub

    Private Sub PictureBox1_MouseWheel(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PictureBox1.MouseWheel
        If VScrollBar1.Visible Then
            ' Each wheel event moves one row whatever its size, up for a positive delta, and is
            ' dropped if it would leave the scroll range.
            Dim n As Integer = VScrollBar1.Value - Math.Sign(e.Delta)
            If n >= 0 And n <= VScrollBar1.Maximum Then
                RowTop = n
                VScrollBar1.Value = n
                Timer1.Enabled = True
            End If
        End If
    End Sub
End Class
