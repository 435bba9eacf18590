''' <summary>
''' Moves the settings snapshot taken by KeepSetting (the t-prefixed arrays and counts, plus
''' TransCash) into the current code, bank, card and item tables. KeepSetting must run first,
''' because both carry routines read only the snapshot. CarryToNextMonth merges snapshot entries
''' into the existing tables, while CarryToNextYear replaces the tables outright. Both turn closing
''' bank balances and card residues into opening ones and set InitialCash from TransCash.
''' </summary>
Module CarryNextModule
    'ストック情報の次月への引き継ぎ
    Public Sub CarryToNextMonth()
        Dim i As Integer, j As Integer
        Dim Overlap As Boolean, DataExist As Boolean
        ' Decided before the merges, which raise CodeCounts and BankCounts, so it records whether
        ' codes or banks existed before anything was carried in.
        If CodeCounts > 0 Or BankCounts > 0 Then
            DataExist = True
        Else
            DataExist = False
        End If

        '科目情報
        For i = 0 To tCodeCounts - 1
            Overlap = False
            ' A code already present under the same name or the same ID is left as it is, so its
            ' Account is not reset.
            For j = 0 To CodeCounts - 1
                If tCode(i).Name = Code(j).Name _
                        Or tCode(i).ID = Code(j).ID Then
                    Overlap = True
                    Exit For
                End If
            Next
            If Not Overlap Then
                ' Grows the array by one slot: with CodeCounts 3 the array gets indexes 0 to 3,
                ' slot 3 is filled and the count becomes 4.
                ReDim Preserve Code(CodeCounts)
                Code(CodeCounts).Name = tCode(i).Name
                Code(CodeCounts).ID = tCode(i).ID
                Code(CodeCounts).Group = tCode(i).Group
                Code(CodeCounts).Budget = tCode(i).Budget
                Code(CodeCounts).Account = 0
                CodeCounts = CodeCounts + 1
            End If
        Next

        '銀行情報
        For i = 0 To tBankCounts - 1
            Overlap = False
            ' For a bank already present, the previous closing balance becomes its opening balance
            ' while its CurrentAccount stays unchanged.
            For j = 0 To BankCounts - 1
                If tBank(i).Name = Bank(j).Name _
                        Or tBank(i).ID = Bank(j).ID Then
                    Bank(j).InitialAccount = tBank(i).CurrentAccount
                    Overlap = True
                    Exit For
                End If
            Next
            If Not Overlap Then
                ReDim Preserve Bank(BankCounts)
                Bank(BankCounts).Name = tBank(i).Name
                Bank(BankCounts).ID = tBank(i).ID
                Bank(BankCounts).InitialAccount = tBank(i).CurrentAccount
                ' A new bank starts with opening and current balances both equal to the previous
                ' closing balance.
                Bank(BankCounts).CurrentAccount = tBank(i).CurrentAccount
                BankCounts = BankCounts + 1
            End If
        Next

        'カード情報
        For i = 0 To tCardCounts - 1
            Overlap = False
            ' Cards follow the bank rule, carrying CurrentResidue into InitialResidue.
            For j = 0 To CardCounts - 1
                If tCard(i).Name = Card(j).Name _
                        Or tCard(i).ID = Card(j).ID Then
                    Card(j).InitialResidue = tCard(i).CurrentResidue
                    Overlap = True
                    Exit For
                End If
            Next
            If Not Overlap Then
                ReDim Preserve Card(CardCounts)
                Card(CardCounts).Name = tCard(i).Name
                Card(CardCounts).ID = tCard(i).ID
                Card(CardCounts).Bank = tCard(i).Bank
                Card(CardCounts).InitialResidue = tCard(i).CurrentResidue
                Card(CardCounts).CurrentResidue = tCard(i).CurrentResidue
                CardCounts = CardCounts + 1
            End If
        Next

        '項目情報
        For i = 0 To tItemCounts - 1
            Overlap = False
            For j = 0 To ItemCounts - 1
                ' Unlike codes, banks and cards, an item counts as present only when name, LinkID
                ' and LinkGroup all match, so same-named items with different links are both kept.
                If tItem(i).Name = Item(j).Name _
                        And tItem(i).LinkID = Item(j).LinkID _
                        And tItem(i).LinkGroup = Item(j).LinkGroup Then
                    Overlap = True
                    Exit For
                End If
            Next
            If Not Overlap Then
                ReDim Preserve Item(ItemCounts)
                Item(ItemCounts).Name = tItem(i).Name
                Item(ItemCounts).LinkID = tItem(i).LinkID
                Item(ItemCounts).LinkGroup = tItem(i).LinkGroup
                ItemCounts = ItemCounts + 1
            End If
        Next

        ' With no codes or banks before the merge, the Data table is reset to one element and a
        ' count of zero.
        If Not DataExist Then
            ReDim Data(0)
            DataCounts = 0
        End If
        ' The cash saved by KeepSetting becomes the new opening cash.
        InitialCash = TransCash
    End Sub

    'ストック情報の次年への引き継ぎ
    Public Sub CarryToNextYear()
        Dim i As Integer

        '科目情報
        CodeCounts = tCodeCounts
        ' A count of 0 gives ReDim Code(-1), an empty array, and the copy loop then does not run.
        ReDim Code(CodeCounts - 1)
        For i = 0 To tCodeCounts - 1
            Code(i).Name = tCode(i).Name
            Code(i).ID = tCode(i).ID
            Code(i).Group = tCode(i).Group
            Code(i).Budget = tCode(i).Budget
            ' Code balances start again from zero in the new year.
            Code(i).Account = 0
        Next

        '銀行情報
        BankCounts = tBankCounts
        ReDim Bank(BankCounts - 1)
        For i = 0 To tBankCounts - 1
            Bank(i).Name = tBank(i).Name
            Bank(i).ID = tBank(i).ID
            Bank(i).InitialAccount = tBank(i).CurrentAccount
            Bank(i).CurrentAccount = tBank(i).CurrentAccount
        Next

        'カード情報
        CardCounts = tCardCounts
        ReDim Card(CardCounts - 1)
        For i = 0 To tCardCounts - 1
            Card(i).Name = tCard(i).Name
            Card(i).ID = tCard(i).ID
            Card(i).Bank = tCard(i).Bank
            Card(i).InitialResidue = tCard(i).CurrentResidue
            Card(i).CurrentResidue = tCard(i).CurrentResidue
        Next

        '項目情報
        ItemCounts = tItemCounts
        ReDim Item(ItemCounts - 1)
        For i = 0 To tItemCounts - 1
            Item(i).Name = tItem(i).Name
            Item(i).LinkID = tItem(i).LinkID
            Item(i).LinkGroup = tItem(i).LinkGroup
        Next

        InitialCash = TransCash
    End Sub


    'bModifySettingModeに入る前にSettingを保存する
    Public Sub KeepSetting()
        tCodeCounts = CodeCounts
        If CodeCounts > 0 Then
            ' Clone gives tCode its own array, so a later ReDim Preserve of Code leaves the
            ' snapshot's length and entries as they were; with a count of zero the previous
            ' snapshot array stays in place.
            tCode = CType(Code.Clone, CodeType())
        End If
        tBankCounts = BankCounts
        If BankCounts > 0 Then
            tBank = CType(Bank.Clone, BankType())
        End If
        tCardCounts = CardCounts
        If CardCounts > 0 Then
            tCard = CType(Card.Clone, CardType())
        End If
        tItemCounts = ItemCounts
        If ItemCounts > 0 Then
            tItem = CType(Item.Clone, ItemType())
        End If

        ' The cash to carry is the Residual of the last cash table line, or InitialCash when there
        ' are no lines, converted to Integer.
        If CashLines > 0 Then
            TransCash = CInt(CashTable(CashLines - 1).Residual)
        Else
            TransCash = CInt(InitialCash)
        End If
    End Sub
End Module
