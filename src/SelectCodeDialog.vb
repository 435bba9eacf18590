''' <summary>
''' Shows the codes from Code() as a five-column grid in PictureBox1 and lets the user pick one.
''' Load sizes the grid, the form and the scroll bar, places the dialog, and picks the first visible
''' row. The grid is painted later through Timer1. Scrolling, the mouse wheel and Paint all set
''' RowTop or re-enable the timer, so every redraw starts from RowTop. A left click on a filled cell
''' stores that code's ID in EntryData and closes the dialog with OK.
''' </summary>
Public Class SelectCodeDialog
    Dim MeWidth As Integer
    Dim MeHeight As Integer
    Dim Rows As Integer
    Dim Cols As Integer
    Dim RowHeight As Integer
    Dim ColWidth As Integer
    Dim RowTop As Integer   '一番上に表示される行の番号を保持する(イベント内で更新する)
    Dim vRows As Integer    'ダイアログボックスに表示できるコード行数
    Dim g As Graphics
    '****************************************************************
    Private Sub SelectCodeDialog_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Me.Font = myFont
        RowHeight = PixelCount(myFontSize, 2)   '行間隔
        ColWidth = PixelCount(myFontSize, 12)   '列間隔
        Cols = 5        '列数は"5".行数はコード数より求める(初期化時にコード設定済み)
        '必要な行数を求める--> Rows:行数  Cols:列数
        Rows = Int(CodeCounts / Cols)
        If CodeCounts Mod Cols > 0 Then Rows += 1
        '一度に表示できる行数を求める。5行を超えるならスクロールバーを表示
        Dim SelectCode As Integer
        Dim i As Integer
        Dim vScroll As Boolean = False  'vScrollbar必要
        vRows = Math.Min(5, Rows)
        If Rows > vRows Then
            ' With Maximum = Rows - vRows, the scroll value is the index of the top visible row;
            ' e.g. 8 rows with 5 visible gives values 0 to 3.
            VScrollBar1.Maximum = Rows - vRows
            VScrollBar1.Value = 0
            VScrollBar1.Visible = True
            vScroll = True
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
        If vScroll Then
            PictureBox1.Left = (Width - PictureBox1.Width - VScrollBar1.Width) / 2 - 3
        Else
            PictureBox1.Left = (Width - PictureBox1.Width) / 2 - 3
        End If
        VScrollBar1.Left = PictureBox1.Left + PictureBox1.Width
        PictureBox1.Top = 11
        VScrollBar1.Top = PictureBox1.Top
        '*** Left,Top:ダイアログの位置 ***
        Me.Left = DialogLeft
        ' The dialog opens below the area described by DialogTop and DialogHeight when it fits
        ' within ScreenHeight less a 25-pixel margin, and above it otherwise.
        If DialogTop + DialogHeight + Me.Height < ScreenHeight - 25 Then
            Me.Top = DialogTop + DialogHeight
        Else
            Me.Top = DialogTop - Me.Height
        End If
        '--- この時点ですべてのサイズを設定する ---
        If EntryData <> 0 And vScroll Then
            For i = 0 To CodeCounts - 1
                If EntryData = Code(i).ID Then
                    ' SelectCode is 1-based and stays 0 when the ID is not found, which leads to
                    ' RowTop 0.
                    SelectCode = i + 1                          '選択済みデータの位置
                    Exit For
                End If
            Next i
            RowTop = Int(SelectCode / Cols)                 '単純化のため行に直してから列調整
            If SelectCode Mod Cols > 0 Then RowTop += 1
            ' This makes the selected code's row the bottom visible row; e.g. SelectCode 38 gives
            ' ceiling(38/5)=8, minus 5 visible rows gives RowTop 3, so rows 3 to 7 show and item
            ' 38 sits in row 7.
            RowTop = RowTop - vRows     '表示行数分さかのぼる　ただし<0は渡さない
            If RowTop < 0 Then RowTop = 0
        Else
            RowTop = 0
        End If
        VScrollBar1.Value = RowTop
        '--- 表示データ設定 ---
        Timer1.Interval = 10
        Timer1.Enabled = True
    End Sub
    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        Timer1.Enabled = False
        ' The drawing goes straight to the control's surface, so nothing keeps it; Paint
        ' re-enables the timer to draw it again.
        g = PictureBox1.CreateGraphics()
        g.Clear(Color.White)
        Dim i As Integer                        'Data
        Dim col As Integer                      'Col No
        Dim row As Integer                      'Row No
        Dim CodeName As String
        'Line 
        Dim StartX, StartY, EndX, EndY As Integer
        '--- Lineを描く(縦線) ---
        StartY = 0
        EndY = PictureBox1.Height
        For i = 1 To Cols - 1
            StartX = ColWidth * i
            EndX = StartX
            g.DrawLine(Pens.Black, StartX, StartY, EndX, EndY)
        Next
        '--- Lineを描く(横線) ---
        StartX = 0
        EndX = PictureBox1.Width
        For i = 1 To Cols - 1
            StartY = RowHeight * i
            EndY = StartY
            g.DrawLine(Pens.Black, StartX, StartY, EndX, EndY)
        Next
        '--- データ表示 ---
        '開始位置＝一番目に表示する行番号に列数を掛けたインデックス
        col = 0                     'Col=0から順番に"Cols"増加で各行を表示する
        row = 0                     '"Rows"増加で行更新
        ' Drawing runs from the first code of row RowTop to the last code, and cells below the box
        ' fall outside PictureBox1 and are not seen.
        For i = RowTop * Cols To CodeCounts - 1
            CodeName = CripString(GetCodeName(Code(i).ID), 12)   'センタリングにしたいが固定幅フォントでないよう
            StartX = ColWidth * col + PixelCount(myFontSize, 0.5)
            ' The text starts half a character in from the cell's left edge and a quarter row
            ' down.
            StartY = RowHeight * (row + 0.25)
            g.DrawString(CodeName, myFont, Brushes.Black, StartX, StartY)
            col += 1
            If col = Cols Then
                col = 0
                row += 1
            End If
        Next
    End Sub
    '再描画時にイメージを描き直す
    Private Sub Me_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
        Timer1.Enabled = True
    End Sub
    Private Sub PictureBox1_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PictureBox1.MouseClick
        If e.Button = Windows.Forms.MouseButtons.Left Then
            Dim selectNumber As Integer
            Dim selectCol As Integer
            Dim selectRow As Integer = Int(e.Y / RowHeight)        '行数
            selectCol = Int(e.X / ColWidth)         '列数
            ' A cell maps back to an index through the scroll offset; e.g. column 3 of the second
            ' visible row with RowTop 2 gives 3 + (1+2)*5 = 18.
            selectNumber = selectCol + (selectRow + RowTop) * Cols
            ' Clicks on empty cells after the last code do nothing.
            If selectNumber < CodeCounts Then
                EntryData = Code(selectNumber).ID  'Code():Array of Code Object
                EntryGroup = clItem
                g.Dispose()
                Me.DialogResult = Windows.Forms.DialogResult.OK
                Me.Close()
            End If
        End If
    End Sub
    '*** RowTop:イベントでも常にセット ***
    Private Sub VScrollBar1_Scroll(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ScrollEventArgs) Handles VScrollBar1.Scroll
        RowTop = VScrollBar1.Value  '常に最上段にセット
        Timer1.Enabled = True
    End Sub
    Private Sub PictureBox1_MouseWheel(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PictureBox1.MouseWheel
        If VScrollBar1.Visible Then
            ' Rolling the wheel away from the user gives a positive Delta and moves one row up;
            ' each event moves exactly one row whatever the size of Delta.
            Dim value As Integer = VScrollBar1.Value - Math.Sign(e.Delta)
            If value >= 0 And value <= VScrollBar1.Maximum Then
                RowTop = value
                VScrollBar1.Value = value
                Timer1.Enabled = True
            End If
        End If
    End Sub
End Class
