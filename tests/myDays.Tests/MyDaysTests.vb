Imports System.Reflection
Imports System.Windows.Forms
Imports Xunit

<Collection("Windows")>
Public Class MyDaysTests
    ''' <summary>
    ''' Shows a calendar of the given month in a form, as MainFrom does, and clicks the 15th.
    ''' </summary>
    Private Shared Function ClickThe15th(ByVal month As Date) As Integer()
        Using f As New Form()
            Dim calendar As New MyDays(month)
            f.Controls.Add(calendar)
            f.Show()
            calendar.DAYPIC.Refresh()
            ' Monday is column 0, row 0 holds the title, and the picture is cut into 7 by 7 cells.
            Dim cell As Integer = Weekday(New Date(month.Year, month.Month, 1), FirstDayOfWeek.Monday) - 1 + 14
            Dim w As Integer = calendar.DAYPIC.Width \ 7
            Dim h As Integer = calendar.DAYPIC.Height \ 7
            Dim e As New MouseEventArgs(MouseButtons.Left, 1, (cell Mod 7) * w + w \ 2, (cell \ 7 + 1) * h + h \ 2, 0)
            GetType(Control).GetMethod("OnMouseClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(calendar.DAYPIC, New Object() {e})
            Return MyDays.GetDays
        End Using
    End Function

    <Fact>
    Public Sub AClickSelectsADayFromTodayOn()
        Dim nextMonth As Date = Today.AddMonths(1)
        Assert.Equal(New Integer() {CInt(Format(New Date(nextMonth.Year, nextMonth.Month, 15), "yyyyMMdd"))}, ClickThe15th(nextMonth))
    End Sub

    <Fact>
    Public Sub AClickOnAPastDayIsIgnored()
        ' A new calendar selects its own starting date.
        Dim lastMonth As Date = Today.AddMonths(-1)
        Assert.Equal(New Integer() {CInt(Format(lastMonth, "yyyyMMdd"))}, ClickThe15th(lastMonth))
    End Sub
End Class
