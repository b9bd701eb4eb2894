' Decides whether a calendar date is a Japanese public or substitute holiday, and lists the
' holidays of one year with their names and weekdays. IsHoliday holds the rules as nested Select
' Case blocks on month, day, year and weekday, and returns a Boolean flag plus a kind code built
' from the constants below. IsHolidayS feeds it from a date string, and GetYearlyHoliday runs each
' day of a year through IsHolidayS into three parallel arrays. GetHolidayName turns a kind code
' back into a name, and the equinox days come from GetSyunbunDay and GetSyuubunDay. The module
' keeps no state, and all but the date-based GetHolidayName trap runtime errors with On Error GoTo
' and report them as a False return.
Option Strict On
Friend Module pubHoliday
#Region "定数定義"
    ''-------------------------------------------------------------------------------
    ''
    ''日本における祝日。以下のcsv参照。
    ''http://www8.cao.go.jp/chosei/shukujitsu/gaiyou.html
    ''2007/11/07現在
    ''
    ''-------------------------------------------------------------------------------
    Public Const CstIntPub_HK_NotHoliday As Integer = 0
    ''' <summary>
    ''' Codes below 10 (Sunday, 振替休日) are weekday markers that IsHoliday combines with a holiday
    ''' code by Or. GetHolidayName reads them back with Mod 10, so 141 is read as 文化の日 on a Sunday.
    ''' </summary>
    Public Const CstIntPub_HK_Sunday As Integer = 1

    ''' <summary>
    ''' IsHoliday sets this on the day after a fixed holiday when that day is a Monday, meaning the
    ''' holiday fell on a Sunday, with one extra May 6 case from 2007.
    ''' </summary>
    Public Const CstIntPub_HK_Furikae As Integer = 2            ''振替休日
    ''' <summary>
    ''' Holiday codes are multiples of 10, which leaves the ones digit free for the Sunday and
    ''' substitute markers. GetHolidayName subtracts the ones digit and matches the remainder
    ''' against these values.
    ''' </summary>
    Public Const CstIntPub_HK_Gantan As Integer = 10           ''元旦
    Public Const CstIntPub_HK_Seijin As Integer = 20          ''成人の日
    Public Const CstIntPub_HK_Kenkoku As Integer = 30         ''建国記念日
    Public Const CstIntPub_HK_Syunbun As Integer = 40
    ''' <summary>
    ''' Used for April 29 up to 1988. GetHolidayName gives it the same name, 天皇誕生日, as
    ''' CstIntPub_HK_Tennou, so a caller reading only the name cannot tell the two codes apart.
    ''' </summary>
    Public Const CstIntPub_HK_SyouwaTennou As Integer = 50
    Public Const CstIntPub_HK_Midori As Integer = 60
    Public Const CstIntPub_HK_Kenpou As Integer = 70
    Public Const CstIntPub_HK_Kokumin As Integer = 80
    Public Const CstIntPub_HK_Kodomo As Integer = 90
    Public Const CstIntPub_HK_Umi As Integer = 100
    Public Const CstIntPub_HK_Keirou As Integer = 110
    Public Const CstIntPub_HK_Syuubun As Integer = 120
    Public Const CstIntPub_HK_Taiiku As Integer = 130
    Public Const CstIntPub_HK_Bunka As Integer = 140
    Public Const CstIntPub_HK_Kinrou As Integer = 150
    Public Const CstIntPub_HK_Tennou As Integer = 160
    ''' <summary>
    ''' Syouwa2007 is April 29 from 2007 and Midori2007 is May 4 from 2007. CstIntPub_HK_Midori
    ''' covers April 29 from 1989 to 2006.
    ''' </summary>
    Public Const CstIntPub_HK_Syouwa2007 As Integer = 170
    Public Const CstIntPub_HK_Midori2007 As Integer = 180
#End Region

#Region "祝日取得関数"
    ''------------------------------------------------------------------------------
    ''    関数名:  GetHolidayName
    '' 機能概要:  年月日を渡すと祝日名を返します
    '' 　　　　:  
    '' 　　　　:  
    '' 　　　　:  
    '' 引数　　:
    ''------------------------------------------------------------------------------
    Public Function GetHolidayName(ByVal Int_Year As Integer, _
                                   ByVal Int_Month As Integer, _
                                   ByVal Int_Day As Integer) As String
        ' BlnVar_R receives the holiday flag from IsHoliday. IntVar_DayKind only catches the
        ' Sunday or substitute marker, which this overload does not return.
        Dim BlnVar_R As Boolean
        Dim IntVar_HolidayKind As Integer
        Dim IntVar_DayKind As Integer
        Dim StrVar_Ret As String
        StrVar_Ret = ""

        ' IsHoliday returns True only for a valid date. An impossible input such as February 30
        ' falls through and yields an empty string, the same as a working day.
        If IsHoliday(Int_Year, Int_Month, Int_Day, BlnVar_R, IntVar_HolidayKind) Then
            If BlnVar_R Then
                ' The name comes from the kind code alone. A plain Sunday has code 1, which
                ' assigns no name, so Sundays that are not holidays also come back as "".
                GetHolidayName(IntVar_HolidayKind, StrVar_Ret, IntVar_DayKind)
            End If
        End If
        ' Empty when the date is not a holiday, is not a valid date, or is a Sunday with no
        ' holiday.
        Return StrVar_Ret
    End Function

    ''------------------------------------------------------------------------------
    ''    関数名:  GetHolidayName
    '' 機能概要:  祝日の種類を渡すと祝日名を返します
    '' 　　　　:  
    '' 　　　　:  
    '' 　　　　:  
    '' 引数　　: IntVal_Kind 複数の祝日IDを持つ  
    ''------------------------------------------------------------------------------
    Public Function GetHolidayName(ByVal IntVal_Kind As Integer, _
                                   ByRef StrRef_String As String, _
                                   ByRef IntRef_DayKind As Integer) As Boolean
        ' Any runtime error jumps to the handler at the end, which returns False and leaves
        ' StrRef_String as it was at that point.
        On Error GoTo L_GetHolidayName_Exit
        Dim IntVar_Kind As Integer
        Dim IntVar_CntKind As Integer

        ' The ones digit is the weekday marker. Example: for 41, 41 Mod 10 = 1 is the Sunday
        ' marker, and the 40 left over is 春分の日.
        IntVar_CntKind = IntVal_Kind Mod CstIntPub_HK_Gantan

        Select Case IntVar_CntKind           ''下位の祝日に関するBit処理
            Case CstIntPub_HK_Sunday
                ''1は日曜日だけど、祝日に含める？
                IntRef_DayKind = CstIntPub_HK_Sunday

            ' The substitute name is set first so that a code of exactly 2 still gets a name. When
            ' a holiday code is also present, the second Select Case overwrites it.
            Case CstIntPub_HK_Furikae
                ''代休に関しては、別途算出するので
                IntRef_DayKind = CstIntPub_HK_Furikae
                '' もしなっていたらそのまま返す
                StrRef_String = "振替休日"

            Case Else
        End Select
        ''上位の
        IntVar_Kind = IntVal_Kind - IntVar_CntKind

        Select Case IntVar_Kind
            Case CstIntPub_HK_Gantan : StrRef_String = "元旦"
            Case CstIntPub_HK_Seijin : StrRef_String = "成人の日"
            Case CstIntPub_HK_Kenkoku : StrRef_String = "建国記念日"
            Case CstIntPub_HK_Syunbun : StrRef_String = "春分の日"
            Case CstIntPub_HK_SyouwaTennou : StrRef_String = "天皇誕生日"
            Case CstIntPub_HK_Midori : StrRef_String = "みどりの日"
            Case CstIntPub_HK_Kenpou : StrRef_String = "憲法記念日"
            Case CstIntPub_HK_Kokumin : StrRef_String = "国民の休日"
            Case CstIntPub_HK_Kodomo : StrRef_String = "こどもの日"
            Case CstIntPub_HK_Umi : StrRef_String = "海の日"
            Case CstIntPub_HK_Keirou : StrRef_String = "敬老の日"
            Case CstIntPub_HK_Syuubun : StrRef_String = "秋分の日"
            Case CstIntPub_HK_Taiiku : StrRef_String = "体育の日"
            Case CstIntPub_HK_Bunka : StrRef_String = "文化の日"
            Case CstIntPub_HK_Kinrou : StrRef_String = "勤労感謝の日"
            Case CstIntPub_HK_Tennou : StrRef_String = "天皇誕生日"
            Case CstIntPub_HK_Syouwa2007 : StrRef_String = "昭和の日"
            Case CstIntPub_HK_Midori2007 : StrRef_String = "みどりの日"
        End Select
        ' True even when no name was found; the return value only says that no runtime error
        ' occurred.
        GetHolidayName = True
L_GetHolidayName_End:
        Exit Function

        ''●●●
L_GetHolidayName_Exit:
        ' Reached only through On Error. Resume jumps back to the exit label, so the function
        ' leaves with False.
        GetHolidayName = False
        Resume L_GetHolidayName_End
    End Function

    ''------------------------------------------------------------------------------
    ''    関数名:  GetSyuubunDay
    '' 機能概要:  西暦を渡すと秋分の日を返します
    '' 　　　　:  
    '' 　　　　:  
    '' 　　　　:  
    '' 引数　　:
    ''------------------------------------------------------------------------------
    Public Function GetSyuubunDay(ByVal IntVal_Year As Integer, _
                                  ByRef IntRef_Day As Integer) As Boolean
        ' Returns True only for years 1900 to 2099. Outside that range IntRef_Day is set to 0 and
        ' the function leaves before the success assignment, so it returns its default False.
        On Error GoTo L_GetSyuubunDay_Exit

        Select Case IntVal_Year
            Case Is < 1900
                IntRef_Day = 0              '' 正常ではない
                Exit Function
            Case 1900 To 1979               '' そのうち必要だろうか
                ' Before 1983 the second term is negative, and Fix truncates toward zero. Example
                ' for 1979: Fix(23.2588 - 0.242194) = 23 and Fix(-4 / 4) = -1, so the day is 23 -
                ' (-1) = 24.
                IntRef_Day = CInt(Fix(23.2588 + (IntVal_Year - 1980) * 0.242194) - Fix((IntVal_Year - 1983) / 4))
            Case 1980 To 2099
                ' Int floors, and the year offset is never negative in this range. Example for
                ' 2000: Int(23.2488 + 20 × 0.242194) = Int(28.09268) = 28, then minus Int(20 / 4)
                ' = 5, giving the 23rd.
                IntRef_Day = CInt(Int(23.2488 + (IntVal_Year - 1980) * 0.242194) - Int((IntVal_Year - 1980) / 4))
            Case Is > 2099
                IntRef_Day = 0              '' 正常ではない
                Exit Function
        End Select
        GetSyuubunDay = True
L_GetSyuubunDay_End:
        Exit Function

        ''●●●
L_GetSyuubunDay_Exit:
        GetSyuubunDay = False
        Resume L_GetSyuubunDay_End
    End Function

    ''------------------------------------------------------------------------------
    ''    関数名:  GetSyunbunDay
    '' 機能概要:  西暦を渡すと春分の日を返します
    '' 　　　　:  
    '' 　　　　:  
    '' 　　　　:  
    '' 引数　　:
    ''------------------------------------------------------------------------------
    Public Function GetSyunbunDay(ByVal IntVal_Year As Integer, _
                                  ByRef IntRef_Day As Integer) As Boolean
        ' Works like GetSyuubunDay, with the same year range and the same 0 and False outside it.
        On Error GoTo L_GetSyunbunDay_Exit

        Select Case IntVal_Year
            Case Is < 1900
                IntRef_Day = 0              '' 正常ではない
                Exit Function
            Case 1900 To 1979               '' そのうち必要だろうか
                ' Here the second Fix sits inside the outer Fix. Example for 1979: 20.8357 -
                ' 0.242194 = 20.593506, minus Fix(-1) gives 21.593506, so the day is 21.
                IntRef_Day = CInt(Fix(20.8357 + (IntVal_Year - 1980) * 0.242194 - Fix((IntVal_Year - 1983) / 4)))
            Case 1980 To 2099
                ' Example for 2000: Int(20.8431 + 4.84388) = 25, then minus Int(20 / 4) = 5,
                ' giving the 20th.
                IntRef_Day = CInt(Int(20.8431 + (IntVal_Year - 1980) * 0.242194) - Int((IntVal_Year - 1980) / 4))
            Case Is > 2099
                IntRef_Day = 0              '' 正常ではない
                Exit Function
        End Select
        GetSyunbunDay = True
L_GetSyunbunDay_End:
        Exit Function

        ''●●●
L_GetSyunbunDay_Exit:
        GetSyunbunDay = False
        Resume L_GetSyunbunDay_End
    End Function

    ''------------------------------------------------------------------------------
    ''    関数名:  GetYearlyHoliday
    '' 機能概要:  西暦の祝日を取得します
    '' 　　　　:  
    '' 　　　　:  
    '' 　　　　:  
    '' 引数　　:
    ''------------------------------------------------------------------------------
    Public Function GetYearlyHoliday(ByVal IntVal_Year As Integer, _
                                     ByVal BlnVal_Flag As Boolean, _
                                     ByRef IntRef_Count As Integer, _
                                     ByRef StrRef_YMD() As String, _
                                     ByRef StrRef_Name() As String, _
                                     ByRef IntRef_Youbi() As Integer) As Boolean
        Dim BlnVar_R As Boolean
        Dim BlnVar_HoliDay As Boolean
        Dim DtmVar_LastDay As Date
        Dim DtmVar_FrstDay As Date
        Dim StrVar_YMD As String
        Dim IntVar_Kind As Integer
        Dim IntVar_CntKind As Integer
        Dim IntVar_DayKind As Integer
        Dim LngVar_iCnt As Long
        Dim LngVar_DiffCnt As Long

        On Error GoTo L_GetYearlyHoliday_Exit

        ' A year of 0 or below skips everything, so the function returns its default False and
        ' leaves the outputs untouched.
        If 0 < IntVal_Year Then
            ' Both dates are built from text, so the strings go through CDate's culture-dependent
            ' parsing.
            DtmVar_FrstDay = CDate(IntVal_Year & "/1/1")
            DtmVar_LastDay = CDate(IntVal_Year & "/12/31")
            ' Adding 1 makes the span inclusive, giving 365 days, or 366 in a leap year. The week
            ' arguments do not change a day count.
            LngVar_DiffCnt = DateDiff(DateInterval.Day, _
                                      DtmVar_FrstDay, _
                                      DtmVar_LastDay, _
                                      Microsoft.VisualBasic.FirstDayOfWeek.Sunday, _
                                      Microsoft.VisualBasic.FirstWeekOfYear.Jan1) + 1

            ' After at least one hit, each array holds exactly IntRef_Count elements, because
            ' every ReDim Preserve resizes to the index being written. With no hits, the arrays
            ' are left as the caller passed them.
            IntRef_Count = 0
            For LngVar_iCnt = 0 To LngVar_DiffCnt - 1
                ' DateSerial rolls an oversized day into later months, so offsetting the day of
                ' January 1 walks the whole year. Offset 31 gives DateSerial(year, 1, 32), which
                ' is February 1.
                StrVar_YMD = Format(DateSerial(Year(DtmVar_FrstDay), Month(DtmVar_FrstDay), CInt(Day(DtmVar_FrstDay) + LngVar_iCnt)), "yyyy/MM/dd")
                ' The day goes through a string because IsHolidayS parses it back. A False return,
                ' from a parse failure or a runtime error, skips that day.
                If IsHolidayS(StrVar_YMD, BlnVar_HoliDay, IntVar_Kind) Then
                    IntVar_CntKind = IntVar_Kind Mod CstIntPub_HK_Gantan
                    ' The full code is tested, so only a plain Sunday with no holiday (exactly 1)
                    ' reaches the flag check. A holiday on a Sunday, such as 141, goes to Case
                    ' Else and is always listed.
                    Select Case IntVar_Kind
                        Case CstIntPub_HK_NotHoliday  ''0
                        Case CstIntPub_HK_Sunday      ''1:日曜日
                            ' With BlnVal_Flag True, ordinary Sundays are listed too.
                            ' GetHolidayName assigns no name for code 1, so their name element
                            ' stays Nothing after ReDim Preserve.
                            If BlnVal_Flag Then
                                ReDim Preserve StrRef_YMD(IntRef_Count)
                                ReDim Preserve StrRef_Name(IntRef_Count)
                                ReDim Preserve IntRef_Youbi(IntRef_Count)
                                StrRef_YMD(IntRef_Count) = StrVar_YMD
                                BlnVar_R = GetHolidayName(IntVar_Kind, StrRef_Name(IntRef_Count), IntVar_DayKind)
                                ' Weekday uses Sunday = 1 through Saturday = 7 by default, the
                                ' same numbering IsHoliday compares against vbSunday and vbMonday.
                                IntRef_Youbi(IntRef_Count) = Weekday(CDate(StrRef_YMD(IntRef_Count)))
                                IntRef_Count += 1
                            End If
                        ' Covers every other nonzero code, including a bare substitute holiday
                        ' (2). The Boolean returned by GetHolidayName is not checked.
                        Case Else
                            ReDim Preserve StrRef_YMD(IntRef_Count)
                            ReDim Preserve StrRef_Name(IntRef_Count)
                            ReDim Preserve IntRef_Youbi(IntRef_Count)
                            StrRef_YMD(IntRef_Count) = StrVar_YMD
                            BlnVar_R = GetHolidayName(IntVar_Kind, StrRef_Name(IntRef_Count), IntVar_DayKind)
                            IntRef_Youbi(IntRef_Count) = Weekday(CDate(StrRef_YMD(IntRef_Count)))
                            IntRef_Count += 1
                    End Select
                End If
            Next

            ' Reached only for positive years; the label below is shared with the error path.
            GetYearlyHoliday = True
        End If
L_GetYearlyHoliday_End:
        Exit Function

L_GetYearlyHoliday_Exit:
        ' A runtime error partway through the year returns False but leaves IntRef_Count and the
        ' arrays as filled so far.
        GetYearlyHoliday = False
        Resume L_GetYearlyHoliday_End
    End Function

    ''------------------------------------------------------------------------------
    ''    関数名:  IsHoliday
    '' 機能概要:  年月日を渡すと祝日かどうか返します
    '' 　　　　:  
    '' 　　　　:  
    '' 　　　　:  
    '' 引数　　: BlnRef_HoliDay True:祝日
    '' 　　　　: IntRef_HolidayKind IsHoliday=Trueとなったときのみ有効。戻り値として祝日の種類を返す
    ''------------------------------------------------------------------------------
    Public Function IsHoliday(ByVal IntVal_Year As Integer, _
                              ByVal IntVal_Month As Integer, _
                              ByVal IntVal_Day As Integer, _
                              ByRef BlnRef_HoliDay As Boolean, _
                              ByRef IntRef_HolidayKind As Integer) As Boolean
        Dim BlnVar_HoliDay As Boolean
        Dim BlnVar_R As Boolean
        Dim DtmVar_Date As Date
        Dim IntVar_Youbi As Integer
        Dim StrVar_Date As String
        Dim IntVar_Syuubun As Integer
        Dim IntVar_Syunbun As Integer

        On Error GoTo L_IsHoliday_Exit

        BlnVar_HoliDay = False
        ''
        ''まずは純粋な年月日としての正常性を確認する
        StrVar_Date = IntVal_Year & "/" & IntVal_Month & "/" & IntVal_Day
        ' IsDate rejects impossible combinations such as February 30 or month 13. The function
        ' then returns its default False without touching either ByRef output.
        If IsDate(StrVar_Date) Then
            DtmVar_Date = CDate(StrVar_Date)
            IntVar_Youbi = Weekday(DtmVar_Date)
            ''
            ''引数
            IntRef_HolidayKind = 0
            ' Each month branch may set BlnVar_HoliDay and Or a code into IntRef_HolidayKind;
            ' months 6 and 8 set nothing. The Sunday check after this Select adds marker 1 on top
            ' of any code.
            Select Case IntVal_Month
                Case 1
                    Select Case IntVal_Day
                        Case 1
                            Select Case IntVal_Year
                                ' New Year's Day counts only for years after 1948.
                                Case Is > 1948
                                    BlnVar_HoliDay = True
                                    IntRef_HolidayKind = IntRef_HolidayKind Or CstIntPub_HK_Gantan
                                Case Else
                            End Select
                        Case 2
                            Select Case IntVal_Year
                                Case Is > 1973
                                    ' January 2 is a substitute only when it is a Monday, meaning
                                    ' January 1 was a Sunday, and only after 1973. The same
                                    ' Monday-after-holiday test repeats for the other fixed-date
                                    ' holidays below.
                                    If vbMonday = IntVar_Youbi Then
                                        IntRef_HolidayKind = IntRef_HolidayKind Or CstIntPub_HK_Furikae
                                        BlnVar_HoliDay = True
                                    End If
                                Case Else
                            End Select
                        Case Else
                            ''成人の日は1948-07-20に制定
                            Select Case IntVal_Year
                                ' From 1949 to 1999 the day is fixed on the 15th, and the 16th is
                                ' its Monday substitute after 1973.
                                Case 1949 To 1999
                                    Select Case IntVal_Day
                                        Case 15
                                            BlnVar_HoliDay = True
                                            IntRef_HolidayKind = IntRef_HolidayKind Or CstIntPub_HK_Seijin
                                        Case 16
                                            Select Case IntVal_Year
                                                Case Is > 1973
                                                    If vbMonday = IntVar_Youbi Then
                                                        IntRef_HolidayKind = IntRef_HolidayKind Or CstIntPub_HK_Furikae
                                                        BlnVar_HoliDay = True
                                                    End If
                                                Case Else
                                            End Select
                                        Case Else
                                    End Select
                                Case Is > 1999
                                    If vbMonday = IntVar_Youbi Then
                                        Select Case IntVal_Day
                                            ' The 8th to the 14th contains exactly one Monday, the
                                            ' second of the month, because days 1 to 7 contain the
                                            ' first.
                                            Case 8 To 14
                                                ''月の第2月曜日
                                                BlnVar_HoliDay = True
                                                IntRef_HolidayKind = IntRef_HolidayKind Or CstIntPub_HK_Seijin
                                            Case Else
                                        End Select
                                    End If
                            End Select
                    End Select
                Case 2
                    Select Case IntVal_Day
                        Case 11
                            ''建国記念の日
                            Select Case IntVal_Year
                                ' Counted only for years after 1966.
                                Case Is > 1966
                                    BlnVar_HoliDay = True
                                    IntRef_HolidayKind = IntRef_HolidayKind Or CstIntPub_HK_Kenkoku
                                Case Else
                            End Select
                        Case 12
                            Select Case IntVal_Year
                                Case Is > 1973
                                    If vbMonday = IntVar_Youbi Then
                                        BlnVar_HoliDay = True
                                        IntRef_HolidayKind = IntRef_HolidayKind Or CstIntPub_HK_Furikae
                                    End If
                                Case Else
                            End Select
                        Case Else
                    End Select
                Case 3
                    ''春分の日春分の日
                    BlnVar_R = GetSyunbunDay(IntVal_Year, IntVar_Syunbun)
                    Select Case IntVal_Day
                        Case IntVar_Syunbun
                            BlnVar_HoliDay = True
                            IntRef_HolidayKind = IntRef_HolidayKind Or CstIntPub_HK_Syunbun
                        ' A Monday right after the equinox is its substitute, after 1973. Example:
                        ' an equinox on Sunday the 20th makes Monday the 21st a substitute.
                        Case IntVar_Syunbun + 1
                            Select Case IntVal_Year
                                Case Is > 1973
                                    If vbMonday = IntVar_Youbi Then
                                        BlnVar_HoliDay = True
                                        IntRef_HolidayKind = IntRef_HolidayKind Or CstIntPub_HK_Furikae
                                    End If
                                Case Else
                            End Select
                        Case Else
                    End Select
                Case 4
                    ''昭和の日（み）
                    Select Case IntVal_Day
                        Case 29
                            Select Case IntVal_Year
                                ' April 29 has three codes by year range and no lower year bound,
                                ' so every valid year up to 1988 gets the first one.
                                Case Is <= 1988
                                    BlnVar_HoliDay = True
                                    IntRef_HolidayKind = IntRef_HolidayKind Or CstIntPub_HK_SyouwaTennou
                                Case Is <= 2006
                                    BlnVar_HoliDay = True
                                    IntRef_HolidayKind = IntRef_HolidayKind Or CstIntPub_HK_Midori
                                Case Else
                                    BlnVar_HoliDay = True
                                    IntRef_HolidayKind = IntRef_HolidayKind Or CstIntPub_HK_Syouwa2007
                            End Select
                        Case 30
                            Select Case IntVal_Year
                                Case Is > 1972
                                    If vbMonday = IntVar_Youbi Then
                                        BlnVar_HoliDay = True
                                        IntRef_HolidayKind = IntRef_HolidayKind Or CstIntPub_HK_Furikae
                                    End If
                                Case Else
                            End Select
                        Case Else
                    End Select
                Case 5
                    ''憲法記念日（国民の祝日に関する法律）
                    Select Case IntVal_Day
                        Case 3
                            BlnVar_HoliDay = True
                            IntRef_HolidayKind = IntRef_HolidayKind Or CstIntPub_HK_Kenpou
                        Case 4
                            ''（み）
                            Select Case IntVal_Year
                                ' Up to 1987, May 4 is a holiday only as the Monday substitute for
                                ' a Sunday May 3, and only after 1972.
                                Case Is <= 1987
                                    Select Case IntVal_Year
                                        Case Is > 1972
                                            If vbMonday = IntVar_Youbi Then
                                                BlnVar_HoliDay = True
                                                IntRef_HolidayKind = IntRef_HolidayKind Or CstIntPub_HK_Furikae
                                            End If
                                        Case Else
                                    End Select
                                Case Is <= 2006
                                    ' From 1988 to 2006 a Monday May 4 is the substitute for a
                                    ' Sunday May 3, and a Sunday May 4 gets only the Sunday code
                                    ' added at the end. Any other weekday is 国民の休日.
                                    Select Case IntVar_Youbi
                                        Case vbSunday
                                        Case vbMonday
                                            '' 名前重複があり得る
                                            BlnVar_HoliDay = True
                                            IntRef_HolidayKind = IntRef_HolidayKind Or CstIntPub_HK_Furikae
                                        Case Else
                                            BlnVar_HoliDay = True
                                            IntRef_HolidayKind = IntRef_HolidayKind Or CstIntPub_HK_Kokumin
                                    End Select
                                Case Else
                                    ' From 2007 both weekday branches set the same code, so May 4
                                    ' is みどりの日 on any weekday. On a Sunday the check at the end
                                    ' adds marker 1 as well.
                                    Select Case IntVar_Youbi
                                        Case vbMonday
                                            '' 名前重複があり得る
                                            BlnVar_HoliDay = True
                                            IntRef_HolidayKind = IntRef_HolidayKind Or CstIntPub_HK_Midori2007
                                        Case Else
                                            BlnVar_HoliDay = True
                                            IntRef_HolidayKind = IntRef_HolidayKind Or CstIntPub_HK_Midori2007
                                    End Select
                            End Select
                        Case 5
                            'こどもの日（み）
                            BlnVar_HoliDay = True
                            IntRef_HolidayKind = IntRef_HolidayKind Or CstIntPub_HK_Kodomo
                        Case 6
                            ''（み）
                            ' From 2007 a Sunday May 3 or 4 also moves its substitute to May 6,
                            ' which is then a Tuesday or a Wednesday.
                            Select Case IntVal_Year
                                Case Is > 1972
                                    ' With vbMonday = 2 and vbWednesday = 4, the second test
                                    ' accepts weekday values 3 and 4. Before 1973, May 6 is never
                                    ' marked.
                                    If vbMonday = IntVar_Youbi OrElse (IntVal_Year > 2006 AndAlso vbMonday < IntVar_Youbi AndAlso IntVar_Youbi <= vbWednesday) Then
                                        BlnVar_HoliDay = True
                                        IntRef_HolidayKind = IntRef_HolidayKind Or CstIntPub_HK_Furikae
                                    End If
                            End Select
                        Case Else
                    End Select
                Case 6
                Case 7
                    ''海の日（国民の祝日に関する法律）
                    Select Case IntVal_Year
                        ' Nothing in July is marked before 1996.
                        Case Is > 1995
                            ''2003からのハッピーマンデー制度
                            Select Case IntVal_Year
                                Case 1996 To 2002
                                    Select Case IntVal_Day
                                        Case 20
                                            BlnVar_HoliDay = True
                                            IntRef_HolidayKind = IntRef_HolidayKind Or CstIntPub_HK_Umi
                                        Case 21
                                            If vbMonday = IntVar_Youbi Then
                                                BlnVar_HoliDay = True
                                                IntRef_HolidayKind = IntRef_HolidayKind Or CstIntPub_HK_Furikae
                                            End If
                                        Case Else
                                    End Select
                                Case Else
                                    If vbMonday = IntVar_Youbi Then
                                        Select Case IntVal_Day
                                            ' The 15th to the 21st contains exactly one Monday,
                                            ' the third of the month.
                                            Case 15 To 21
                                                ''月の第3月曜日
                                                BlnVar_HoliDay = True
                                                IntRef_HolidayKind = IntRef_HolidayKind Or CstIntPub_HK_Umi
                                            Case Else
                                        End Select
                                    End If
                            End Select
                        Case Else
                    End Select
                Case 8
                Case 9
                    ''敬老の日（国民の祝日に関する法律）
                    Select Case IntVal_Year
                        Case Is > 1965
                            Select Case IntVal_Year
                                ' Until 2002 the day is fixed on the 15th, with the 16th as its
                                ' Monday substitute after 1972. From 2003 it is the third Monday.
                                Case 1966 To 2002
                                    Select Case IntVal_Day
                                        Case 15
                                            BlnVar_HoliDay = True
                                            IntRef_HolidayKind = IntRef_HolidayKind Or CstIntPub_HK_Keirou
                                        Case 16
                                            Select Case IntVal_Year
                                                Case Is > 1972
                                                    If vbMonday = IntVar_Youbi Then
                                                        BlnVar_HoliDay = True
                                                        IntRef_HolidayKind = IntRef_HolidayKind Or CstIntPub_HK_Furikae
                                                    End If
                                                Case Else
                                            End Select
                                        Case Else
                                    End Select
                                Case Else
                                    If vbMonday = IntVar_Youbi Then
                                        Select Case IntVal_Day
                                            Case 15 To 21
                                                ''月の第3月曜日
                                                BlnVar_HoliDay = True
                                                IntRef_HolidayKind = IntRef_HolidayKind Or CstIntPub_HK_Keirou
                                            Case Else
                                        End Select
                                    End If
                            End Select
                        Case Else
                    End Select
                    '秋分の日
                    BlnVar_R = GetSyuubunDay(IntVal_Year, IntVar_Syuubun)
                    Select Case IntVal_Day
                        Case IntVar_Syuubun
                            BlnVar_HoliDay = True
                            IntRef_HolidayKind = IntRef_HolidayKind Or CstIntPub_HK_Syuubun
                        Case IntVar_Syuubun + 1
                            Select Case IntVal_Year
                                Case Is > 1972
                                    If vbMonday = IntVar_Youbi Then
                                        BlnVar_HoliDay = True
                                        IntRef_HolidayKind = IntRef_HolidayKind Or CstIntPub_HK_Furikae
                                    End If
                                Case Else
                            End Select
                        Case Else
                    End Select
                    ''（み）
                    If BlnVar_HoliDay Then
                        ''休日ありき
                    Else
                        ' Only years after 2002 pass both year tests, and only days not already
                        ' marked as holidays reach them.
                        Select Case IntVal_Year
                            Case Is > 1987
                                Select Case IntVal_Year
                                    Case Is > 2002
                                        ' A Tuesday the day before the equinox, on the 16th to
                                        ' 22nd, sits between a third-Monday 敬老の日 (15th to 21st)
                                        ' and the equinox. Example: 敬老の日 on Monday the 21st and
                                        ' the equinox on Wednesday the 23rd make Tuesday the 22nd
                                        ' a 国民の休日.
                                        If (IntVal_Day + 1) = IntVar_Syuubun Then
                                            If vbTuesday = IntVar_Youbi Then
                                                Select Case IntVal_Day
                                                    Case 16 To 22
                                                        BlnVar_HoliDay = True
                                                        IntRef_HolidayKind = IntRef_HolidayKind Or CstIntPub_HK_Kokumin
                                                    Case Else
                                                End Select
                                            End If
                                        End If
                                    Case Else
                                End Select
                            Case Else
                        End Select
                    End If
                Case 10
                    ''体育の日（国民の祝日に関する法律）
                    Select Case IntVal_Year
                        Case Is > 1965
                            Select Case IntVal_Year
                                ' Until 1999 the day is fixed on the 10th, with the 11th as its
                                ' Monday substitute after 1972. From 2000 it is the second Monday.
                                Case Is <= 1999
                                    Select Case IntVal_Day
                                        Case 10
                                            BlnVar_HoliDay = True
                                            IntRef_HolidayKind = IntRef_HolidayKind Or CstIntPub_HK_Taiiku
                                        Case 11
                                            Select Case IntVal_Year
                                                Case Is > 1972
                                                    If vbMonday = IntVar_Youbi Then
                                                        BlnVar_HoliDay = True
                                                        IntRef_HolidayKind = IntRef_HolidayKind Or CstIntPub_HK_Furikae
                                                    End If
                                                Case Else
                                            End Select
                                        Case Else
                                    End Select
                                Case Else
                                    If vbMonday = IntVar_Youbi Then
                                        Select Case IntVal_Day
                                            Case 8 To 14
                                                ''月の第2月曜日
                                                BlnVar_HoliDay = True
                                                IntRef_HolidayKind = IntRef_HolidayKind Or CstIntPub_HK_Taiiku
                                            Case Else
                                        End Select
                                    End If
                            End Select
                        Case Else
                    End Select
                Case 11
                    Select Case IntVal_Day
                        Case 3
                            ''文化の日（国民の祝日に関する法律）
                            BlnVar_HoliDay = True
                            IntRef_HolidayKind = IntRef_HolidayKind Or CstIntPub_HK_Bunka
                        Case 4
                            ''（み）
                            Select Case IntVal_Year
                                ' November 3 and 23 have no year bound, but their Monday
                                ' substitutes on the 4th and 24th start only after 1972.
                                Case Is <= 1972
                                Case Else
                                    If vbMonday = IntVar_Youbi Then
                                        BlnVar_HoliDay = True
                                        IntRef_HolidayKind = IntRef_HolidayKind Or CstIntPub_HK_Furikae
                                    End If
                            End Select
                        Case 23
                            ''勤労感謝の日（国民の祝日に関する法律）
                            BlnVar_HoliDay = True
                            IntRef_HolidayKind = IntRef_HolidayKind Or CstIntPub_HK_Kinrou
                        Case 24
                            ''（み）
                            Select Case IntVal_Year
                                Case Is > 1972
                                    If vbMonday = IntVar_Youbi Then
                                        BlnVar_HoliDay = True
                                        IntRef_HolidayKind = IntRef_HolidayKind Or CstIntPub_HK_Furikae
                                    End If
                                Case Else
                            End Select
                        ' Explicit empty case for the days between the two November holidays.
                        Case 5 To 22
                        Case Else
                    End Select
                Case 12
                    ''天皇誕生日（国民の祝日に関する法律）
                    Select Case IntVal_Year
                        ' Both December 23 and its Monday substitute on the 24th apply only from
                        ' 1989.
                        Case Is >= 1989
                            Select Case IntVal_Day
                                Case 23
                                    BlnVar_HoliDay = True
                                    IntRef_HolidayKind = IntRef_HolidayKind Or CstIntPub_HK_Tennou
                                Case 24
                                    ''（み）
                                    If vbMonday = IntVar_Youbi Then
                                        BlnVar_HoliDay = True
                                        IntRef_HolidayKind = IntRef_HolidayKind Or CstIntPub_HK_Furikae
                                    End If
                                Case Else
                            End Select
                        Case Else
                    End Select
                Case Else
            End Select
            ''
            If vbSunday = IntVar_Youbi Then
                BlnVar_HoliDay = True
                IntRef_HolidayKind = IntRef_HolidayKind Or CstIntPub_HK_Sunday
            End If
            '' 返り値
            BlnRef_HoliDay = BlnVar_HoliDay
            ' True means the date was valid and evaluated. Whether it is a holiday is in
            ' BlnRef_HoliDay, and IntRef_HolidayKind is 0 on a valid working day.
            IsHoliday = True
        End If
L_IsHoliday_End:
        Exit Function

        ''●●●
L_IsHoliday_Exit:
        ' On a runtime error this returns False. BlnRef_HoliDay keeps its earlier value, but
        ' IntRef_HolidayKind may already be partly set.
        IsHoliday = False
        Resume L_IsHoliday_End
    End Function

    ''------------------------------------------------------------------------------
    ''    関数名:  IsHolidayS
    '' 機能概要:  年月日の文字列を渡すと祝日かどうか返します
    '' 　　　　:  
    '' 　　　　:  
    '' 　　　　:  
    '' 引数　　: BlnRef_HoliDay True:祝日
    '' 　　　　: IntRef_Kind IsHolidayS=Trueとなったときのみ有効。戻り値として祝日の種類を返す
    ''------------------------------------------------------------------------------
    Public Function IsHolidayS(ByVal StrVal_YMD As String, _
                               ByRef BlnRef_HoliDay As Boolean, _
                               ByRef IntRef_Kind As Integer) As Boolean
        Dim IntVar_Year As Integer
        Dim IntVar_Month As Integer
        Dim IntVar_Day As Integer

        On Error GoTo L_IsHolidayS_Exit

        ' An unparsable string returns the default False and leaves both outputs untouched, as
        ' IsHoliday does for an impossible date.
        If Not IsDate(StrVal_YMD) Then
            Exit Function
        End If

        ' The string is parsed once per component. A string with a time part still yields only its
        ' calendar date.
        IntVar_Year = Year(CDate(StrVal_YMD))
        IntVar_Month = Month(CDate(StrVal_YMD))
        IntVar_Day = Day(CDate(StrVal_YMD))

        ' The result and both outputs come straight from IsHoliday, so True again means a valid,
        ' evaluated date, not a holiday.
        IsHolidayS = IsHoliday(IntVar_Year, IntVar_Month, IntVar_Day, BlnRef_HoliDay, IntRef_Kind)
L_IsHolidayS_End:
        Exit Function

L_IsHolidayS_Exit:
        ' Reached only through On Error. Resume jumps back to the exit label, so the function
        ' leaves with False.
        IsHolidayS = False
        Resume L_IsHolidayS_End
    End Function

#End Region
End Module
