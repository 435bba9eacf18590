''' <summary>
''' Runs a small four-function calculator dialog that edits one amount and hands it back through the
''' shared EntryData value when OK is pressed. Load copies EntryData, the rounding mode CalcRound
''' and the decimal count SubOrders into the display and two combo boxes, whose change handlers
''' write the choices back to those shared values. Digit, point and operator input, from buttons or
''' keys, flows through SetTextBox, KeyOperation and DoEqual, which share the fields Operation,
''' Operand, EnterOp and Flag, while TextChanged keeps EnterOp equal to what is shown. A red
''' ErrorButton marks an out-of-range or failed result and blocks most input until CA or CE clears
''' it, and SetSubDigits rounds each fractional value before it is displayed.
''' </summary>
Public Class Calcurater
    ''' <summary>
    ''' Pending operator as a one-character string, or "" when there is none; KeyOperation sets it
    ''' and DoEqual clears it once a result is produced.
    ''' </summary>
    Dim Operation As String
    ''' <summary>
    ''' Left-hand value, copied from EnterOp when an operator key is pressed.
    ''' </summary>
    Dim Operand As Double
    ''' <summary>
    ''' DoEqual sets this from EnterOp at its start and sets it back to zero at its end, and Load
    ''' and CA also set zero, so it is zero whenever DoEqual reads it in the Flag-true case.
    ''' </summary>
    Dim PreEnterOp As Double
    ''' <summary>
    ''' Numeric value of the current entry; TextChanged keeps it equal to the display, and DoEqual,
    ''' sign change and the clear keys also write it directly.
    ''' </summary>
    Dim EnterOp As Double
    ''' <summary>
    ''' True after an operator or a result: the next digit or point replaces the display instead of
    ''' appending, and another operator key swaps the pending one without calculating.
    ''' </summary>
    Dim Flag As Boolean

    Private Sub ButtonOK_Click( _
        ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _
        ButtonOK.Click

        ' An empty display, or one that is no number yet such as a lone "-", keeps the dialog
        ' open. Otherwise the amount is returned through EntryData.
        If TextBox1.Text <> "" AndAlso IsNumeric(TextBox1.Text) Then
            ' The display is returned as shown, so an operation still pending without = is
            ' dropped.
            EntryData = CType(TextBox1.Text, Double)
            Me.DialogResult = DialogResult.OK
            Me.Close()
        End If
    End Sub

    Private Sub ButtonCancel_Click( _
        ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _
        ButtonCancel.Click

        ' EntryData is not touched, so the caller keeps its amount.
        Me.DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub Calcurater_Load( _
        ByVal sender As Object, ByVal e As System.EventArgs) Handles _
        MyBase.Load
        Dim i As Integer

        ComboBoxRound.Items.Clear()
        ComboBoxRound.Items.Add(Rup)
        ComboBoxRound.Items.Add(Round)
        ComboBoxRound.Items.Add(Rdown)

        ' Setting SelectedIndex raises the change handler, which writes the chosen item back to
        ' CalcRound; an unrecognised mode falls back to the middle entry.
        Select Case CalcRound
            Case Rup
                ComboBoxRound.SelectedIndex = 0
            Case Round
                ComboBoxRound.SelectedIndex = 1
            Case Rdown
                ComboBoxRound.SelectedIndex = 2
            Case Else
                ComboBoxRound.SelectedIndex = 1
        End Select

        ' Offers 0 to 4 decimal places; an out-of-range SubOrders matches no item in the loop, so
        ' index 0 is chosen below and written back through the change handler.
        ComboBoxSubOrder.Items.Clear()
        For i = 0 To 4
            ComboBoxSubOrder.Items.Add(i.ToString)
            If i = SubOrders Then
                ComboBoxSubOrder.SelectedIndex = i
            End If
        Next i
        If ComboBoxSubOrder.SelectedIndex = -1 Then
            ComboBoxSubOrder.SelectedIndex = 0
        End If

        ' Only a positive amount is shown; fractional ones go through SetSubDigits, so 2.5 with 0
        ' decimals under Round shows "3".
        If EntryData > 0 Then
            If EntryData Mod 1 > 0 Then
                TextBox1.Text = SetSubDigits(EntryData)
            Else
                TextBox1.Text = Format(EntryData, "#0")
            End If
        Else
            TextBox1.Text = ""
        End If

        ErrorButton.BackColor = Color.LightGray
        ' Setting TextBox1.Text above already updated EnterOp through TextChanged; this assignment
        ' also holds a zero or negative amount even though the display was left empty.
        EnterOp = EntryData                       ' 電卓状態変数初期化
        Operand = 0
        Operation = ""
        PreEnterOp = 0
        ErrorButton.Text = ""
        ErrorButton.BackColor = Color.LightGray

        ' Places the dialog below the area ending at DialogTop + DialogHeight when it fits above
        ' ScreenHeight less 25, otherwise above DialogTop.
        Me.Left = DialogLeft + EntryGroup
        If DialogTop + DialogHeight + Me.Height < ScreenHeight - 25 Then
            Me.Top = DialogTop + DialogHeight
        Else
            Me.Top = DialogTop - Me.Height
        End If

        ' Focus is deferred to the first tick because the form is not yet visible during Load; the
        ' tick handler switches the timer off so it runs once.
        Timer1.Interval = 10
        Timer1.Enabled = True
    End Sub

    Private Sub Timer1_Tick( _
        ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _
        Timer1.Tick

        Timer1.Enabled = False
        TextBox1.Focus()
    End Sub

    Private Sub ComboBoxSubOrder_SelectedIndexChanged( _
        ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _
        ComboBoxSubOrder.SelectedIndexChanged

        ' Items are the strings "0" to "4", converted back to an integer; SetSubDigits reads
        ' SubOrders on the next formatting.
        SubOrders = CType(ComboBoxSubOrder.SelectedItem, Integer)
    End Sub

    Private Sub ComboBoxRound_SelectedIndexChanged( _
        ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _
        ComboBoxRound.SelectedIndexChanged

        CalcRound = CType(ComboBoxRound.SelectedItem, String)
    End Sub

    Private Sub Button1_Click( _
        ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _
        Button1.Click

        ' Each digit button goes through SetTextBox, which applies the error check, the
        ' nine-character limit and new-entry handling.
        SetTextBox(CChar("1"))
    End Sub

    Private Sub Button2_Click( _
        ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _
        Button2.Click

        SetTextBox(CChar("2"))
    End Sub

    Private Sub Button3_Click( _
        ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _
        Button3.Click

        SetTextBox(CChar("3"))
    End Sub

    Private Sub Button4_Click( _
        ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _
        Button4.Click

        SetTextBox(CChar("4"))
    End Sub

    Private Sub Button5_Click( _
         ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _
         Button5.Click

        SetTextBox(CChar("5"))
    End Sub

    Private Sub Button6_Click( _
         ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _
         Button6.Click

        SetTextBox(CChar("6"))
    End Sub

    Private Sub Button7_Click( _
         ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _
         Button7.Click

        SetTextBox(CChar("7"))
    End Sub

    Private Sub Button8_Click( _
         ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _
         Button8.Click

        SetTextBox(CChar("8"))
    End Sub

    Private Sub Button9_Click( _
         ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _
         Button9.Click

        SetTextBox(CChar("9"))
    End Sub

    Private Sub Button0_Click( _
         ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _
         Button0.Click

        SetTextBox(CChar("0"))
    End Sub

    Private Sub Button00_Click( _
         ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _
         Button00.Click

        ' A red ErrorButton marks an error; input stays blocked until CA or CE.
        If ErrorButton.BackColor = Color.Red Then
            Exit Sub
        End If

        ' After an operator or result, the new entry starts as a single "0".
        If Flag = False Then
            TextBox1.Text &= "00"
        Else
            TextBox1.Text = "0"
            Flag = False
        End If
    End Sub

    '   小数点入力
    Private Sub ButtonPeriod_Click( _
         ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _
         ButtonPeriod.Click

        If ErrorButton.BackColor = Color.Red Then
            Exit Sub
        End If

        ' A point is accepted when a new entry is starting or the display has none yet; "12"
        ' becomes "12.", while after an operator the entry starts over as "0.".
        If Flag Or TextBox1.Text.IndexOf(".") < 0 Then
            If Flag = False Then
                TextBox1.Text &= "."
            Else
                TextBox1.Text = "0."
                Flag = False
            End If
        End If
    End Sub

    Private Sub ButtonEqual_Click( _
         ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _
         ButtonEqual.Click

        If ErrorButton.BackColor = Color.Red Then
            Exit Sub
        End If

        DoEqual()
    End Sub

    Private Sub VATButton_Click( _
        ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _
        VATButton.Click
        Dim tempnum As Double, vat As Double

        ' Only the display changes; EnterOp follows through TextChanged and any pending operation
        ' is kept, so "100 + 200 VAT =" adds the taxed 200 to 100.
        If TextBox1.Text <> "" AndAlso IsNumeric(TextBox1.Text) Then
            tempnum = CType(TextBox1.Text, Double)
            vat = tempnum * (1 + TaxRate)

            If vat <> 0 Then
                ' Whole results print without decimals; fractional ones are rounded by
                ' SetSubDigits.
                If vat Mod 1 <> 0 Then
                    TextBox1.Text = SetSubDigits(vat)
                Else
                    TextBox1.Text = Format(vat, "#0")
                End If
            Else
                TextBox1.Text = "0"
            End If
        End If
    End Sub

    Private Sub ButtonDiv_Click( _
         ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _
         ButtonDiv.Click

        KeyOperation(CChar("/"))
    End Sub

    Private Sub ButtonMulti_Click( _
         ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _
         ButtonMulti.Click

        KeyOperation(CChar("*"))
    End Sub

    Private Sub ButtonSub_Click( _
         ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _
         ButtonSub.Click

        KeyOperation(CChar("-"))
    End Sub

    Private Sub ButtonAdd_Click( _
         ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _
         ButtonAdd.Click

        KeyOperation(CChar("+"))
    End Sub

    Private Sub KeyOperation(ByVal OpCode As Char)

        If ErrorButton.BackColor = Color.Red Then
            Exit Sub
        End If

        ' Chains calculations: in "2 + 3 *", typing 3 cleared Flag, so DoEqual shows 5 and 5
        ' becomes the Operand for "*". Two operators in a row only swap the operator, since Flag
        ' is still True.
        If Operation <> "" And Flag = False Then    'Didn't press = before
            DoEqual()
        End If
        Operation = CType(OpCode, String)
        ' Read after DoEqual so a just-computed result becomes the left-hand value.
        Operand = EnterOp
        Flag = True
    End Sub

    Private Sub ButtonCA_Click( _
         ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _
         ButtonCA.Click
        'Reset main click
        TextBox1.Text = "0"
        ' Full reset, which also clears the error state; Flag is left as it is.
        EnterOp = 0
        Operand = 0
        Operation = ""
        PreEnterOp = 0
        ErrorButton.Text = ""
        ErrorButton.BackColor = Color.LightGray
    End Sub

    Private Sub ButtonCE_Click( _
         ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _
         ButtonCE.Click
        'Reset this operation
        TextBox1.Text = "0"
        ' Clears only the current entry and the error, so the pending operator and Operand
        ' survive: "8 + 5 CE 2 =" gives 10.
        EnterOp = 0
        ErrorButton.Text = ""
        ErrorButton.BackColor = Color.LightGray
    End Sub

    Private Sub ButtonShift_Click( _
         ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _
         ButtonShift.Click
        Dim tempstr As String, templen As Integer

        If ErrorButton.BackColor = Color.Red Then
            Exit Sub
        End If

        ' A lone "-" or an empty display becomes "0"; otherwise the last character goes, so "5"
        ' becomes "" and TextChanged sets EnterOp to zero.
        If TextBox1.Text = "-" Then
            tempstr = "0"
        Else
            tempstr = TextBox1.Text
            If tempstr <> "" Then
                templen = tempstr.Length
                tempstr = Strings.Left(tempstr, templen - 1)
            Else
                tempstr = "0"
            End If
        End If

        TextBox1.Text = tempstr
    End Sub

    Private Sub ButtonCS_Click( _
         ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _
         ButtonCS.Click

        ' Negates the value rather than the text; zero shows as "-" so the next digit, while Flag
        ' is False, builds a negative number such as "-7".
        EnterOp = -EnterOp
        If EnterOp = 0 Then
            TextBox1.Text = "-"
        Else
            TextBox1.Text = CType(EnterOp, String)
        End If
    End Sub

    '   = キー処理
    Private Sub DoEqual()
        '   Pressed equals before entering an operator
        If Operation = "" Then
            ' = with no pending operator, including a second = straight after a result, clears
            ' everything to 0.
            TextBox1.Text = "0"
            EnterOp = 0         '   電卓状態初期化
            Operand = 0
            Operation = ""
            PreEnterOp = 0
        Else
            ' Flag True means nothing was typed since the operator, and PreEnterOp is zero then,
            ' so "5 + =" computes 5 + 0 and "5 * =" gives 0.
            If Flag = False Then
                PreEnterOp = EnterOp    ' 未入力の場合は直前値を記録
            Else
                EnterOp = PreEnterOp    ' 二回目以降は直前値を再表示
            End If

            Try
                Select Case Operation
                    Case "+"
                        EnterOp = Operand + EnterOp
                    Case "-"
                        EnterOp = Operand - EnterOp
                    Case "*"
                        EnterOp = Operand * EnterOp
                    Case "/"
                        EnterOp = Operand / EnterOp
                End Select

                ' Double division never throws: x/0 gives plus or minus Infinity and 0/0 gives
                ' NaN, and all fail this test, so this range check is what shows the error. The
                ' limit of nine digits either side of zero matches the nine-character entry limit
                ' in SetTextBox.
                If Math.Abs(EnterOp) <= 999999999 Then

                    '   Display result/最後まで入力する前に=をおしたとき小数点以下を自動的に追加する
                    If EnterOp Mod 1 <> 0 Then
                        TextBox1.Text = SetSubDigits(EnterOp)
                    Else
                        TextBox1.Text = Format(EnterOp, "#0")
                    End If
                    ' The next digit starts a fresh entry instead of extending the result.
                    Flag = True
                Else
                    ' Clearing the display sets EnterOp to zero through TextChanged; the red
                    ' ErrorButton then blocks input until CA or CE.
                    TextBox1.Text = ""
                    ErrorButton.Text = "E"
                    ErrorButton.BackColor = Color.Red
                End If
            Catch
                '   演算エラー処理
                TextBox1.Text = ""
                ErrorButton.Text = "E"
                ErrorButton.BackColor = Color.Red

            End Try
            ' Whether the calculation succeeded or failed, the pending operation is consumed here.
            Operand = 0
            Operation = ""
            PreEnterOp = 0
        End If
    End Sub

    Private Sub TextBox1_KeyPress( _
        ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles _
        TextBox1.KeyPress

        Dim tempstr As String, templen As Integer
        Dim KeyCode As Char = e.KeyChar

        If Char.IsDigit(KeyCode) Then
            SetTextBox(KeyCode)
        ElseIf KeyCode = CChar(".") Then
            If ErrorButton.BackColor = Color.Red Then
                Exit Sub
            End If

            ' Same rule as the point button, except that an empty display gets "0." rather than
            ' ".".
            If Flag Or TextBox1.Text.IndexOf(".") < 0 Then
                If Flag = False Then
                    If TextBox1.Text <> "" Then
                        TextBox1.Text &= "."
                    Else
                        TextBox1.Text = "0."
                    End If
                Else
                    TextBox1.Text = "0."
                    Flag = False
                End If
            End If
        ElseIf KeyCode = CChar("+") Then
            KeyOperation(CChar("+"))
        ElseIf KeyCode = CChar("-") Then
            KeyOperation(CChar("-"))
        ElseIf KeyCode = CChar("*") Then
            KeyOperation(CChar("*"))
        ElseIf KeyCode = CChar("/") Then
            KeyOperation(CChar("/"))
        ElseIf KeyCode = CChar("=") Then
            If ErrorButton.BackColor = Color.Red Then
                Exit Sub
            End If
            DoEqual()
        ElseIf KeyCode = CChar(vbBack) Then
            If ErrorButton.BackColor = Color.Red Then
                Exit Sub
            End If

            If TextBox1.Text = "-" Then
                tempstr = "0"
            Else
                tempstr = TextBox1.Text
                If tempstr <> "" Then
                    templen = tempstr.Length
                    tempstr = Strings.Left(tempstr, templen - 1)
                Else
                    tempstr = "0"
                End If
            End If
            TextBox1.Text = tempstr
        ElseIf KeyCode = CChar(vbCr) Then
            ' Enter works as =.
            If ErrorButton.BackColor = Color.Red Then
                Exit Sub
            End If
            DoEqual()
        ElseIf KeyCode = CChar(vbLf) Then
            ' The linefeed character clears everything like CA, but ErrorButton is left unchanged.
            TextBox1.Text = "0"         'Reset this operation
            EnterOp = 0
            Operand = 0
            Operation = ""
            PreEnterOp = 0
        End If
        ' Every key is marked handled, so the text box never edits itself; all typing goes through
        ' the branches above and other keys do nothing.
        e.Handled = True
    End Sub

    Private Sub SetTextBox(ByVal cc As Char)

        If ErrorButton.BackColor = Color.Red Then
            Exit Sub
        End If

        ' Appends while the display is under nine characters, counting any point or sign; "0"
        ' followed by 5 gives "05" and the leading zero is dropped, while "0." keeps it.
        If Flag = False Then
            If TextBox1.Text.Length < 9 Then
                Dim tempstr As String
                tempstr = TextBox1.Text & CType(cc, String)
                TextBox1.Text = tempstr
                If tempstr.Length > 1 Then
                    If (tempstr(0) = CChar("0")) And (tempstr.IndexOf(".") < 0) Then
                        tempstr = tempstr.Substring(1)
                        TextBox1.Text = tempstr
                    End If
                End If
            End If
        Else
            ' After an operator or result the digit replaces the display as a new entry.
            Flag = False
            TextBox1.Text = CType(cc, String)
        End If
    End Sub

    Private Sub TextBox1_TextChanged( _
         ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _
         TextBox1.TextChanged

        ' EnterOp follows the display. An empty display and partial entries such as "-" or "."
        ' count as zero, so an operator or = after backspacing the last digit uses what is shown.
        If TextBox1.Text <> "" And TextBox1.Text <> "-" And TextBox1.Text <> "." And IsNumeric(TextBox1.Text) Then
            EnterOp = CType(TextBox1.Text, Double)
        Else
            EnterOp = 0
        End If

        ' Keeps focus on the text box and the caret at the end after every change, including those
        ' made by button clicks.
        TextBox1.Focus()
        TextBox1.Select(TextBox1.Text.Length, 0)
    End Sub

    Private Function SetSubDigits(ByVal Val As Double) As String
        Dim Ret As String
        Dim Digits As Double
        Dim StShift As Double

        ' Scales by 10^SubOrders, rounds the scaled value by CalcRound, then scales back. With 2
        ' decimals, 1.234 gives "1.23" under Round and "1.24" under Rup; Rdown uses Math.Floor, so
        ' -1.231 gives "-1.24".
        Digits = 10 ^ SubOrders
        StShift = Val * Digits

        If CalcRound = Round Then
            Val = Math.Floor(StShift + 0.5) / Digits
        ElseIf CalcRound = Rup Then
            Val = Math.Ceiling(StShift) / Digits
        Else
            Val = Math.Floor(StShift) / Digits
            Ret = Format(Val, "0.00000")
        End If
        ' Formats with exactly SubOrders decimal places; any other value of SubOrders uses a
        ' format without decimals.
        Select Case SubOrders
            Case 0
                Ret = Format(Val, "0")
            Case 1
                Ret = Format(Val, "0.0")
            Case 2
                Ret = Format(Val, "0.00")
            Case 3
                Ret = Format(Val, "0.000")
            Case 4
                Ret = Format(Val, "0.0000")
            Case Else
                Ret = Format(Val, "#")
        End Select
        Return Ret
    End Function
End Class
