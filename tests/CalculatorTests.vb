''' <summary>
''' The calculator that the 金額 cells open: what it shows after a row of key clicks, and what
''' its OK hands back.
''' </summary>
Public Class CalculatorTests

    ''' <summary>
    ''' Opens a new calculator on an empty display, as the 金額 cell does for a new amount, clicks
    ''' its buttons in the order of keys ("~" the sign key, "&lt;" the back key, "K" OK) with
    ''' one decimal place and rounding, and returns it closed.
    ''' </summary>
    Private Function Press(ByVal keys As String) As Calcurater
        SubOrders = 1
        CalcRound = Round
        EntryData = 0
        Dim calc As New Calcurater
        Dim failure As Exception = Nothing
        ShowAndDo(calc, Sub()
                            Try
                                For Each key As Char In keys
                                    Select Case key
                                        Case "."c : calc.ButtonPeriod.PerformClick()
                                        Case "+"c : calc.ButtonAdd.PerformClick()
                                        Case "-"c : calc.ButtonSub.PerformClick()
                                        Case "/"c : calc.ButtonDiv.PerformClick()
                                        Case "="c : calc.ButtonEqual.PerformClick()
                                        Case "~"c : calc.ButtonCS.PerformClick()
                                        Case "<"c : calc.ButtonShift.PerformClick()
                                        Case "K"c : calc.ButtonOK.PerformClick()
                                        Case Else : DirectCast(calc.Controls.Find("Button" & key, True)(0), Button).PerformClick()
                                    End Select
                                Next
                            Catch ex As Exception
                                failure = ex
                            End Try
                        End Sub)
        Assert.Null(failure)
        Return calc
    End Function

    <Fact>
    Public Sub NegativeResultsKeepTheirFractionAndOverflowShowsTheError()
        Using calc As Calcurater = Press("1-1.5=")
            Assert.Equal("-0.5", calc.TextBox1.Text)
        End Using
        Using calc As Calcurater = Press("5~/0=")
            Assert.Equal(Drawing.Color.Red, calc.ErrorButton.BackColor)
        End Using
    End Sub

    <Fact>
    Public Sub PointAfterAnOperatorStartsAFraction()
        Using calc As Calcurater = Press("1.5+.5=")
            Assert.Equal("2", calc.TextBox1.Text)
        End Using
    End Sub

    <Fact>
    Public Sub BackspacedDigitIsNotUsedByEquals()
        Using calc As Calcurater = Press("5+3<=")
            Assert.Equal("5", calc.TextBox1.Text)
        End Using
    End Sub

    <Fact>
    Public Sub OkOnTheLoneMinusOfASignedZeroKeepsTheCalculatorOpen()
        Using calc As Calcurater = Press("~K")
            Assert.Equal("-", calc.TextBox1.Text)
            Assert.NotEqual(DialogResult.OK, calc.DialogResult)
        End Using
    End Sub

End Class
