''' <summary>
''' The pickers that the entry dialog opens over a cell: what a click on a drawn cell picks.
''' </summary>
Public Class SelectDialogTests

    ''' <summary>
    ''' A left click at (x, y) on the picture box, given only where the user can reach it: False if
    ''' the point lies outside the box.
    ''' </summary>
    Private Function ClickOn(ByVal box As PictureBox, ByVal x As Integer, ByVal y As Integer) As Boolean
        If Not box.ClientRectangle.Contains(x, y) Then Return False
        GetType(Control).GetMethod("OnMouseClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(box, {New MouseEventArgs(MouseButtons.Left, 1, x, y, 0)})
        Return True
    End Function

    <Fact>
    Public Sub PaymentPickerReachesTheLastOfFiveCodes()
        ' Five codes fill the 科目 tab after its 現金 cell, so the fifth sits alone in the second row.
        CodeCounts = 5
        ReDim Code(4)
        For i As Integer = 0 To 4
            Code(i).ID = i + 1 : Code(i).Name = "科目" & (i + 1) : Code(i).Group = 2
        Next
        BankCounts = 0
        PaymentType = "code,bank"
        EntryText = "支払"
        Using dialog As New SelectPaymentDialog
            Dim clicked As Boolean
            Dim result As DialogResult = ShowAndDo(dialog, Sub()
                                                               ' The middle of row 1, column 0.
                                                               Dim w As Integer = dialog.PictureBox1.Width \ 5
                                                               Dim h As Integer = PixelCount(myFontSize, 2)
                                                               clicked = ClickOn(dialog.PictureBox1, w \ 2, h + h \ 2)
                                                           End Sub)
            Assert.True(clicked, "the fifth code's cell lies outside the picture box")
            Assert.Equal(DialogResult.OK, result)
        End Using
        Assert.Equal({"科目5", "5", "2"}, {EntryText, CStr(EntryData), CStr(EntryGroup)})
    End Sub

End Class
