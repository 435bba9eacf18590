''' <summary>
''' Collects search criteria from the user and stores them in shared variables: a day range, an
''' account code ID, an item name and an amount range. Loading fills the code combo from the Code
''' array, the item combo, and day combos sized to the month given by ToYear and ToMonth. Choosing a
''' code refills the item combo with items linked to that code. OK validates the amount and writes
''' every search variable before closing. Cancel closes without writing any of them.
''' </summary>
Public Class SearchDataDialog
    ' データ検索ダイアログボックス

    Private SearchCounts As Integer     ' 該当データ数
    Private SearchTable() As CodeGroup   ' 該当データテーブル

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        Dim minAcc As Integer           ' 金額でしぼりこみ
        Dim iCode As Integer            ' 科目でしぼりこみ(科目ID)

        '最小日時
        SearchStartDay = StartDayCombo.SelectedIndex + 1
        ' An unselected combo has SelectedIndex -1, which gives 0 here, so the start falls back to
        ' day 1.
        If SearchStartDay = 0 Then SearchStartDay = 1

        '最大日時
        SearchStopDay = StopDayCombo.SelectedIndex + 1
        ' With nothing selected, the stop day becomes 31 whatever the month's length.
        If SearchStopDay = 0 Then SearchStopDay = 31

        '科目IDの取り出し
        iCode = CodeCombo.SelectedIndex
        ' Index 0 is the blank entry, so list positions are shifted by one: index 3 maps to
        ' Code(2).ID. The blank entry, or no selection, stores -1.
        If iCode > 0 Then
            SearchCode = Code(iCode - 1).ID
        Else
            SearchCode = -1
        End If

        '品名
        SearchItem = ComboBox.Text

        '金額について
        If Me.AccountText.Text <> "" Then
            ' The range check runs before CInt so the conversion cannot overflow. CInt rounds, so
            ' "0.4" becomes 0 and is rejected below.
            If IsNumeric(Me.AccountText.Text) AndAlso CDbl(Me.AccountText.Text) <= MaxInteger Then
                minAcc = CInt(Me.AccountText.Text)
                If minAcc > 0 Then
                    ' Under searches 0 up to the amount, and Over searches the amount up to
                    ' MaxInteger. With neither checked, both bounds are passed to SetRange.
                    If Me.UnderButton.Checked Then
                        SearchMinAccount = 0                        '最小値
                        SearchMaxAccount = minAcc                    '最大値
                    ElseIf Me.OverButton.Checked Then
                        SearchMinAccount = minAcc                    '最小値
                        SearchMaxAccount = MaxInteger     '最大値
                    Else
                        SetRange(minAcc, SearchMinAccount, SearchMaxAccount)
                    End If
                Else
                    ' Exit Sub skips setting DialogResult, so the dialog stays open for
                    ' correction.
                    MsgBox("金額が不正です。", MsgBoxStyle.Exclamation)
                    Exit Sub
                End If
            Else
                MsgBox("金額が不正です。", MsgBoxStyle.Exclamation)
                Exit Sub
            End If
        Else
            ' A blank amount applies no limit: 0 to MaxInteger.
            minAcc = 0
            SearchMinAccount = 0                                    '最小値
            SearchMaxAccount = MaxInteger                 '最大値
        End If

        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()

    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub SearchDataDialog_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim i As Integer

        Me.CodeCombo.Items.Clear()
        Me.CodeCombo.Items.Add("")
        For i = 0 To CodeCounts - 1
            Me.CodeCombo.Items.Add(Code(i).Name)
        Next
        ' Selecting index 0 raises CodeCombo_SelectedIndexChanged, which clears the item combo.
        ' The item list is therefore filled after this line.
        Me.CodeCombo.SelectedIndex = 0

        ' linkID is never assigned, so it keeps its default of 0 in the filter below.
        Dim linkID As Integer

        Me.ComboBox.Items.Clear()
        Me.ComboBox.Items.Add("")
        For i = 0 To ItemCounts - 1
            If Item(i).LinkID = linkID And Item(i).LinkGroup = clItem Then
                Me.ComboBox.Items.Add(Item(i).Name)
            End If
        Next
        Me.ComboBox.SelectedIndex = 0

        '検索開始コンボ
        SetStartDayCombo(ToYear, ToMonth)

        '検索終了コンボ
        SetStopDayCombo(ToYear, ToMonth)

    End Sub

    Private Sub SetStartDayCombo(ByVal yy As Integer, ByVal mm As Integer)
        '検索開始コンボ

        Dim dayVal As Integer
        Dim i As Integer

        ' Items run from 1 to the month's length, so SelectedIndex + 1 is the day number. For
        ' example, February 2024 gives 29 items.
        dayVal = System.DateTime.DaysInMonth(yy, mm)
        Me.StartDayCombo.Items.Clear()
        For i = 1 To dayVal
            Me.StartDayCombo.Items.Add(i)
        Next
        Me.StartDayCombo.SelectedIndex = 0

    End Sub

    Private Sub SetStopDayCombo(ByVal yy As Integer, ByVal mm As Integer)
        '検索終了コンボ

        Dim dayVal As Integer
        Dim i As Integer

        dayVal = System.DateTime.DaysInMonth(yy, mm)
        Me.StopDayCombo.Items.Clear()
        For i = 1 To dayVal
            Me.StopDayCombo.Items.Add(i)
        Next
        ' Defaults to the last day, for example index 29 in a 30-day month.
        Me.StopDayCombo.SelectedIndex = dayVal - 1

    End Sub

    Private Sub CodeCombo_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CodeCombo.SelectedIndexChanged
        ' 品目コンボ切り替え

        Dim codeValue As Integer
        Dim linkID As Integer
        Dim i As Integer

        codeValue = Me.CodeCombo.SelectedIndex
        If codeValue > 0 Then
            '選択された科目ID
            linkID = Code(codeValue - 1).ID

            Me.ComboBox.Items.Clear()
            Me.ComboBox.Items.Add("")
            For i = 0 To ItemCounts - 1
                ' Only items in group clItem whose LinkID equals the chosen code's ID are listed.
                If Item(i).LinkID = linkID And Item(i).LinkGroup = clItem Then
                    Me.ComboBox.Items.Add(Item(i).Name)
                End If
            Next
            Me.ComboBox.SelectedIndex = 0
        Else
            ' For the blank code, the list is emptied and the item text is left as free entry.
            Me.ComboBox.Items.Clear()
            Me.ComboBox.Text = ""
        End If

    End Sub

End Class
