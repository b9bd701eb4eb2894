''' <summary>
''' A month calendar control that paints a title band, a weekday strip and a six-row day grid onto
''' the DAYPIC picture box, and turns clicks on that grid into selected dates. Year, Month, Day and
''' FullDate store the shown date, invalidate DAYPIC and raise DateChange; the repaint then runs
''' DAYPIC_Paint and DrawDay. DrawDay sets firstColumn, and the click handler reads it to map a cell
''' back to a day. Selected dates live in the Shared GetDays array as yyyyMMdd integers, and per-day
''' counts in the Shared htCount dictionary, so every instance reads and writes the same selection
''' and counts. Clip and font sizes are measured once on Load and must exist before the first paint.
''' </summary>
Public Class MyDays


#Region "定義"
    Private mYear As Integer
    Private mMonth As Integer
    Private mDay As Integer
    ''' <summary>
    ''' firstColumn holds the column of the 1st of the month. The click handler reads the value that
    ''' was last set while drawing.
    ''' </summary>
    Private firstColumn As Integer

    ''' <summary>
    ''' Raised by every date setter with Nothing as the EventArgs, after DAYPIC is invalidated but
    ''' before it has repainted.
    ''' </summary>
    Public Event DateChange(ByVal sender As MyDays, ByVal e As EventArgs)
    'プロパティ
    Private Week() As String = {"月", "火", "水", "木", "金", "土", "日"}
    ''' <summary>
    ''' These are month lengths, indexed by month - 1. LeapYear picks LeapMonthDays in leap years.
    ''' </summary>
    Private MonthDays() As Integer = {31, 28, 31, 30, 31, 30, 31, 31, 30, 31, 30, 31}
    Private LeapMonthDays() As Integer = {31, 29, 31, 30, 31, 30, 31, 31, 30, 31, 30, 31}
    'クライアントのサイズ
    Dim DayFontWidth As Integer
    Dim DayFontHeight As Integer
    Dim ClipWidth As Integer
    Dim ClipHeight As Integer
    Private _daysFont As System.Drawing.Font
    Private _normalFont As System.Drawing.Font
    Private _yearFont As System.Drawing.Font
    Private _monthFont As System.Drawing.Font
    ''' <summary>
    ''' Selected dates as yyyyMMdd integers, kept sorted by the Ctrl-click path. Eight-digit values
    ''' sort in calendar order.
    ''' </summary>
    Public Shared GetDays As Integer()

    Private ReadOnly _selectbrush As System.Drawing.SolidBrush
    Private ReadOnly _weekBrush As System.Drawing.SolidBrush
    Private ReadOnly _weeksundayBG As System.Drawing.Color
    Private ReadOnly _weekSundayBrush As System.Drawing.SolidBrush
    Private ReadOnly _weeksaturdayBG As System.Drawing.Color
    Private ReadOnly _weekSaturdayBrush As System.Drawing.SolidBrush
    Private ReadOnly _weekFont As System.Drawing.Font

    ''' <summary>
    ''' Counts keyed by "yyyyMMdd" strings; DrawDay prints a day's count under its label when its
    ''' key is present.
    ''' </summary>
    Public Shared htCount As System.Collections.Generic.Dictionary(Of String, Integer)

#End Region

#Region "ReDraw"
    ''' <summary>
    ''' Invalidating only DAYPIC is enough, because its Paint handler redraws the whole calendar
    ''' through DrawDay.
    ''' </summary>
    Public Sub ReDraw()
        DAYPIC.Invalidate()
    End Sub

    ' A refresh of the form invalidates this control, but under Mono not DAYPIC inside it.
    Private Sub MyDays_Invalidated(ByVal sender As Object, ByVal e As System.Windows.Forms.InvalidateEventArgs) Handles Me.Invalidated
        ReDraw()
    End Sub
#End Region

#Region "Fonts"
    Public Property DayFont() As System.Drawing.Font
        Get
            Return _daysFont
        End Get
        Set(ByVal value As System.Drawing.Font)
            _daysFont = value
        End Set
    End Property

    Public Property YearFont() As System.Drawing.Font
        Get
            Return _yearFont
        End Get
        Set(ByVal value As System.Drawing.Font)
            _yearFont = value
        End Set
    End Property

    Public Property MonthFont() As System.Drawing.Font
        Get
            Return _monthFont
        End Get
        Set(ByVal value As System.Drawing.Font)
            _monthFont = value
        End Set
    End Property

    Public Property NormalFont() As System.Drawing.Font
        Get
            Return _normalFont
        End Get
        Set(ByVal value As System.Drawing.Font)
            _normalFont = value
        End Set
    End Property
