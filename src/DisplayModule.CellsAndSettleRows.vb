' Draws single cells and four-column settlement rows of a grid onto a caller-supplied Graphics
' surface. Each routine fills a cell rectangle in its background colour, then draws text
' right-aligned with RSet and comma-grouped with Format. Column pixel positions and character-unit
' widths come from per-table arrays picked by DispStatus, or from the st arrays for settlement
' rows. A cell's top edge is LineHeight*Row+1, and its text is drawn at LineHeight*(Row+1)-dif so
' it sits in the lower part of the row. Each writer creates its own font and disposes it before
' returning.
Option Strict Off
Option Explicit On

Partial Module DisplayModule
	
	''' <summary>
	''' Draws one integer cell of the current table in colour Clr over that table's background
	''' colour. The Row check stops drawing below the page, but the font is still disposed either
	''' way.
	''' </summary>
	Private Sub WriteCurrency(ByVal g As System.Drawing.Graphics, ByVal Col As Integer, ByVal Row As Integer, ByVal Data As Integer, ByVal Clr As System.Drawing.Color)
		Dim f As System.Drawing.Font
		f = New System.Drawing.Font(myFontName, myFontSize, System.Drawing.FontStyle.Regular)
		
		Dim s As String
		Dim h, x, Length, y As Integer
		Dim adj, dif As Integer
		
		If Row < LinesInPage Then
			' "#,##0" groups thousands and always shows at least one digit: 1234567 becomes
			' "1,234,567" and 0 becomes "0".
			s = Format(Data, "#,##0")
			' adj is a small left inset for the text, and dif is the distance the text is lifted
			' from the next row's top edge; both scale with myFontSize through PixelCount.
			adj = PixelCount(myFontSize, 0.2)
			dif = PixelCount(myFontSize, 1.25)
			
			' The five cases differ only in their position and size arrays and background colour.
			' Any other DispStatus fills no background and leaves x, y and Length at zero.
			Select Case DispStatus
				Case Account
					x = aColPos(Col) + 1
					y = LineHeight * Row + 1
					' Starting one pixel inside the column and drawing one pixel short, with a
					' height of LineHeight-2, leaves the grid lines around the cell unpainted.
					Length = PixelCount(myFontSize, aColSize(Col)) - 1
					h = LineHeight - 2
					g.FillRectangle(New System.Drawing.SolidBrush(AccountColor), x, y, Length, h)
					' Length is reused here as a character count for RSet, twice the column size.
					' A column size of 6 right-aligns the number in 12 characters.
					Length = aColSize(Col) * 2
					x = aColPos(Col) + adj
					y = LineHeight * (Row + 1) - dif
				Case Deposit
					x = bColPos(Col) + 1
					y = LineHeight * Row + 1
					Length = PixelCount(myFontSize, bColSize(Col)) - 1
					h = LineHeight - 2
					g.FillRectangle(New System.Drawing.SolidBrush(BankColor), x, y, Length, h)
					Length = bColSize(Col) * 2
					x = bColPos(Col) + adj
					y = LineHeight * (Row + 1) - dif
				Case Credit
					x = cColPos(Col) + 1
					y = LineHeight * Row + 1
					Length = PixelCount(myFontSize, cColSize(Col)) - 1
					h = LineHeight - 2
					g.FillRectangle(New System.Drawing.SolidBrush(CardColor), x, y, Length, h)
					Length = cColSize(Col) * 2
					x = cColPos(Col) + adj
					y = LineHeight * (Row + 1) - dif
				Case Cash
					x = csColPos(Col) + 1
					y = LineHeight * Row + 1
					Length = PixelCount(myFontSize, csColSize(Col)) - 1
					h = LineHeight - 2
					g.FillRectangle(New System.Drawing.SolidBrush(CashColor), x, y, Length, h)
					Length = csColSize(Col) * 2
					x = csColPos(Col) + adj
					y = LineHeight * (Row + 1) - dif
				Case DataTable
					x = ddColPos(Col) + 1
					y = LineHeight * Row + 1
					Length = PixelCount(myFontSize, ddColSize(Col)) - 1
					h = LineHeight - 2
					g.FillRectangle(New System.Drawing.SolidBrush(DataColor), x, y, Length, h)
					Length = ddColSize(Col) * 2
					x = ddColPos(Col) + adj
					y = LineHeight * (Row + 1) - dif
			End Select
			
			' RSet pads on the left to right-align the text. A string longer than Length keeps
			' only its leftmost characters, so a number too wide for its column loses its trailing
			' digits.
			s = RSet(s, Length)
			g.DrawString(s, f, New System.Drawing.SolidBrush(Clr), x, y)
		End If
		f.Dispose()
		
	End Sub
	
	''' <summary>
	''' Repaints a row back to empty backgrounds. With Col = 0 the whole row is cleared: column 0 in
	''' the title colour and columns 1 to c-1 in the body colour. A non-zero Col clears only that
	''' one column in the body colour.
	''' </summary>
	Private Sub ClearLine(ByVal g As System.Drawing.Graphics, ByVal Row As Integer, Optional ByVal Col As Integer = 0)
		
		' These starting sizes are replaced when a case matches, because the assignments below
		' replace P and S with clones of the chosen arrays.
		Dim P(14) As Integer
		Dim S(14) As Double
		Dim c As Integer
		Dim h, x, y, Length As Integer
		Dim BackColor, TitleColor As System.Drawing.Color
		
		Select Case DispStatus
			Case Account
				' Clone returns Object, and Option Strict Off lets it be assigned to the typed
				' array without an explicit cast.
				P = aColPos.Clone()
				S = aColSize.Clone()
				c = aCols
				BackColor = AccountColor
				TitleColor = AccountTitleColor
			Case Deposit
				P = bColPos.Clone()
				S = bColSize.Clone()
				c = bCols
				BackColor = BankColor
				TitleColor = BankTitleColor
			Case Credit
				P = cColPos.Clone()
				S = cColSize.Clone()
				c = cCols
				BackColor = CardColor
				TitleColor = CardTitleColor
			Case Cash
				P = csColPos.Clone()
				S = csColSize.Clone()
				c = csCols
				BackColor = CashColor
				TitleColor = CashTitleColor
			Case DataTable
				P = ddColPos.Clone()
				S = ddColSize.Clone()
				c = ddCols
				BackColor = DataColor
				TitleColor = DataTitleColor
			' Only the totals table uses fixed colours here; the others take their colours from
			' the shared settings.
			Case TotalBudgets
				P = ysColPos.Clone()
				S = ysColSize.Clone()
				c = ysCols
				BackColor = System.Drawing.Color.Red
				TitleColor = System.Drawing.Color.Yellow
		End Select
		
		' Col doubles as the loop counter below, so the caller's value is not used after this
		' test.
		If Col = 0 Then
			x = P(0) + 1
			y = LineHeight * Row + 1
			Length = PixelCount(myFontSize, S(0)) - 1
			' The height here is LineHeight-1, one pixel taller than the writers' LineHeight-2
			' fill, so clearing also covers any leftover pixel at the bottom of the cell.
			h = LineHeight - 1
			g.FillRectangle(New System.Drawing.SolidBrush(TitleColor), x, y, Length, h)
			For Col = 1 To c - 1
				x = P(Col) + 1
				y = LineHeight * Row + 1
				Length = PixelCount(myFontSize, S(Col)) - 1
				h = LineHeight - 1
				g.FillRectangle(New System.Drawing.SolidBrush(BackColor), x, y, Length, h)
			Next Col
		Else
			x = P(Col) + 1
			y = LineHeight * Row + 1
			Length = PixelCount(myFontSize, S(Col)) - 1
			h = LineHeight - 1
			g.FillRectangle(New System.Drawing.SolidBrush(BackColor), x, y, Length, h)
		End If
		
	End Sub
	
	''' <summary>
	''' Draws one income row for code ID: name, budget, actual amount and the difference, all on
	''' IncomeColor.
	''' </summary>
	Private Sub WriteIncome(ByVal g As System.Drawing.Graphics, ByVal Row As Integer, ByVal ID As Integer)
		Dim f As System.Drawing.Font
		f = New System.Drawing.Font(myFontName, myFontSize, System.Drawing.FontStyle.Regular)
		
		Dim t As String
		Dim h, x, Length, y, w, adj, tbl, dif As Integer
		Dim ClsColor As System.Drawing.Color
		
		adj = PixelCount(myFontSize, 0.2)
		dif = PixelCount(myFontSize, 1.25)
		
		' The name goes through CripString with the column size, so it is fitted to column 0
		' before drawing.
		t = GetCodeName(ID)
		x = stColPos(0) + 1
		y = LineHeight * Row + 1
		Length = PixelCount(myFontSize, stColSize(0)) - 1
		h = LineHeight - 2
		g.FillRectangle(New System.Drawing.SolidBrush(IncomeColor), x, y, Length, h)
		x = stColPos(0) + adj
		y = LineHeight * (Row + 1) - dif
		t = CripString(t, stColSize(0))
		g.DrawString(t, f, System.Drawing.Brushes.Black, x, y)
		
		' GetCodeTable turns ID into an index into Code; the three numeric columns all read that
		' same entry.
		tbl = GetCodeTable(ID)
		t = RSet(Format(Code(tbl).Budget, "#,##0"), stColSize(1) * 2)
		x = stColPos(1) + 1
		y = LineHeight * Row + 1
		Length = PixelCount(myFontSize, stColSize(1)) - 1
		h = LineHeight - 2
		g.FillRectangle(New System.Drawing.SolidBrush(IncomeColor), x, y, Length, h)
		x = stColPos(1) + adj
		y = LineHeight * (Row + 1) - dif
		g.DrawString(t, f, System.Drawing.Brushes.Black, x, y)
		
		t = RSet(Format(Code(tbl).Account, "#,##0"), stColSize(2) * 2)
		x = stColPos(2) + 1
		y = LineHeight * Row + 1
		Length = PixelCount(myFontSize, stColSize(2)) - 1
		h = LineHeight - 2
		g.FillRectangle(New System.Drawing.SolidBrush(IncomeColor), x, y, Length, h)
		x = stColPos(2) + adj
		y = LineHeight * (Row + 1) - dif
		g.DrawString(t, f, System.Drawing.Brushes.Black, x, y)
		
		' For income, actual minus budget is the difference, so falling short is negative and
		' drawn red. A budget of 50,000 with 42,000 received gives -8,000 in red.
		w = Code(tbl).Account - Code(tbl).Budget
		If w >= 0 Then
			ClsColor = System.Drawing.Color.Black
		Else
			ClsColor = System.Drawing.Color.Red
		End If
		
		t = RSet(Format(w, "#,##0"), stColSize(3) * 2)
		x = stColPos(3) + 1
		y = LineHeight * Row + 1
		Length = PixelCount(myFontSize, stColSize(3)) - 1
		h = LineHeight - 2
		g.FillRectangle(New System.Drawing.SolidBrush(IncomeColor), x, y, Length, h)
		' Unlike the other columns, the difference text starts adj pixels left of the column
		' position instead of adj to the right.
		x = stColPos(3) - adj
		y = LineHeight * (Row + 1) - dif
		g.DrawString(t, f, New System.Drawing.SolidBrush(ClsColor), x, y)
		f.Dispose()
		
	End Sub
	
	''' <summary>
	''' Draws one payment row for code ID in the same four-column layout as WriteIncome, on
	''' PaymentColor.
	''' </summary>
	Private Sub WritePayment(ByVal g As System.Drawing.Graphics, ByVal Row As Integer, ByVal ID As Integer)
		Dim f As System.Drawing.Font
		f = New System.Drawing.Font(myFontName, myFontSize, System.Drawing.FontStyle.Regular)
		
		Dim t As String
		Dim h, x, Length, y, w, adj, tbl, dif As Integer
		Dim ClsColor As System.Drawing.Color
		
		adj = PixelCount(myFontSize, 0.2)
		dif = PixelCount(myFontSize, 1.25)
		
		t = GetCodeName(ID)
		x = stColPos(0) + 1
		y = LineHeight * Row + 1
		Length = PixelCount(myFontSize, stColSize(0)) - 1
		h = LineHeight - 2
		g.FillRectangle(New System.Drawing.SolidBrush(PaymentColor), x, y, Length, h)
		x = stColPos(0) + adj
		y = LineHeight * (Row + 1) - dif
		t = CripString(t, stColSize(0))
		g.DrawString(t, f, System.Drawing.Brushes.Black, x, y)
		
		tbl = GetCodeTable(ID)
		t = RSet(Format(Code(tbl).Budget, "#,##0"), stColSize(1) * 2)
		x = stColPos(1) + 1
		y = LineHeight * Row + 1
		Length = PixelCount(myFontSize, stColSize(1)) - 1
		h = LineHeight - 2
		g.FillRectangle(New System.Drawing.SolidBrush(PaymentColor), x, y, Length, h)
		x = stColPos(1) + adj
		y = LineHeight * (Row + 1) - dif
		g.DrawString(t, f, System.Drawing.Brushes.Black, x, y)
		
		t = RSet(Format(Code(tbl).Account, "#,##0"), stColSize(2) * 2)
		x = stColPos(2) + 1
		y = LineHeight * Row + 1
		Length = PixelCount(myFontSize, stColSize(2)) - 1
		h = LineHeight - 2
		g.FillRectangle(New System.Drawing.SolidBrush(PaymentColor), x, y, Length, h)
		x = stColPos(2) + adj
		y = LineHeight * (Row + 1) - dif
		g.DrawString(t, f, System.Drawing.Brushes.Black, x, y)
		
		' The sign is reversed from income: budget minus actual, so overspending is negative. A
		' budget of 30,000 with 35,000 spent gives -5,000 in red.
		w = Code(tbl).Budget - Code(tbl).Account
		If w >= 0 Then
			ClsColor = System.Drawing.Color.Black
		Else
			ClsColor = System.Drawing.Color.Red
		End If
		
		t = RSet(Format(w, "#,##0"), stColSize(3) * 2)
		x = stColPos(3) + 1
		y = LineHeight * Row + 1
		Length = PixelCount(myFontSize, stColSize(3)) - 1
		h = LineHeight - 2
		g.FillRectangle(New System.Drawing.SolidBrush(PaymentColor), x, y, Length, h)
		x = stColPos(3) - adj
		y = LineHeight * (Row + 1) - dif
		g.DrawString(t, f, New System.Drawing.SolidBrush(ClsColor), x, y)
		f.Dispose()
		
	End Sub
	
	''' <summary>
	''' Draws the income totals row. The caller supplies the summed budget Bgt and actual Ttl, since
	''' nothing here reads Code.
	''' </summary>
	Private Sub WriteInTotal(ByVal g As System.Drawing.Graphics, ByVal Row As Integer, ByVal Bgt As Integer, ByVal Ttl As Integer)
		Dim f As System.Drawing.Font
		f = New System.Drawing.Font(myFontName, myFontSize, System.Drawing.FontStyle.Regular)
		
		Dim t As String
		Dim h, x, Length, y, w, adj, dif As Integer
		Dim ClsColor As System.Drawing.Color
		
		adj = PixelCount(myFontSize, 0.2)
		dif = PixelCount(myFontSize, 1.25)
		
		' The label is a fixed string and, unlike code names, is not passed through CripString.
		t = "合　　計"
		x = stColPos(0) + 1
		y = LineHeight * Row + 1
		Length = PixelCount(myFontSize, stColSize(0)) - 1
		h = LineHeight - 2
		g.FillRectangle(New System.Drawing.SolidBrush(IncomeColor), x, y, Length, h)
		x = stColPos(0) + adj
		y = LineHeight * (Row + 1) - dif
		g.DrawString(t, f, System.Drawing.Brushes.Black, x, y)
		
		t = RSet(Format(Bgt, "#,##0"), stColSize(1) * 2)
		x = stColPos(1) + 1
		y = LineHeight * Row + 1
		Length = PixelCount(myFontSize, stColSize(1)) - 1
		h = LineHeight - 2
		g.FillRectangle(New System.Drawing.SolidBrush(IncomeColor), x, y, Length, h)
		x = stColPos(1) + adj
		y = LineHeight * (Row + 1) - dif
		g.DrawString(t, f, System.Drawing.Brushes.Black, x, y)
		
		t = RSet(Format(Ttl, "#,##0"), stColSize(2) * 2)
		x = stColPos(2) + 1
		y = LineHeight * Row + 1
		Length = PixelCount(myFontSize, stColSize(2)) - 1
		h = LineHeight - 2
		g.FillRectangle(New System.Drawing.SolidBrush(IncomeColor), x, y, Length, h)
		x = stColPos(2) + adj
		y = LineHeight * (Row + 1) - dif
		g.DrawString(t, f, System.Drawing.Brushes.Black, x, y)
		
		' Same sign rule as WriteIncome: actual minus budget, red when the total received is below
		' the total budget.
		w = Ttl - Bgt
		If w >= 0 Then
			ClsColor = System.Drawing.Color.Black
		Else
			ClsColor = System.Drawing.Color.Red
		End If
		
		t = RSet(Format(w, "#,##0"), stColSize(3) * 2)
		x = stColPos(3) + 1
		y = LineHeight * Row + 1
		Length = PixelCount(myFontSize, stColSize(3)) - 1
		h = LineHeight - 2
		g.FillRectangle(New System.Drawing.SolidBrush(IncomeColor), x, y, Length, h)
		x = stColPos(3) - adj
		y = LineHeight * (Row + 1) - dif
		g.DrawString(t, f, New System.Drawing.SolidBrush(ClsColor), x, y)
		f.Dispose()
		
	End Sub
	
	''' <summary>
	''' Draws the payment totals row from the caller's summed budget Bgt and actual Ttl, on
	''' PaymentColor.
	''' </summary>
	Private Sub WritePayTotal(ByVal g As System.Drawing.Graphics, ByVal Row As Integer, ByVal Bgt As Integer, ByVal Ttl As Integer)
		Dim f As System.Drawing.Font
		f = New System.Drawing.Font(myFontName, myFontSize, System.Drawing.FontStyle.Regular)
		
		Dim t As String
		Dim h, x, Length, y, w, adj, dif As Integer
		Dim ClsColor As System.Drawing.Color
		
		adj = PixelCount(myFontSize, 0.2)
		dif = PixelCount(myFontSize, 1.25)
		
		t = "合　　計"
		x = stColPos(0) + 1
		y = LineHeight * Row + 1
		Length = PixelCount(myFontSize, stColSize(0)) - 1
		h = LineHeight - 2
		g.FillRectangle(New System.Drawing.SolidBrush(PaymentColor), x, y, Length, h)
		x = stColPos(0) + adj
		y = LineHeight * (Row + 1) - dif
		g.DrawString(t, f, System.Drawing.Brushes.Black, x, y)
		
		t = RSet(Format(Bgt, "#,##0"), stColSize(1) * 2)
		x = stColPos(1) + 1
		y = LineHeight * Row + 1
		Length = PixelCount(myFontSize, stColSize(1)) - 1
		h = LineHeight - 2
		g.FillRectangle(New System.Drawing.SolidBrush(PaymentColor), x, y, Length, h)
		x = stColPos(1) + adj
		y = LineHeight * (Row + 1) - dif
		g.DrawString(t, f, System.Drawing.Brushes.Black, x, y)
		
		t = RSet(Format(Ttl, "#,##0"), stColSize(2) * 2)
		x = stColPos(2) + 1
		y = LineHeight * Row + 1
		Length = PixelCount(myFontSize, stColSize(2)) - 1
		h = LineHeight - 2
		g.FillRectangle(New System.Drawing.SolidBrush(PaymentColor), x, y, Length, h)
		x = stColPos(2) + adj
		y = LineHeight * (Row + 1) - dif
		g.DrawString(t, f, System.Drawing.Brushes.Black, x, y)
		
		' Same sign rule as WritePayment: budget minus actual, so total spending above budget
		' shows as a red negative.
		w = Bgt - Ttl
		If w >= 0 Then
			ClsColor = System.Drawing.Color.Black
		Else
			ClsColor = System.Drawing.Color.Red
		End If
		
		t = RSet(Format(w, "#,##0"), stColSize(3) * 2)
		x = stColPos(3) + 1
		y = LineHeight * Row + 1
		Length = PixelCount(myFontSize, stColSize(3)) - 1
		h = LineHeight - 2
		g.FillRectangle(New System.Drawing.SolidBrush(PaymentColor), x, y, Length, h)
		x = stColPos(3) - adj
		y = LineHeight * (Row + 1) - dif
		g.DrawString(t, f, New System.Drawing.SolidBrush(ClsColor), x, y)
		f.Dispose()
		
	End Sub
	
	''' <summary>
	''' Draws one bank row for ID: name, initial balance, change since the start, and current
	''' balance, on AssetsColor.
	''' </summary>
	Private Sub WriteAsset(ByVal g As System.Drawing.Graphics, ByVal Row As Integer, ByVal ID As Integer)
		Dim f As System.Drawing.Font
		f = New System.Drawing.Font(myFontName, myFontSize, System.Drawing.FontStyle.Regular)
		
		Dim t As String
		Dim h, x, Length, y, w, adj, tbl As Integer
		Dim ClsColor As System.Drawing.Color
		Dim dif As Integer
		
		adj = PixelCount(myFontSize, 0.2)
		dif = PixelCount(myFontSize, 1.25)
		
		t = GetBankName(ID)
		x = stColPos(0) + 1
		y = LineHeight * Row + 1
		Length = PixelCount(myFontSize, stColSize(0)) - 1
		h = LineHeight - 2
		g.FillRectangle(New System.Drawing.SolidBrush(AssetsColor), x, y, Length, h)
		x = stColPos(0) + adj
		y = LineHeight * (Row + 1) - dif
		t = CripString(t, stColSize(0))
		g.DrawString(t, f, System.Drawing.Brushes.Black, x, y)
		
		' GetBankTable turns ID into an index into Bank. Each of the three numbers is coloured on
		' its own sign, so one row can mix black and red.
		tbl = GetBankTable(ID)
		If Bank(tbl).InitialAccount >= 0 Then
			ClsColor = System.Drawing.Color.Black
		Else
			ClsColor = System.Drawing.Color.Red
		End If
		
		t = RSet(Format(Bank(tbl).InitialAccount, "#,##0"), stColSize(1) * 2)
		x = stColPos(1) + 1
		y = LineHeight * Row + 1
		Length = PixelCount(myFontSize, stColSize(1)) - 1
		h = LineHeight - 2
		g.FillRectangle(New System.Drawing.SolidBrush(AssetsColor), x, y, Length, h)
		x = stColPos(1) + adj
		y = LineHeight * (Row + 1) - dif
		g.DrawString(t, f, New System.Drawing.SolidBrush(ClsColor), x, y)
		
		' With an initial balance of 100,000 and a current one of 80,000, the change is -20,000 in
		' red while the current balance stays black.
		w = (Bank(tbl).CurrentAccount - Bank(tbl).InitialAccount)
		If w >= 0 Then
			ClsColor = System.Drawing.Color.Black
		Else
			ClsColor = System.Drawing.Color.Red
		End If
		
		t = RSet(Format(w, "#,##0"), stColSize(2) * 2)
		x = stColPos(2) + 1
		y = LineHeight * Row + 1
		Length = PixelCount(myFontSize, stColSize(2)) - 1
		h = LineHeight - 2
		g.FillRectangle(New System.Drawing.SolidBrush(AssetsColor), x, y, Length, h)
		x = stColPos(2) + adj
		y = LineHeight * (Row + 1) - dif
		g.DrawString(t, f, New System.Drawing.SolidBrush(ClsColor), x, y)
		
		If Bank(tbl).CurrentAccount >= 0 Then
			ClsColor = System.Drawing.Color.Black
		Else
			ClsColor = System.Drawing.Color.Red
		End If
		
		t = RSet(Format(Bank(tbl).CurrentAccount, "#,##0"), stColSize(3) * 2)
		x = stColPos(3) + 1
		y = LineHeight * Row + 1
		Length = PixelCount(myFontSize, stColSize(3)) - 1
		h = LineHeight - 2
		g.FillRectangle(New System.Drawing.SolidBrush(AssetsColor), x, y, Length, h)
		' As in the other rows, the last column's text is shifted left by adj rather than inset to
		' the right.
		x = stColPos(3) - adj
		y = LineHeight * (Row + 1) - dif
		g.DrawString(t, f, New System.Drawing.SolidBrush(ClsColor), x, y)
		f.Dispose()
		
	End Sub
	
End Module
