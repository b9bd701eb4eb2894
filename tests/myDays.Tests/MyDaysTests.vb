Imports System.Reflection
Imports System.Windows.Forms
Imports Xunit

<Collection("Windows")>
Public Class MyDaysTests
    ''' <summary>
    ''' Shows calendars of the given months in a form, one below the other, as MainFrom does.
    ''' </summary>
    Private Shared Function ShowCalendars(ByVal f As Form, ByVal ParamArray months() As Date) As MyDays()
        Dim calendars(months.Length - 1) As MyDays
        For i As Integer = 0 To months.Length - 1
            calendars(i) = New MyDays(months(i))
            calendars(i).Top = i * calendars(i).Height
            f.Controls.Add(calendars(i))
        Next
        f.Show()
        ' Drawing sets the column of the 1st that a click reads.
        For Each calendar As MyDays In calendars
            calendar.DAYPIC.Refresh()
        Next
        Return calendars
    End Function

    ''' <summary>
    ''' Clicks the 15th of the calendar's month.
    ''' </summary>
    Private Shared Sub ClickThe15th(ByVal calendar As MyDays)
        ' Monday is column 0, row 0 holds the title, and the picture is cut into 7 by 7 cells.
        Dim cell As Integer = Weekday(New Date(calendar.Year, calendar.Month, 1), FirstDayOfWeek.Monday) - 1 + 14
        Dim w As Integer = calendar.DAYPIC.Width \ 7
        Dim h As Integer = calendar.DAYPIC.Height \ 7
        Dim e As New MouseEventArgs(MouseButtons.Left, 1, (cell Mod 7) * w + w \ 2, (cell \ 7 + 1) * h + h \ 2, 0)
        GetType(Control).GetMethod("OnMouseClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(calendar.DAYPIC, New Object() {e})
    End Sub

    ''' <summary>
    ''' Lets the form paint for the given time, or until the condition holds.
    ''' </summary>
    Private Shared Sub Pump(ByVal milliseconds As Integer, ByVal until As Func(Of Boolean))
        Dim stopAt As Date = Now.AddMilliseconds(milliseconds)
        Do While Now < stopAt And Not until()
            Application.DoEvents()
            Threading.Thread.Sleep(20)
        Loop
    End Sub

    <Fact>
    Public Sub AClickSelectsADayFromTodayOn()
        Dim nextMonth As Date = Today.AddMonths(1)
        Using f As New Form()
            ClickThe15th(ShowCalendars(f, nextMonth)(0))
        End Using
        Assert.Equal(New Integer() {CInt(Format(New Date(nextMonth.Year, nextMonth.Month, 15), "yyyyMMdd"))}, MyDays.GetDays)
    End Sub

    <Fact>
    Public Sub AClickOnAPastDayIsIgnored()
        ' A new calendar selects its own starting date.
        Dim lastMonth As Date = Today.AddMonths(-1)
        Using f As New Form()
            ClickThe15th(ShowCalendars(f, lastMonth)(0))
        End Using
        Assert.Equal(New Integer() {CInt(Format(lastMonth, "yyyyMMdd"))}, MyDays.GetDays)
    End Sub

    ''' <summary>
    ''' The selection is shared, so a click on one calendar paints both again.
    ''' </summary>
    <Fact>
    Public Sub AClickPaintsBothCalendarsAgain()
        Using f As New Form()
            f.Height = 700
            Dim calendars() As MyDays = ShowCalendars(f, Today, Today.AddMonths(1))
            Pump(300, Function() False)
            Dim painted(1) As Integer
            AddHandler calendars(0).DAYPIC.Paint, Sub() painted(0) += 1
            AddHandler calendars(1).DAYPIC.Paint, Sub() painted(1) += 1
            ClickThe15th(calendars(1))
            Pump(3000, Function() painted(0) > 0 And painted(1) > 0)
            Assert.True(painted(0) > 0 And painted(1) > 0, "paints: " & painted(0) & ", " & painted(1))
        End Using
    End Sub
End Class
