' Shows a month calendar for ToYear and ToMonth in a picture box beside another dialog and returns
' the clicked day in ToDay with an OK result. Loading sizes the font, places the form and starts a
' short timer. Each timer tick, re-armed by every paint of the picture box, calls MakeCalender to
' draw onto the box. MakeCalender stores the cell sizes, the day count and the weekday of day 1 in
' fields, and the click handler uses them to turn a mouse position back into a day, so clicks map
' correctly only after a drawing.
Option Strict On

Imports VB = Microsoft.VisualBasic

Public Class CalenderDialog
    Private PictWidth As Integer, PictHeight As Integer
    Private CalFont As Font, CalFontSize As Double
    Private cRows As Integer, xUnit As Integer, yUnit As Integer
    Private DaysInMonth As Integer, FirstWeek As Integer

    Private Sub CalenderDialog_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The two pixels taken off keep the border rectangle, drawn PictWidth by PictHeight from
        ' the origin, inside the box.
        PictWidth = PictureBox.Width - 2
        PictHeight = PictureBox.Height - 2

        ' Font size scales with the drawing width: a width of 210 pixels gives size 10.
        CalFontSize = PictWidth * 10 / 210
        CalFont = New Font("Arial", CSng(CalFontSize))

        Me.Left = DialogLeft
        ' Opens just below the calling dialog unless that would come within 25 pixels of the
        ' screen bottom, in which case it opens above the dialog.
        If DialogTop + DialogHeight + Me.Height < ScreenHeight - 25 Then
            Me.Top = DialogTop + DialogHeight
        Else
            Me.Top = DialogTop - Me.Height
        End If

        '描画タイマの設定(グレーのエフェクトを見えるようにするため)
        Timer1.Interval = 10
        Timer1.Enabled = True
    End Sub

    Private Sub Timer1_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        ' The timer is stopped first so the calendar is drawn once per showing and once per paint
        ' of the picture box, which clears what CreateGraphics drew.
        Timer1.Enabled = False
        MakeCalender()
    End Sub

    Private Sub PictureBox_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles PictureBox.Paint
        ' Only re-arms the timer, so the calendar is drawn again on the next tick after the box
        ' has painted its own background.
        Timer1.Enabled = True
    End Sub

    Private Sub MakeCalender()
        Dim G As Graphics
        G = PictureBox.CreateGraphics()

        G.Clear(PictureBox.BackColor)
        G.DrawRectangle(Pens.Black, 0, 0, PictWidth, PictHeight)

        ' Cell width is rounded to a whole pixel, so the seven columns may not fill the box
        ' exactly.
        xUnit = CInt(PictWidth / 7)
        Dim Dt As Date = New Date(ToYear, ToMonth, 1)
        Dim FirstWeekDay As Integer = Dt.DayOfWeek
        DaysInMonth = Date.DaysInMonth(ToYear, ToMonth)
        Dt = New Date(ToYear, ToMonth, 1)
        FirstWeek = VB.Weekday(Dt, FirstDayOfWeek.Sunday) - 1  '初日の曜日
        ' One header row plus the week rows: a 31-day month starting on Friday (5) gives
        ' Ceiling(36 / 7 + 1) = 7 rows.
        cRows = CInt(Math.Ceiling((DaysInMonth + FirstWeekDay) / 7 + 1))
        yUnit = CInt(PictHeight / cRows)

        Dim i As Integer, j As Integer, k As Integer, m As Integer, n As Integer, x As Integer, w As Integer, ww As Integer
        Dim s As String

        '罫線
        For i = 1 To 6
            G.DrawLine(Pens.Black, xUnit * i, 0, xUnit * i, PictHeight)
        Next
        For i = 1 To cRows - 1
            G.DrawLine(Pens.Black, 0, yUnit * i, PictWidth, yUnit * i)
        Next


        '曜日の表示
        For i = 0 To 6
            m = CInt(xUnit * i + (xUnit - PixelCount(CalFontSize, 1)) / 2)
            s = DayOfWeek(i)
            If i = 0 Then
                G.DrawString(s, CalFont, Brushes.Red, m, 10)
            ElseIf i = 6 Then
                G.DrawString(s, CalFont, Brushes.Blue, m, 10)
            Else
                G.DrawString(s, CalFont, Brushes.Black, m, 10)
            End If
        Next

        'その月の1日までの日数を数えて、その日の曜日をもとめる
        Dt = New Date(ToYear, ToMonth, 1)
        j = 0 : x = 0
        For i = 1 To DaysInMonth
            Dt = New Date(ToYear, ToMonth, i)
            w = VB.Weekday(Dt, FirstDayOfWeek.Sunday) - 1  '日（ｎ-1）で曜日数を抽出
            s = Format(i, "")    '経過日数を抽出
            n = s.Length
            ' Day numbers sit 40 percent into the free cell width, with the label width taken from
            ' PixelCount for half the digit count.
            m = CInt(xUnit * w + (xUnit - PixelCount(CalFontSize, n / 2)) * 0.4)
            ' x counts week rows from zero, and adding one skips the weekday header row.
            k = CInt((x + 1) * yUnit + PixelCount(CalFontSize, 0.4))
            If w = 0 Then
                ww = 0
            ElseIf w = 6 Then
                ww = 1
            Else
                ww = 2
            End If
            If w = 1 Then
                j = j + 1
            End If
            If ww = 0 Then
                G.DrawString(s, CalFont, Brushes.Red, m, k)
            ElseIf ww = 1 Then
                G.DrawString(s, CalFont, Brushes.Blue, m, k)
            Else
                G.DrawString(s, CalFont, Brushes.Black, m, k)
            End If

            If i = CurrentDay Then
                m = xUnit * w
                k = (x + 1) * yUnit
                G.DrawRectangle(Pens.LightGreen, m, k, xUnit, yUnit)
            End If

            ' A new week row starts after each Saturday.
            If w = 6 Then
                x = x + 1
            End If
        Next

        G.Dispose()
    End Sub

    Private Sub PictureBox_MouseClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PictureBox.MouseClick
        If e.Button = MouseButtons.Left Then
            Dim W As Integer, X As Integer, Y As Integer
            X = CInt(Int(e.X / xUnit))
            Y = CInt(Int(e.Y / yUnit))
            ' Turns the cell into a day number: when day 1 falls on Wednesday (FirstWeek 3),
            ' column 5 of the second week row (Y = 2) gives 5 + 7 - 3 + 1 = 10.
            W = X + (Y - 1) * 7 - FirstWeek + 1
            ' Header cells, blank cells before day 1 or after the last day, and the strip right of
            ' the seventh column (X = 7) are ignored.
            If W >= 1 And W <= DaysInMonth And X < 7 Then
                ToDay = W
                Me.DialogResult = System.Windows.Forms.DialogResult.OK
                Me.Close()
            End If
        End If
    End Sub
End Class
