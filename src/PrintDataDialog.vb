''' <summary>
''' A dialog that fills its controls from shared print settings and lists when it loads, and writes
''' the user's choices back to those settings when OK is pressed. Cancel closes it without changing
''' any setting. The code combo box starts with a blank entry, so CodeIDTable and CodeGroupTable
''' hold the ID and group for combo item i+1 at index i. Both tables are filled in the same order as
''' the items are added: codes, then banks, then cards.
''' </summary>
Public Class PrintDataDialog

    '科目とコード番号の変換
    Private CodeIDTable() As Integer
    Private CodeGroupTable() As Integer

    ' OK ボタンがクリックされると、マージンをテストしてダイアログ ボックスを閉じます
    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        Dim i As Integer

        '数値をチェックして代入する
        If SetMargins(TextBox1.Text, TextBox2.Text, TextBox3.Text, TextBox4.Text) = False Then Exit Sub

        ' Combo items show the numbers 1, 2, 3 and so on, so the selected index plus one is the
        ' chosen number; for example, index 0 gives 1.
        FirstPrintNumber = (FirstNumCombo.SelectedIndex + 1)
        LastPrintNumber = (LastNumCombo.SelectedIndex + 1)

        FirstPrintDate = (FirstDayCombo.SelectedIndex + 1)
        LastPrintDate = (LastDayCombo.SelectedIndex + 1)

        i = CodeComboBox.SelectedIndex
        ' Index 0 is the blank entry, which stores -1 in both values. Index 3 reads table slot 2,
        ' the third code listed.
        If i > 0 Then
            PrintCodeID = (CodeIDTable(i - 1))
            PrintCodeGroup = (CodeGroupTable(i - 1))
        Else
            PrintCodeID = (-1)
            PrintCodeGroup = (-1)
        End If

        ' Reads Text rather than the selected index, so the blank first entry gives an empty name.
        PrintItemName = (ItemComboBox.Text)

        If RadioButton1.Checked = True Then
            PrtLandscape = False
        Else
            PrtLandscape = True
        End If
        AddCurrentDate = CheckBox1.Checked

        ' ダイアログ ボックスを閉じます
        DialogResult = System.Windows.Forms.DialogResult.OK
        Close()
        Exit Sub

    End Sub

    ' Cancel ボタンがクリックされると、ダイアログ ボックスを閉じます。
    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        DialogResult = System.Windows.Forms.DialogResult.Cancel
        Close()
        Exit Sub
    End Sub
    Private Sub PrintDataDialog_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim i As Integer
        Dim j As Integer
        '初期化

        If PrtLandscape = True Then
            RadioButton1.Checked = False
            RadioButton2.Checked = True
        Else
            RadioButton1.Checked = True
            RadioButton2.Checked = False
        End If

        'マージンは印刷単位に直す
        TextBox1.Text = Format(LeftMargin * 0.254, "0.0")
        TextBox2.Text = Format(RightMargin * 0.254, "0.0")
        TextBox3.Text = Format(TopMargin * 0.254, "0.0")
        TextBox4.Text = Format(BottomMargin * 0.254, "0.0")

        CheckBox1.Checked = AddCurrentDate

        ' The number and day combos are rebuilt on every load, so by default the full range is
        ' selected rather than the last choice.
        SetFirstNumber()
        SetLastNumber()

        ' Both day lists are sized to the month given by ToYear and ToMonth.
        SetStartDayCombo(ToYear, ToMonth)
        SetStopDayCombo(ToYear, ToMonth)

        CodeComboBox.Items.Clear()
        ReDim CodeIDTable(CodeCounts + BankCounts + CardCounts)
        ReDim CodeGroupTable(CodeCounts + BankCounts + CardCounts)
        i = 0
        CodeComboBox.Items.Add("")
        ' i keeps counting through all three loops, so each table slot matches its combo item
        ' minus one.
        For j = 0 To CodeCounts - 1
            CodeComboBox.Items.Add(Code(j).Name)
            CodeIDTable(i) = Code(j).ID
            CodeGroupTable(i) = clItem

            i = i + 1
        Next
        For j = 0 To BankCounts - 1
            CodeComboBox.Items.Add(Bank(j).Name)
            CodeIDTable(i) = Bank(j).ID
            CodeGroupTable(i) = clBank
            i = i + 1
        Next
        For j = 0 To CardCounts - 1
            CodeComboBox.Items.Add(Card(j).Name)
            CodeIDTable(i) = Card(j).ID
            CodeGroupTable(i) = clCard
            i = i + 1
        Next
        CodeComboBox.SelectedIndex = 0

        ItemComboBox.Items.Clear()
        ItemComboBox.Items.Add("")
        For j = 0 To ItemCounts - 1
            ItemComboBox.Items.Add(Item(j).Name)
        Next
        ItemComboBox.SelectedIndex = 0

    End Sub
    Private Sub SetStartDayCombo(ByVal yy As Integer, ByVal mm As Integer)
        Dim days As Integer
        Dim i As Integer

        '開始用日コンボボックスを設定する
        days = DateTime.DaysInMonth(yy, mm)

        FirstDayCombo.Items.Clear()

        For i = 1 To days
            FirstDayCombo.Items.Add(i)
        Next i
        FirstDayCombo.SelectedIndex = 0

    End Sub
    Private Sub SetStopDayCombo(ByVal yy As Integer, ByVal mm As Integer)
        Dim days As Integer
        Dim i As Integer

        '終了用日コンボボックスを設定する

        days = DateTime.DaysInMonth(yy, mm)

        LastDayCombo.Items.Clear()

        For i = 1 To days
            LastDayCombo.Items.Add(i)
        Next i
        ' The stop day defaults to the month's last day; for example, a 29-day February gives
        ' index 28.
        LastDayCombo.SelectedIndex = (days - 1)

    End Sub
    Private Sub SetFirstNumber()
        Dim i As Integer

        '開始番号コンボボックスを設定する
        FirstNumCombo.Items.Clear()
        For i = 0 To DataCounts - 1
            FirstNumCombo.Items.Add(Format(i + 1))
        Next i
        FirstNumCombo.SelectedIndex = 0

    End Sub
    Private Sub SetLastNumber()
        Dim i As Integer

        '終了番号コンボボックスを設定する
        LastNumCombo.Items.Clear()
        For i = 0 To DataCounts - 1
            LastNumCombo.Items.Add(Format(i + 1))
        Next i
        ' With DataCounts of 0 this sets index -1, which leaves no selection, and OK then stores 0
        ' as LastPrintNumber.
        LastNumCombo.SelectedIndex = (DataCounts - 1)

    End Sub
End Class
