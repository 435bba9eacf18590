' Prepares the main form's data area for the table named by TableName. InitTable first picks that
' table's colors, button states, column count, column positions and headings. It then lays out
' either one grid (title strip, picture box and scroll bar) or two grids side by side, and draws
' empty ruled lines and column headings onto them. Per-table templates such as aColPos and
' aColTitle are cloned into the shared Cols and ColPos and a local title array, so ColPos
' describes the current table after the call. The module-level Graphics g1 to g4 are recreated on
' each call and stay assigned afterwards, and DispStatus records the table now shown.
Option Explicit On

Partial Module DisplayModule
    ''' <summary>
    ''' Buttons start disabled and each branch re-enables only those its table allows. A name that
    ''' matches no branch leaves the buttons disabled and the colors and column settings unchanged.
    ''' It then falls into the two-panel layout below, where no caption text or headings are drawn.
    ''' </summary>
    Public Sub InitTable(ByVal TableName As String)
        Dim TitleFont As New Font(myFontName, myFontSize, FontStyle.Regular)
        FormMain.ButtonBudget.Enabled = False
        FormMain.ButtonDeposit.Enabled = False
        FormMain.ButtonCredit.Enabled = False
        ' ColPos is reset to 15 zeroed entries. The single-grid branches replace it with a clone,
        ' while Settlement and Assets keep these zeros because their grids are measured from
        ' stColSize instead.
        ReDim ColPos(14)
        Dim curColTitle(14) As String
        Dim cnt As Integer

        ' In VB string comparison Nothing equals an empty string, so both a missing name and an
        ' empty one get the Account layout.
        If TableName = Account Or TableName = Nothing Then
            FormMain.ButtonBudget.Enabled = True
            FormMain.ButtonDeposit.Enabled = True
            FormMain.ButtonCredit.Enabled = True
            FormMain.PictureBox1.BackColor = AccountColor
            FormMain.TitleBox1.BackColor = AccountTitleColor
            Cols = aCols
            ' Clone gives a separate array, so later changes to ColPos or curColTitle do not reach
            ' the Account template arrays.
            ColPos = aColPos.Clone
            curColTitle = aColTitle.Clone

            ' For every single-grid table this width is overwritten by the layout code below,
            ' which makes PictureBox1 as wide as its title strip.
            FormMain.PictureBox1.Width = PixelCount(myFontSize, aChars)

            FormMain.ComboPanel.Visible = True
            FormMain.ComboBox1.Visible = True
            GraphName = GraphCode
        ElseIf TableName = Deposit Then
            FormMain.ButtonBudget.Enabled = True
            FormMain.ButtonDeposit.Enabled = True
            FormMain.ButtonCredit.Enabled = True
            FormMain.PictureBox1.BackColor = BankColor
            FormMain.TitleBox1.BackColor = BankTitleColor
            Cols = bCols
            ColPos = bColPos.Clone
            curColTitle = bColTitle.Clone


            FormMain.PictureBox1.Width = PixelCount(myFontSize, bChars)

            FormMain.ComboPanel.Visible = True
            GraphName = GraphBank
        ElseIf TableName = Credit Then
            FormMain.ButtonBudget.Enabled = True
            FormMain.ButtonDeposit.Enabled = True
            FormMain.ButtonCredit.Enabled = True
            FormMain.PictureBox1.BackColor = CardColor
            FormMain.TitleBox1.BackColor = CardTitleColor
            Cols = cCols
            ColPos = cColPos.Clone
            curColTitle = cColTitle.Clone

            FormMain.PictureBox1.Width = PixelCount(myFontSize, cChars)

            FormMain.ComboPanel.Visible = True
            GraphName = GraphCard
        ElseIf TableName = Cash Then
            FormMain.ButtonBudget.Enabled = True
            FormMain.ButtonDeposit.Enabled = True
            FormMain.ButtonCredit.Enabled = True
            FormMain.PictureBox1.BackColor = CashColor
            FormMain.TitleBox1.BackColor = CashTitleColor
            Cols = csCols
            ColPos = csColPos.Clone
            curColTitle = csColTitle.Clone

            FormMain.PictureBox1.Width = PixelCount(myFontSize, csChars)

            FormMain.ComboPanel.Visible = True
            GraphName = GraphCode
        ElseIf TableName = DataTable Then
            FormMain.ButtonBudget.Enabled = True
            FormMain.ButtonDeposit.Enabled = True
            FormMain.ButtonCredit.Enabled = True
            FormMain.PictureBox1.BackColor = DataColor
            FormMain.TitleBox1.BackColor = DataTitleColor
            Cols = ddCols
            ColPos = ddColPos.Clone
            curColTitle = dColTitle.Clone

            FormMain.PictureBox1.Width = PixelCount(myFontSize, ddChars)

            FormMain.ComboPanel.Visible = False
            GraphName = GraphCode
        ElseIf TableName = TotalSettle Then
            FormMain.ButtonDeposit.Enabled = True
            FormMain.ButtonCredit.Enabled = True
            FormMain.PictureBox1.BackColor = CType(TotalColor, Color)
            FormMain.TitleBox1.BackColor = CType(TotalTitlecolor, Color)
            Cols = yCols
            ColPos = yColPos.Clone
            curColTitle = yColTitle.Clone

            FormMain.PictureBox1.Width = PixelCount(myFontSize, yChars)

            FormMain.ComboPanel.Visible = False
            GraphName = GraphCode


        ElseIf TableName = TotalAssets Then
            FormMain.ButtonBudget.Enabled = True
            FormMain.PictureBox1.BackColor = CType(TotalColor, Color)
            FormMain.TitleBox1.BackColor = CType(TotalTitlecolor, Color)
            Cols = ysCols
            ColPos = ysColPos.Clone
            curColTitle = ysColTitle.Clone

            FormMain.PictureBox1.Width = PixelCount(myFontSize, ysChars)

            FormMain.ComboPanel.Visible = False
            GraphName = GraphCode
        ElseIf TableName = TotalBudgets Then
            FormMain.ButtonDeposit.Enabled = True
            FormMain.ButtonCredit.Enabled = True
            FormMain.PictureBox1.BackColor = CType(TotalColor, Color)
            FormMain.TitleBox1.BackColor = CType(TotalTitlecolor, Color)
            Cols = ysCols
            ColPos = ysColPos.Clone
            curColTitle = ysColTitle.Clone
            ' TotalBudgets reuses the ysColTitle template but replaces the first heading; the
            ' change stays local because curColTitle is a clone.
            curColTitle(0) = "予　算　項　目"


            FormMain.PictureBox1.Width = PixelCount(myFontSize, ysChars)

            FormMain.ComboPanel.Visible = False
            GraphName = GraphCode
        ElseIf TableName = TotalDiffer Then
            FormMain.ButtonDeposit.Enabled = True
            FormMain.ButtonCredit.Enabled = True
            FormMain.PictureBox1.BackColor = CType(TotalColor, Color)
            FormMain.TitleBox1.BackColor = CType(TotalTitlecolor, Color)
            Cols = yCols
            ColPos = yColPos.Clone
            curColTitle = yColTitle.Clone
            curColTitle(0) = "予　算　項　目"

            FormMain.PictureBox1.Width = PixelCount(myFontSize, ysChars)

            FormMain.ComboPanel.Visible = False
            GraphName = GraphCode

        ElseIf TableName = Settlement Then
            FormMain.ButtonBudget.Enabled = True
            FormMain.ButtonDeposit.Enabled = True
            FormMain.ButtonCredit.Enabled = True
            FormMain.PictureBox1.BackColor = IncomeColor
            FormMain.TitleBox1.BackColor = IncomeTitleColor
            FormMain.PictureBox2.BackColor = PaymentColor
            FormMain.TitleBox2.BackColor = PaymentTitleColor
            FormMain.ComboPanel.Visible = False
            GraphName = GraphCode
            
        ElseIf TableName = Assets Then
            FormMain.ButtonBudget.Enabled = True
            FormMain.ButtonDeposit.Enabled = True
            FormMain.ButtonCredit.Enabled = True
            FormMain.PictureBox1.BackColor = AssetsColor
            FormMain.TitleBox1.BackColor = AssetsTitleColor
            FormMain.PictureBox2.BackColor = DebtColor
            FormMain.TitleBox2.BackColor = DebtTitleColor
            FormMain.ComboPanel.Visible = False
            GraphName = GraphBank
        End If

        ' Drawing done through CreateGraphics is not kept by the controls. A repaint erases the
        ' grid, so this routine has to run again to restore it. The previous call's Graphics are
        ' released first.
        If g1 IsNot Nothing Then g1.Dispose()
        If g2 IsNot Nothing Then g2.Dispose()
        If g3 IsNot Nothing Then g3.Dispose()
        If g4 IsNot Nothing Then g4.Dispose()
        g1 = FormMain.PictureBox1.CreateGraphics
        g2 = FormMain.PictureBox2.CreateGraphics
        g3 = FormMain.TitleBox1.CreateGraphics
        g4 = FormMain.TitleBox2.CreateGraphics

        ' Colors are assigned before this point, so Clear paints each box in its new BackColor and
        ' wipes any grid drawn for the previous table.
        g1.Clear(FormMain.PictureBox1.BackColor)
        g2.Clear(FormMain.PictureBox2.BackColor)
        g3.Clear(FormMain.TitleBox1.BackColor)
        g4.Clear(FormMain.TitleBox2.BackColor)
        FormMain.LabelTable.Text = TableName

        ' Only the tables listed here use the single-grid layout; every other name, including
        ' Settlement and Assets, takes the two-panel branch.
        If TableName = Account Or TableName = Deposit Or TableName = Credit Or _
        TableName = Cash Or TableName = DataTable Or TableName = TotalSettle Or _
        TableName = TotalAssets Or TableName = TotalBudgets Or TableName = TotalDiffer _
        Or TableName = Nothing Then
            FormMain.Label2.Visible = False
            FormMain.Label3.Visible = False
            FormMain.TitleBox2.Visible = False
            FormMain.PictureBox2.Visible = False
            FormMain.VScrollBar2.Visible = False

            FormMain.PanelData.Height = PanelDataHeight
            ' The title strip and scroll bar together fill the panel width. For example, with
            ' PanelDataWidth 800 and a 17-pixel scroll bar, the strip is 782 wide and the bar
            ' starts at x=782.
            FormMain.TitleBox1.Width = PanelDataWidth - FormMain.VScrollBar1.Width - 1
            FormMain.TitleBox1.Height = LineHeight
            FormMain.TitleBox1.Top = 0
            FormMain.TitleBox1.Left = 0
            FormMain.PictureBox1.Width = FormMain.TitleBox1.Width
            ' The grid holds LinesInPage rows stacked directly under the title strip, e.g. 20 × 24
            ' = 480 pixels tall.
            FormMain.PictureBox1.Height = LinesInPage * LineHeight
            FormMain.PictureBox1.Top = FormMain.TitleBox1.Top + FormMain.TitleBox1.Height
            FormMain.PictureBox1.Left = 0
            FormMain.VScrollBar1.Height = FormMain.PictureBox1.Height
            FormMain.VScrollBar1.Top = FormMain.PictureBox1.Top
            FormMain.VScrollBar1.Left = FormMain.PictureBox1.Left + FormMain.PictureBox1.Width
            ' The width was set twice above; under Mono each change repaints the whole box later,
            ' over the grid, so that repaint is done now, before the drawing.
            FormMain.PictureBox1.Update()
            ' Aligns ComboPanel's right edge with the data panel's right edge (measured past
            ' PanelButtons) and its top with the table label.
            FormMain.ComboPanel.Left = FormMain.PanelButtons.Width + PanelDataWidth - FormMain.ComboPanel.Width
            FormMain.ComboPanel.Top = FormMain.LabelTable.Top
        
            Dim Pt As Point
            Dim Pt1 As Point
            Pt.X = 0
            Pt1.X = FormMain.PictureBox1.Width
            ' LinesInPage rows need LinesInPage-1 interior lines; with LineHeight 24 they fall at
            ' y=24, 48 and so on, and the outer edges stay undrawn.
            For cnt = 1 To LinesInPage - 1
                Pt.Y = LineHeight * cnt
                Pt1.Y = Pt.Y
                g1.DrawLine(Pens.Black, Pt, Pt1)
            Next

            Pt.Y = 0
            Pt1.Y = FormMain.PictureBox1.Height
            ' Starts at index 1 because ColPos(0) is the left edge, so Cols-1 lines divide Cols
            ' columns. The same x positions are repeated on the title strip so headings line up
            ' with the data.
            For cnt = 1 To Cols - 1
                Pt.X = ColPos(cnt)
                Pt1.X = Pt.X
                g1.DrawLine(Pens.Black, Pt, Pt1)
            Next

            Pt.Y = 0
            Pt1.Y = FormMain.TitleBox1.Height
            For cnt = 1 To Cols - 1
                Pt.X = ColPos(cnt)
                Pt1.X = Pt.X
                g3.DrawLine(Pens.Black, Pt, Pt1)
            Next

            ' Headings sit a quarter of the strip height down (6 pixels for a 24-pixel line). Each
            ' one is half a character in from its column's left edge, using PixelCount of 0.5 at
            ' the title font size.
            Pt.Y = CInt(FormMain.TitleBox1.Height * 0.25)
            For cnt = 0 To Cols - 1
                Pt.X = ColPos(cnt) + PixelCount(TitleFont.Size, 0.5)
                g3.DrawString(curColTitle(cnt), TitleFont, Brushes.Black, CSng(Pt.X), CSng(Pt.Y))
            Next

            For cnt = 0 To LinesInPage - 1
            Next

        Else
            FormMain.Label2.Visible = True
            FormMain.Label3.Visible = True
            FormMain.TitleBox2.Visible = True
            FormMain.PictureBox2.Visible = True

            ' Label2 and Label3 serve as section captions at the top, and both title strips start
            ' 5 pixels below them.
            FormMain.Label2.Top = 0
            FormMain.Label3.Top = 0
            ' Two grids share the panel width: each gets half of what remains after two scroll
            ' bars and a 10-pixel gap, e.g. (800 - 34 - 10) / 2 = 378.
            FormMain.TitleBox1.Width = CInt((PanelDataWidth - FormMain.VScrollBar1.Width * 2 - 10) / 2)
            FormMain.TitleBox1.Height = LineHeight
            FormMain.TitleBox1.Top = FormMain.Label2.Top + FormMain.Label2.Height + 5
            FormMain.TitleBox1.Left = 0
            FormMain.Label2.Left = FormMain.TitleBox1.Left
            FormMain.PictureBox1.Width = FormMain.TitleBox1.Width
            ' One row fewer than the single layout, leaving room for the caption labels above the
            ' strips.
            FormMain.PictureBox1.Height = (LinesInPage - 1) * LineHeight
            FormMain.PictureBox1.Top = FormMain.TitleBox1.Top + FormMain.TitleBox1.Height
            FormMain.PictureBox1.Left = 0
            FormMain.VScrollBar1.Height = FormMain.PictureBox1.Height
            FormMain.VScrollBar1.Top = FormMain.PictureBox1.Top
            FormMain.VScrollBar1.Left = FormMain.PictureBox1.Left + FormMain.PictureBox1.Width

            FormMain.TitleBox2.Width = FormMain.TitleBox1.Width
            FormMain.TitleBox2.Height = FormMain.TitleBox1.Height
            FormMain.TitleBox2.Top = FormMain.TitleBox1.Top
            ' The right grid starts just past the left grid's scroll bar and mirrors the left
            ' grid's width, height and top.
            FormMain.TitleBox2.Left = FormMain.VScrollBar1.Left + FormMain.VScrollBar1.Width
            FormMain.Label3.Left = FormMain.TitleBox2.Left
            FormMain.PictureBox2.Width = FormMain.TitleBox2.Width
            FormMain.PictureBox2.Height = (LinesInPage - 1) * LineHeight
            FormMain.PictureBox2.Top = FormMain.TitleBox2.Top + FormMain.TitleBox2.Height
            FormMain.PictureBox2.Left = FormMain.TitleBox2.Left
            FormMain.VScrollBar2.Height = FormMain.PictureBox2.Height
            FormMain.VScrollBar2.Top = FormMain.PictureBox2.Top
            FormMain.VScrollBar2.Left = FormMain.PictureBox2.Left + FormMain.PictureBox2.Width

            Dim Pt As Point
            Dim Pt1 As Point
            Pt.X = 0
            Pt1.X = FormMain.PictureBox1.Width
            ' These boxes hold LinesInPage-1 rows, so only LinesInPage-2 interior lines are drawn.
            For cnt = 1 To LinesInPage - 2
                Pt.Y = LineHeight * cnt
                Pt1.Y = Pt.Y
                g1.DrawLine(Pens.Black, Pt, Pt1)
            Next

            ' The last boundary becomes the box's right edge, and column 3's size is recomputed
            ' from the gap so that column stretches to fill the width. For example,
            ' stColPos(3)=300, width 378 and font size 10 give (378-300)/(10*15)*10 = 5.2, before
            ' conversion to stColSize's element type.
            stColPos(4) = FormMain.PictureBox1.Width
            stColSize(3) = (stColPos(4) - stColPos(3)) / (myFontSize * 15) * 10

            Pt.Y = 0
            Pt1.Y = FormMain.PictureBox1.Height
            Pt.X = 0
            ' Boundaries come from adding PixelCount of each column size in turn, not from reading
            ' stColPos. stCols-1 lines are drawn, and the last column ends at the box edge. The
            ' same accumulation is repeated for all four boxes so their lines coincide.
            For cnt = 0 To stCols - 2
                Pt.X = Pt.X + PixelCount(myFontSize, stColSize(cnt))
                Pt1.X = Pt.X
                g1.DrawLine(Pens.Black, Pt, Pt1)
            Next

            Pt.Y = 0
            Pt1.Y = FormMain.TitleBox1.Height
            Pt.X = 0
            For cnt = 0 To stCols - 2
                Pt.X = Pt.X + PixelCount(myFontSize, stColSize(cnt))
                Pt1.X = Pt.X
                g3.DrawLine(Pens.Black, Pt, Pt1)
            Next

            ' The right grid uses the same row spacing as the left, so rows across both panels
            ' line up.
            Pt.X = 0
            Pt1.X = FormMain.PictureBox2.Width
            For cnt = 1 To LinesInPage - 2
                Pt.Y = LineHeight * cnt
                Pt1.Y = Pt.Y
                g2.DrawLine(Pens.Black, Pt, Pt1)
            Next

            Pt.Y = 0
            Pt1.Y = FormMain.PictureBox2.Height
            Pt.X = 0
            For cnt = 0 To stCols - 2
                Pt.X = Pt.X + PixelCount(myFontSize, stColSize(cnt))
                Pt1.X = Pt.X
                g2.DrawLine(Pens.Black, Pt, Pt1)
            Next

            Pt.Y = 0
            Pt1.Y = FormMain.TitleBox2.Height
            Pt.X = 0
            For cnt = 0 To stCols - 2
                Pt.X = Pt.X + PixelCount(myFontSize, stColSize(cnt))
                Pt1.X = Pt.X
                g4.DrawLine(Pens.Black, Pt, Pt1)
            Next

            ' Captions and headings depend on the table. Settlement shows income and expenditure
            ' headings from inColTitle and outColTitle; Assets shows assets and liabilities from
            ' stColTitle and dbColTitle. Each heading starts 9 pixels into its column, and x
            ' advances by the same PixelCount sums used for the lines.
            If TableName = Settlement Then
                FormMain.Label2.Text = "収入の部"
                FormMain.Label3.Text = "支出の部"
                Pt.Y = CInt(FormMain.TitleBox1.Height * 0.25)
                Pt.X = 0
                For cnt = 0 To stCols - 1
                    g3.DrawString(inColTitle(cnt), TitleFont, Brushes.Black, CSng(Pt.X + 9), CSng(Pt.Y))
                    Pt.X = Pt.X + PixelCount(myFontSize, stColSize(cnt))
                Next
                Pt.Y = CInt(FormMain.TitleBox2.Height * 0.25)
                Pt.X = 0
                For cnt = 0 To stCols - 1
                    g4.DrawString(outColTitle(cnt), TitleFont, Brushes.Black, CSng(Pt.X + 9), CSng(Pt.Y))
                    Pt.X = Pt.X + PixelCount(myFontSize, stColSize(cnt))
                Next
            ElseIf TableName = Assets Then
                FormMain.Label2.Text = "資産の部"
                FormMain.Label3.Text = "負債の部"
                Pt.Y = CInt(FormMain.TitleBox1.Height * 0.25)
                Pt.X = 0
                For cnt = 0 To stCols - 1
                    g3.DrawString(stColTitle(cnt), TitleFont, Brushes.Black, CSng(Pt.X + 9), CSng(Pt.Y))
                    Pt.X = Pt.X + PixelCount(myFontSize, stColSize(cnt))
                Next
                Pt.Y = CInt(FormMain.TitleBox2.Height * 0.25)
                Pt.X = 0
                For cnt = 0 To stCols - 1
                    g4.DrawString(dbColTitle(cnt), TitleFont, Brushes.Black, CSng(Pt.X + 9), CSng(Pt.Y))
                    Pt.X = Pt.X + PixelCount(myFontSize, stColSize(cnt))
                Next
            End If
        End If
        ' Set after all drawing, including for a name that matched no branch, so DispStatus always
        ' holds the last name passed in.
        DispStatus = TableName
        ' The font is needed only for the heading DrawString calls above and is released here at
        ' the end of the routine.
        TitleFont.Dispose()
    End Sub
End Module
