''' <summary>
''' Edits the shared Item list for whichever code is picked in CodeComboBox, and can undo every
''' change when the dialog closes. Load saves ItemCounts and a clone of Item into tCounts and tItem.
''' ItemComboBox then lists only entries whose LinkGroup is clItem and whose LinkID equals SelID.
''' Add, Edit and Delete change the global Item array directly and rebuild that filtered list after
''' each change. Exit keeps the changes. Cancel, or any other way of closing, copies the saved copy
''' back, and SkipRestore tells FormClosing whether that restore still has to happen.
''' </summary>
Public Class SetupItemDialog

    ''' <summary>
    ''' Saved copy of Item. It is only assigned when ItemCounts &gt; 0, so it stays Nothing
    ''' otherwise; that is why every restore checks the count before cloning it.
    ''' </summary>
    Dim tItem() As ItemType

    Dim tCounts As Integer
    ''' <summary>
    ''' Holds the ID of the selected code; every filter uses it as LinkID, and so does each new
    ''' item.
    ''' </summary>
    Dim SelID As Integer
    Dim cName As String

    Dim SkipRestore As Boolean

    Private Sub SetupItemDialog_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        SkipRestore = False

        ' The saved copy is taken before any editing, so Cancel and FormClosing can put back both
        ' the count and the array.
        tCounts = ItemCounts
        If ItemCounts > 0 Then
            tItem = Item.Clone

        End If

        CodeComboBox.Items.Clear()

        For i As Integer = 0 To CodeCounts - 1

            CodeComboBox.Items.Add(Code(i).Name)

        Next

        ' This assumes CodeCounts is at least one.
        CodeComboBox.SelectedIndex = 0

        SelID = Code(0).ID


        ItemComboBox.Items.Clear()

        Dim pCount As Integer = 0
        For i As Integer = 0 To ItemCounts - 1
            If Item(i).LinkGroup = clItem And Item(i).LinkID = SelID Then

                ItemComboBox.Items.Add(Item(i).Name)
                pCount += 1

            End If
        Next

        If pCount > 0 Then
            ItemComboBox.SelectedIndex = 0
        Else
            ItemComboBox.Text = ""
        End If

        TextBox.Text = ItemComboBox.Text

    End Sub

    Private Sub ButtonExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonExit.Click

        ' Setting SkipRestore stops FormClosing from rolling the changes back.
        SkipRestore = True

        Me.DialogResult = Windows.Forms.DialogResult.OK

        Me.Close()

    End Sub

    Private Sub ButtonCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ButtonCancel.Click

        'まず元に戻してしまう

        'まず品名

        ItemCounts = tCounts

        If ItemCounts > 0 Then
            Item = tItem.Clone

        Else
            ReDim Item(0)
        End If

        SkipRestore = True

        Me.DialogResult = Windows.Forms.DialogResult.Cancel

        Me.Close()

    End Sub

    Private Sub Me_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing

        If SkipRestore = False Then


            'まず元に戻してしまう

            'まず品名

            ItemCounts = tCounts

            If ItemCounts > 0 Then
                Item = tItem.Clone

            Else
                ReDim Item(0)
            End If
            Me.DialogResult = Windows.Forms.DialogResult.Cancel

        End If

    End Sub

    Private Sub ButtonDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonDelete.Click

        If ItemComboBox.Text = "" Then Exit Sub

        Dim Name As String = ItemComboBox.Text
        Dim Index As Integer = ItemComboBox.SelectedIndex

        ' The new array is sized one smaller, because exactly one entry is dropped. For example,
        ' ItemCounts 5 gives slots 0 to 3.
        Dim nItem(ItemCounts - 2) As ItemType


        Dim Flag As Boolean = False

        Dim pCount As Integer = 0

        For i As Integer = 0 To ItemCounts - 1

            cName = Item(i).Name

            ' Flag limits removal to the first match that has this name, group and code.
            If Name = cName And Item(i).LinkGroup = clItem And Item(i).LinkID = SelID And Flag = False Then

                ' VB fixes the loop bound on entry, so this decrement does not shorten the scan.
                ' The count is set from pCount after the loop anyway.
                ItemCounts = ItemCounts - 1
                Flag = True

            Else


                nItem(pCount) = Item(i)
                pCount += 1

            End If

        Next

        If pCount > 0 Then
            ItemCounts = pCount
            Item = nItem.Clone
        Else
            ItemCounts = 0
            ' With nothing left, one empty slot remains but the count is 0, so every loop over
            ' ItemCounts skips it.
            ReDim Item(0)
        End If

        ItemComboBox.Items.Clear()

        pCount = 0

        For i As Integer = 0 To ItemCounts - 1

            If Item(i).LinkGroup = clItem And Item(i).LinkID = SelID Then

                ItemComboBox.Items.Add(Item(i).Name)
                pCount += 1

            End If

        Next


        ' This keeps the selection on the same position, or on the new last one. Deleting index 2
        ' of 3 leaves pCount 2, so Index becomes 1. Deleting the only entry gives -1, and the text
        ' box is cleared.
        If Index > pCount - 1 Then
            Index = pCount - 1
        End If

        If Index >= 0 Then
            ItemComboBox.SelectedIndex = Index
            TextBox.Text = ItemComboBox.Text
        Else

            TextBox.Text = ""

        End If

    End Sub

    Private Sub ButtonEdit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonEdit.Click

        If TextBox.Text <> ItemComboBox.Text And TextBox.Text <> "" Then

            Dim Index As Integer = ItemComboBox.SelectedIndex

            Dim pCount As Integer = 0
            ' The loop maps the combo index to an array position by counting only matching
            ' entries. If matches sit at positions 1, 4 and 6, Index 2 renames Item(6).
            For i As Integer = 0 To ItemCounts - 1
                If Item(i).LinkGroup = clItem And Item(i).LinkID = SelID Then
                    If pCount = Index Then
                        Item(i).Name = TextBox.Text
                        Exit For
                    End If
                    pCount += 1
                End If
            Next


            ItemComboBox.Items.Clear()

            For i As Integer = 0 To ItemCounts - 1

                If Item(i).LinkGroup = clItem And Item(i).LinkID = SelID Then
                    ItemComboBox.Items.Add(Item(i).Name)

                End If

            Next

            ItemComboBox.SelectedIndex = Index

            TextBox.Text = ItemComboBox.Text


        End If

    End Sub

    Private Sub ButtonAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonAdd.Click

        ' The duplicate check covers only items of the same group and code, so the same name may
        ' exist under another code.
        For i As Integer = 0 To ItemCounts - 1

            If Item(i).Name = TextBox.Text And Item(i).LinkGroup = clItem And Item(i).LinkID = SelID Then
                MsgBox("「" & TextBox.Text & "」は既に登録されています。", MsgBoxStyle.Exclamation)
                Exit Sub
            End If

        Next

        ' The array grows to ItemCounts + 1 elements and the new entry goes in the last slot. When
        ' ItemCounts is 0, this reuses the empty slot left by ReDim Item(0).
        ReDim Preserve Item(ItemCounts)

        Item(ItemCounts).Name = TextBox.Text

        Item(ItemCounts).LinkID = SelID
        Item(ItemCounts).LinkGroup = clItem

        ItemCounts += 1

        ItemComboBox.Items.Clear()

        For i As Integer = 0 To ItemCounts - 1

            If Item(i).LinkGroup = clItem And Item(i).LinkID = SelID Then
                ItemComboBox.Items.Add(Item(i).Name)

            End If

        Next

        ' The new entry is the last match in array order, so selecting the final combo item
        ' selects it.
        ItemComboBox.SelectedIndex = ItemComboBox.Items.Count - 1


    End Sub

    Private Sub ItemComboBox_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ItemComboBox.SelectedIndexChanged

        TextBox.Text = ItemComboBox.Text
        ' Delete overwrites cName while it scans, so this value is not kept.
        cName = (ItemComboBox.Text)

    End Sub

    Private Sub CodeComboBox_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CodeComboBox.SelectedIndexChanged

        Dim Index As Integer = CodeComboBox.SelectedIndex

        ' The combo and Code share indexes, because Load added the names in array order.
        SelID = Code(Index).ID


        ItemComboBox.Items.Clear()

        Dim Count As Integer = 0

        For i As Integer = 0 To ItemCounts - 1
            If Item(i).LinkGroup = clItem And Item(i).LinkID = SelID Then

                ItemComboBox.Items.Add(Item(i).Name)

                Count += 1

            End If
        Next

        If Count > 0 Then
            ItemComboBox.SelectedIndex = 0
        Else
            ItemComboBox.Text = ""
        End If

        TextBox.Text = ItemComboBox.Text

    End Sub

End Class