#End Region

#Region "フォームロード"
    Private Sub MyDays_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' The box is split into a 7x7 grid: row 0 is the header and rows 1 to 6 are weeks. Fix
        ' truncates, so a 350x280 box gives 50x40 cells. These sizes and DayFontHeight are
        ' measured only here, so a later resize or DayFont change keeps the old values.
        ClipWidth = Fix(Me.DAYPIC.Size.Width / 7)
        ClipHeight = Fix(Me.DAYPIC.Size.Height / 7)
        ' DayFontHeight is used to move the holiday label and the count text below the day
        ' number.
        DayFontWidth = TextRenderer.MeasureText("ABCabc ", _daysFont).Width
        DayFontHeight = TextRenderer.MeasureText("ABCabc ", _daysFont).Height
    End Sub
#End Region

#Region "New"
    ''' <summary>
    ''' Newの短縮 (Today)
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub New()
        ' Now carries a time of day, but the other constructor keeps only its year, month and day.
        Me.New(Now)
    End Sub


    ''' <summary>
    ''' Newの短縮
    ''' </summary>
    ''' <param name="fulldate"></param>
    ''' <remarks></remarks>
    Public Sub New(ByVal fulldate As Date)
        ' デザイナのサポートに必要です。
        InitializeComponent()

        ' The date is split into three integers. Every later use rebuilds a date from them, so
        ' they must always form a real calendar date.
        mYear = CInt(Format(fulldate, "yyyy"))
        mMonth = CInt(Format(fulldate, "MM"))
        mDay = CInt(Format(fulldate, "dd"))

        _daysFont = New System.Drawing.Font("MS PGothic", 9.0!, System.Drawing.FontStyle.Bold)
        _normalFont = New System.Drawing.Font("MS PGothic", 9.0!)
        _yearFont = New System.Drawing.Font("Times New Roman", 9.0!, System.Drawing.FontStyle.Bold)
        _monthFont = New System.Drawing.Font("Times New Roman", 18.0!, System.Drawing.FontStyle.Bold)
        ' Each new instance replaces the Shared selection with its own start date.
        ReDim GetDays(0)
        GetDays(0) = Me.FullDateInt()
        _selectbrush = New System.Drawing.SolidBrush(System.Drawing.Color.FromArgb(CType(0, Byte), CType(160, Byte), CType(233, Byte)))
        _weekBrush = New System.Drawing.SolidBrush(System.Drawing.Color.FromArgb(CType(128, Byte), CType(128, Byte), CType(128, Byte)))
        _weekSundayBrush = New System.Drawing.SolidBrush(System.Drawing.Color.Red)
        _weekSaturdayBrush = New System.Drawing.SolidBrush(System.Drawing.Color.Blue)
        _weekFont = _daysFont
        _weeksundayBG = System.Drawing.Color.FromArgb(CType(255, Byte), CType(255, Byte), CType(208, Byte), CType(224, Byte))
        _weeksaturdayBG = System.Drawing.Color.FromArgb(CType(255, Byte), CType(229, Byte), CType(230, Byte), CType(250, Byte))
        ' Each new instance replaces the Shared dictionary, so counts added before the instance
        ' was created are discarded.
        htCount = New System.Collections.Generic.Dictionary(Of String, Integer)()
    End Sub

#End Region

#Region "Year"
    ''' <summary>
    ''' 年
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property Year() As Integer
        Get
            Return mYear
        End Get
        Set(ByVal value As Integer)
            ' The value is stored without checking it against mMonth or mDay. A combination that
            ' is not a real date makes FullDate and DrawDay throw.
            mYear = value
            DAYPIC.Invalidate()
            RaiseEvent DateChange(Me, Nothing)
        End Set
    End Property
#End Region

#Region "Month"
    ''' <summary>
    ''' 月
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property Month() As Integer
        Get
            Return mMonth
        End Get
        Set(ByVal value As Integer)
            mMonth = value
            DAYPIC.Invalidate()
            RaiseEvent DateChange(Me, Nothing)
        End Set
    End Property
#End Region

#Region "Day"
    ''' <summary>
    ''' 日
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property Day() As Integer
        Get
            Return mDay

        End Get
        Set(ByVal value As Integer)
            mDay = value
            DAYPIC.Invalidate()
            RaiseEvent DateChange(Me, Nothing)
        End Set
    End Property
#End Region

#Region "うるう年"
    ''' <summary>
    ''' うるう計算
    ''' </summary>
    ''' <param name="Year">年</param>
    ''' <returns>各月の末日の入った配列</returns>
    ''' <remarks></remarks>
    Private Function LeapYear(ByVal Year As Integer) As Integer()
        ' The array itself is returned, and callers index it with month - 1. Date.IsLeapYear
        ' throws for years outside 1 to 9999.
        LeapYear = LeapMonthDays
        If Date.IsLeapYear(Year) = False Then LeapYear = MonthDays
    End Function
#End Region

#Region "FullDate"
    ''' <summary>
    ''' 日付
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property FullDate() As Date
        Get
            ' The date is rebuilt by parsing a "yyyy/MM/dd" string. If the three fields do not
            ' form a real date, CDate throws an InvalidCastException.
            Return CDate(mYear & "/" & mMonth.ToString("00") & "/" & mDay.ToString("00"))
        End Get
        Set(ByVal value As Date)
            mYear = CInt(Format(value, "yyyy"))
            mMonth = CInt(Format(value, "MM"))
            mDay = CInt(Format(value, "dd"))
            ' Only DAYPIC is invalidated; the event is raised before any repaint happens.
            Me.DAYPIC.Invalidate()
            RaiseEvent DateChange(Me, Nothing)
        End Set
    End Property
#End Region

#Region "カレンダー描画"
    ''' <summary>
    ''' 土日ボタン
    ''' </summary>
    ''' <param name="GraphicsObj"></param>
    ''' <param name="xday"></param>
    ''' <remarks></remarks>
    Private Sub DrawDay(ByVal GraphicsObj As System.Drawing.Graphics, ByVal xday As Integer)
        Dim rec_day As Rectangle
        Dim y, z As Integer
        Dim LabelText As String
        'クライアントの日付
        Dim ClientDate As New Date(mYear, mMonth, mDay)
        Dim yearString As String
        Dim monthString As String
        Dim todaycolor As System.Drawing.Color = Color.FromArgb(255, 22, 17, 161)
        Dim dayTextColor As System.Drawing.Color
        dayTextColor = Color.FromArgb(255, 236, 233, 225)
        Dim textBGcolor As System.Drawing.Color
        textBGcolor = Color.FromArgb(255, 255, 255, 225)
        Dim myBrush As New Drawing.SolidBrush(Drawing.Color.White)
        myBrush.Color = dayTextColor
        GraphicsObj.FillRectangle(myBrush, rec_day)

        yearString = mYear.ToString
        ' A fixed year is used only to build a date for the month name. A new DateTimeFormatInfo
        ' is culture-invariant, so the name is always English.
        monthString = CDate("2008" & "/" & mMonth.ToString("00") & "/" & "01").ToString("MMMM", New Globalization.DateTimeFormatInfo)

        ' The header band is the top two thirds of row 0. With ClipHeight 40, CInt(40/3*2) rounds
        ' 26.67 up to 27 pixels.
        rec_day = New Rectangle(0, 0, ClipWidth * 3, CInt(ClipHeight / 3 * 2))
        TextRenderer.DrawText(GraphicsObj, yearString, _yearFont, rec_day, todaycolor, TextFormatFlags.Right Or TextFormatFlags.Bottom)
        rec_day = New Rectangle(ClipWidth * 4, 0, ClipWidth * 7, CInt(ClipHeight / 3 * 2))
        TextRenderer.DrawText(GraphicsObj, monthString, _yearFont, rec_day, todaycolor, TextFormatFlags.Bottom)
        rec_day = New Rectangle(0, 0, ClipWidth * 7, CInt(ClipHeight / 3 * 2))
        ' The month number is centred across all seven columns in the larger MonthFont, between
        ' the year on the left and the month name on the right.
        TextRenderer.DrawText(GraphicsObj, mMonth.ToString, _monthFont, rec_day, todaycolor, TextFormatFlags.HorizontalCenter Or TextFormatFlags.Bottom)
        ' firstColumn is the column of the 1st of the month, with Monday as 0. If the 1st is a
        ' Wednesday, then firstColumn=2.
        firstColumn = Weekday(New Date(mYear, mMonth, 1), FirstDayOfWeek.Monday) - 1
        ' The weekday strip fills the last third of row 0 in grey. Columns 5 and 6 are then
        ' overpainted blue and red, because Week starts on Monday.
        rec_day = New Rectangle(0, CInt(ClipHeight / 3 * 2), ClipWidth * 7, CInt(ClipHeight / 3))
        GraphicsObj.FillRectangle(_weekBrush, rec_day)
        rec_day = New Rectangle(ClipWidth * 5, CInt(ClipHeight / 3 * 2), ClipWidth, CInt(ClipHeight / 3))
        GraphicsObj.FillRectangle(_weekSaturdayBrush, rec_day)
        rec_day = New Rectangle(ClipWidth * 6, CInt(ClipHeight / 3 * 2), ClipWidth, CInt(ClipHeight / 3))
        GraphicsObj.FillRectangle(_weekSundayBrush, rec_day)

        For y = 0 To 6
            TextRenderer.DrawText(GraphicsObj, Week(y), _daysFont, New Rectangle(y * ClipWidth, CInt(ClipHeight / 3 * 2), ClipWidth, ClipHeight), Color.White, TextFormatFlags.Right)
        Next
        'カレンダー描画
        For z = 1 To 6
            For y = 0 To 6
                'クリップ領域の重複される余白を解消
                rec_day = New Rectangle(y * ClipWidth, z * ClipHeight, ClipWidth, ClipHeight)
                'カレンダーの追加アリゴリズム
                Dim D As Integer = y + (z - 1) * 7 + 1 - firstColumn
                If D <= LeapYear(mYear)(mMonth - 1) AndAlso D > 0 Then
                    LabelText = pubHoliday.GetHolidayName(mYear, mMonth, D)
                    ' A cell gets the pink background if it is a Sunday or if the lookup returned
                    ' any label. Saturday gets lavender, and all other days cream.
                    If y = 6 Or Not LabelText = "" Then
                        myBrush.Color = _weeksundayBG

                    ElseIf y = 5 Then
                        myBrush.Color = _weeksaturdayBG
                    Else
                        myBrush.Color = textBGcolor
                    End If
                    ' Filling one pixel short in each direction leaves the background showing
                    ' between cells as grid lines.
                    GraphicsObj.FillRectangle(myBrush, rec_day.X, rec_day.Y, rec_day.Width - 1, rec_day.Height - 1)
                    If Not GetDays Is Nothing Then
                        If GetDays.Length > 0 Then
                            For i As Integer = 0 To GetDays.Length - 1
                                ' The key is built the same way as FullDateInt, so a match means
                                ' this day is selected. The blue fill then covers the background.
                                If GetDays(i) = CInt(mYear.ToString & mMonth.ToString("00") & D.ToString("00")) Then
                                    GraphicsObj.FillRectangle(_selectbrush, rec_day.X, rec_day.Y, rec_day.Width - 1, rec_day.Height - 1)
                                End If
                            Next
                        End If
                    End If
                    Select Case D
                        ' The blue outline marks today only when the shown month and year are also
                        ' the current ones.
                        Case Now.Day
                            If mMonth = Now.Month And mYear = Now.Year Then
                                GraphicsObj.DrawRectangle(Pens.Blue, rec_day.X, rec_day.Y, rec_day.Width - 1, rec_day.Height - 1)
                            End If
                    End Select
                    '土日曜日の色分け
                    TextRenderer.DrawText(GraphicsObj, D.ToString, _daysFont, rec_day, IIf(y = 6 Or Not LabelText = "", System.Drawing.Color.Red, System.Drawing.Color.Black), TextFormatFlags.Right)
                    ' After the day number is drawn, rec_day moves down one text line for the
                    ' label. rec_text is one line lower again, for the count and the rest of a
                    ' long label.
                    rec_day.Y += DayFontHeight
                    rec_day.Height -= DayFontHeight


                    Dim rec_text As Rectangle = rec_day
                    rec_text.Y += DayFontHeight

                    'ラベル
                    If LabelText.Length <= 4 Then
                        TextRenderer.DrawText(GraphicsObj, LabelText, _normalFont, rec_day, Color.Red, TextFormatFlags.Right)
                    Else
                        TextRenderer.DrawText(GraphicsObj, LabelText.Substring(0, 3), _normalFont, rec_day, Color.Red, TextFormatFlags.Default)
                        rec_day.Y += DayFontHeight
                        TextRenderer.DrawText(GraphicsObj, LabelText.Substring(3, LabelText.Length - 3), _normalFont, rec_text, Color.Red, TextFormatFlags.Default)
                    End If


                    ' Count keys pad the year to four digits, unlike the GetDays key.
                    If htCount.ContainsKey(mYear.ToString("0000") & mMonth.ToString("00") & D.ToString("00")) Then
                        TextRenderer.DrawText(GraphicsObj, CStr(htCount(mYear.ToString("0000") & mMonth.ToString("00") & D.ToString("00"))), _normalFont, rec_text, Color.Black, TextFormatFlags.Right)
                    End If
                End If

            Next
        Next
        myBrush.Dispose()
    End Sub
#End Region

#Region "Mouse Click"
    ''' <summary>
    ''' Only rows 1 to 6 are tested, so clicks in the header do nothing. The bounds are strict, so a
    ''' click exactly on a cell border selects nothing.
    ''' </summary>
    Private Sub DAYPIC_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles DAYPIC.MouseClick
        Dim x, y As Integer
        Dim clickX, clickY As Integer
        Dim removed As Boolean
        clickX = e.X : clickY = e.Y
        For y = 1 To 6
            For x = 0 To 6
                ' The day is derived with the same formula as D in DrawDay, and only days 1
                ' through the month's length count.
                If clickX > x * ClipWidth And clickY > y * ClipHeight And clickX < x * ClipWidth + ClipWidth And clickY < y * ClipHeight + ClipHeight And (y - 1) * 7 + x - firstColumn + 1 <= LeapYear(mYear)(mMonth - 1) And (y - 1) * 7 + x - firstColumn + 1 > 0 Then
                    DAYPIC.Focus()
                    '年月は何を入れても
                    '選択日は現在の日付以降
                    '月初は1日未満を選択できないため
                    '月末は末日を超える日付を選択できないため
                    ' Days before today are rejected before they are stored. The click then
                    ' leaves before the repaint at the end.
                    Dim clickedDay As Integer = (y - 1) * 7 + x - firstColumn + 1
                    ' Today's date is taken at midnight by formatting and parsing it, so today
                    ' itself can be selected.
                    If New Date(mYear, mMonth, clickedDay) < CDate(Date.Now.ToString("yyyy/MM/dd")) Then Exit Sub
                    ' The Day setter raises DateChange before GetDays is updated below, so
                    ' DateChange handlers still see the old selection.
                    Me.Day = clickedDay
                    If GetDays Is Nothing Then
                        ReDim GetDays(0)
                        GetDays(0) = Me.FullDateInt()
                    ElseIf (Windows.Forms.Control.ModifierKeys = Windows.Forms.Keys.Control) Then
                        For i As Integer = 0 To GetDays.Length - 1
                            If GetDays(i) = Me.FullDateInt() Then
                                ' 99999999 is larger than any yyyyMMdd value, so sorting moves the
                                ' removed entry to the end and the shrink below drops it. For
                                ' example, {10th, 12th} with the 12th Ctrl-clicked becomes {10th,
                                ' 99999999}, then {10th}.
                                GetDays(i) = 99999999
                                Array.Sort(GetDays)
                                ReDim Preserve GetDays(GetDays.Length - 1 - 1)
                                removed = True
                                Exit For
                            End If
                        Next
                        ' If the date was not found, it is appended. If removing it emptied the
                        ' array, it is appended back, so Ctrl-clicking the only selected date
                        ' leaves it selected.
                        If removed = False Or GetDays.Length = 0 Then
                            ReDim Preserve GetDays(GetDays.Length)
                            GetDays(GetDays.Length - 1) = Me.FullDateInt()
                        End If
                        Array.Sort(GetDays)
                    Else
                        ' A plain click makes the clicked date the only selection.
                        ReDim GetDays(0)
                        GetDays(0) = Me.FullDateInt()
                    End If

                End If
            Next
        Next
        ' Refreshing the parent form repaints every calendar on it, through MyDays_Invalidated,
        ' because they share GetDays.
        Me.ParentForm.Refresh()
    End Sub
#End Region

#Region "Draw"
    Private Sub DAYPIC_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles DAYPIC.Paint
        ' Every repaint of DAYPIC redraws the full calendar from the current fields and the Shared
        ' GetDays and htCount.
        DrawDay(e.Graphics, mDay)
    End Sub

#End Region

#Region "Function FullDateInt()"
    Private Function FullDateInt() As Integer
        ' Eight-digit dates compare in calendar order, which lets Array.Sort keep GetDays
        ' chronological.
        Return CInt(Format(Me.FullDate, "yyyyMMdd"))
    End Function
#End Region
End Class
