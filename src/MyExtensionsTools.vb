' Extension methods that convert dates between Gregorian years and ROC (Republic of China) years,
' whose year is the Gregorian year minus 1911; the file also steps to weekdays, checks date ranges
' and strips non-numeric characters from strings. The string overloads that take a DateSplitSymbol
' do the real work. They rewrite -, ., 年, 月 and 日 to slashes, decide from the first field whether
' the year is ROC or Gregorian, and write the result with the chosen separator. The DateTime and
' single-argument overloads format their input as yyyy-MM-dd or choose slashes, then delegate to
' those overloads. Compact ROC text such as 1040407 is expanded to a slashed Gregorian date and
' passed back into the same method, so one formatting path serves both shapes. The modules keep no
' fields, so calls share no state.
Imports MyEnumTools.EnumDate
Imports MyEnumTools.EnumMail
Imports MyEnumTools.EnumFile
Imports System.Text.RegularExpressions

#Region "日期-Date"
''' <summary>
''' Holds the date extensions. Every ROC conversion here depends on the fixed offset of 1911 years
''' between the two calendars.
''' </summary>
Public Module ExtenDate

    ''' <summary>傳回指定的DayOfWeek下一個日期 ; EX: dt.GetNextDateByWeek(DayOfWeek.Saturday)</summary>
    ''' <param name="dt">今日日期</param>
    ''' <param name="dayOfWeek">DayOfWeek.Saturday</param>
    <System.Runtime.CompilerServices.Extension()> _
    Public Function GetNextDateByWeek(ByVal dt As DateTime, ByVal dayOfWeek As DayOfWeek) As DateTime
        ' DayOfWeek runs from 0 (Sunday) to 6 (Saturday). A later weekday in the same week is
        ' reached by the plain difference, for example Wednesday (3) to Saturday (6) is 3 days.
        ' Otherwise the count wraps past the week end, so Saturday (6) to Monday (1) is 7 - 6 + 1
        ' = 2 days. The same weekday gives 7 days and never the input date. The time of day is
        ' kept.
        Dim intInterval As Integer = 0
        If dt.DayOfWeek < dayOfWeek Then
            intInterval = dayOfWeek - dt.DayOfWeek
        Else
            intInterval = 7 - dt.DayOfWeek + dayOfWeek
        End If
        Return dt.AddDays(intInterval)
    End Function

    ''' <summary>傳回指定的DayOfWeek上一個日期 ; EX: dt.GetLast(DayOfWeek.Monday)</summary>
    ''' <param name="dt">今日日期</param>
    ''' <param name="dayOfWeek">DayOfWeek.Saturday</param>
    <System.Runtime.CompilerServices.Extension()> _
    Public Function GetLast(ByVal dt As DateTime, ByVal dayOfWeek As DayOfWeek) As DateTime
        ' This mirrors GetNextDateByWeek but goes backwards. Wednesday (3) to Monday (1) steps
        ' back 2 days, and Monday (1) to Saturday (6) steps back 7 - 6 + 1 = 2 days. The same
        ' weekday steps back a full 7 days.
        Dim intInterval As Integer = 0
        If dt.DayOfWeek > dayOfWeek Then
            intInterval = dt.DayOfWeek - dayOfWeek
        Else
            intInterval = 7 - dayOfWeek + dt.DayOfWeek
        End If

        Return dt.AddDays(intInterval * -1)
    End Function


    ''' <summary>檢查指定的日期是否在已知的開始與結束日期範圍內。</summary>
    ''' <param name="inBetweenDate">指定的日期。</param>
    ''' <param name="startDate">已知的開始日期。</param>
    ''' <param name="endDate">已知的結束日期。</param>
    ''' <returns>true/false</returns>
    <System.Runtime.CompilerServices.Extension()> _
    Public Function isDateBetween(ByVal inBetweenDate As DateTime, ByVal startDate As DateTime, ByVal endDate As DateTime) As Boolean
        ' Both bounds are inclusive, and the full DateTime is compared, time included. So 15:00 on
        ' the end date falls outside an endDate set at midnight. If startDate is after endDate, no
        ' value can pass and the result is False.
        If inBetweenDate < startDate OrElse inBetweenDate > endDate Then
            Return False
        End If
        Return True
    End Function

    ''' <summary>將西元年日期轉成中華民國年日期</summary>
    ''' <param name="parDate">西元年字串</param>
    <System.Runtime.CompilerServices.Extension()> _
    Public Function ToMyChineseDate(ByVal parDate As String, ByVal parSplitSymbol As DateSplitSymbol) As String
        ' Nothing and "" compare equal in VB, so null or empty input skips the block and returns
        ' "". Text that IsDate rejects after normalising also returns "".
        Dim xReturnValue As String = ""
        If parDate <> Nothing Then
            ' Every accepted separator becomes "/", so "2015年4月7日" turns into "2015/4/7/". The
            ' trailing empty field is dropped when the fields are rejoined below.
            parDate = parDate.Replace("-", "/").Replace(".", "/").Replace("年", "/").Replace("月", "/").Replace("日", "/")
            Dim parVal() As String = parDate.Split("/")
            ' A numeric first field below 1911 is taken as an ROC year and shifted, so
            ' "104/4/7" becomes "2015/4/7". Other text is left to IsDate below.
            If IsNumeric(parVal(0)) AndAlso parVal(0) < 1911 Then
                parVal(0) = parVal(0) + 1911
            End If
            ' Rebuilding from the non-empty fields removes doubled and trailing slashes before
            ' IsDate sees the text.
            parDate = ""
            For i As Integer = 0 To UBound(parVal)
                If parVal(i) <> "" Then
                    If parDate <> Nothing Then parDate &= "/"
                    parDate &= parVal(i)
                End If
            Next

            If IsDate(parDate) Then
                Try
                    ' Each case rebuilds the ROC year as the Gregorian year minus 1911, padded by
                    ' "0##" to at least three digits: 2015 gives "104" and 2010 gives "099". Month
                    ' and day are always two digits. For 2015/4/7, Slash gives "104/04/07",
                    ' Chinese gives "104年04月07日" and None gives "1040407".
                    Select Case parSplitSymbol
                        Case DateSplitSymbol.Chinese
                            xReturnValue = Format(CDbl(Format(CDate(parDate), "yyyy")) - 1911, "0##") & "年" & Format(CDate(parDate), "MM") & "月" & Format(CDate(parDate), "dd") & "日"
                        Case DateSplitSymbol.Dash
                            xReturnValue = Format(CDbl(Format(CDate(parDate), "yyyy")) - 1911, "0##") & "-" & Format(CDate(parDate), "MM") & "-" & Format(CDate(parDate), "dd")
                        Case DateSplitSymbol.Period
                            xReturnValue = Format(CDbl(Format(CDate(parDate), "yyyy")) - 1911, "0##") & "." & Format(CDate(parDate), "MM") & "." & Format(CDate(parDate), "dd")
                        Case DateSplitSymbol.Slash
                            xReturnValue = Format(CDbl(Format(CDate(parDate), "yyyy")) - 1911, "0##") & "/" & Format(CDate(parDate), "MM") & "/" & Format(CDate(parDate), "dd")
                        Case DateSplitSymbol.None
                            xReturnValue = Format(CDbl(Format(CDate(parDate), "yyyy")) - 1911, "0##") & Format(CDate(parDate), "MM") & Format(CDate(parDate), "dd")
                    End Select
                Catch ex As Exception
                    Return ""
                End Try
            Else
                xReturnValue = ""
            End If
        End If
        Return xReturnValue
    End Function

    ''' <summary>將西元年日期轉成中華民國年日期</summary>
    ''' <param name="parDate">西元年日期</param>
    <System.Runtime.CompilerServices.Extension()> _
    Public Function ToMyChineseDate(ByVal parDate As DateTime, ByVal parSplitSymbol As DateSplitSymbol) As String
        Dim xReturnValue As String = ""
        ' A DateTime always passes IsDate. It is written as yyyy-MM-dd, so the string overload
        ' reads the year first under any culture.
        If IsDate(parDate) Then
            xReturnValue = ToMyChineseDate(Format(parDate, "yyyy-MM-dd"), parSplitSymbol)
        Else
            xReturnValue = ""
        End If
        Return xReturnValue
    End Function

    ''' <summary>將西元年日期轉成中華民國年日期</summary>
    ''' <param name="parDate">西元年日期</param>
    <System.Runtime.CompilerServices.Extension()> _
    Public Function ToMyChineseDate(ByVal parDate As DateTime) As String
        ' Defaults to slashes, so 7 April 2015 becomes "104/04/07".
        Dim xReturnValue As String = ""
        If IsDate(parDate) Then
            xReturnValue = ToMyChineseDate(Format(parDate, "yyyy-MM-dd"), DateSplitSymbol.Slash)
        Else
            xReturnValue = ""
        End If
        Return xReturnValue
    End Function

    ''' <summary>
    ''' The raw text must pass IsDate before any separator rewriting or ROC-year shift. Text that
    ''' only becomes a date after that rewriting therefore returns "" here. Accepted text is
    ''' formatted with slashes.
    ''' </summary>
    <System.Runtime.CompilerServices.Extension()> _
    Public Function ToMyChineseDate(ByVal parDate As String) As String
        Dim xReturnValue As String = ""
        If IsDate(parDate) Then
            xReturnValue = ToMyChineseDate(parDate, DateSplitSymbol.Slash)
        Else
            xReturnValue = ""
        End If
        Return xReturnValue
    End Function

    ''' <summary>
    ''' Works like the string ToMyChineseDate, but strips "中華民國" and keeps what follows the first
    ''' space as a time. The time is written with separators chosen by parSplitSymbol. Example:
    ''' "104年4月7日 13:05" with Dash becomes "104-04-07 13-05-00".
    ''' </summary>
    <System.Runtime.CompilerServices.Extension()> _
    Public Function ToMyChineseDateTime(ByVal parDate As String, ByVal parSplitSymbol As DateSplitSymbol) As String
        Dim xReturnValue As String = ""
        If parDate <> Nothing Then
            parDate = parDate.Replace("-", "/").Replace(".", "/").Replace("年", "/").Replace("月", "/").Replace("日", "/").Replace("中華民國", "")
            ' Only the first space-separated token is read as the date. The later tokens are
            ' joined back with single spaces and carried as the time text.
            Dim xSplit() As String = parDate.Split(" ")
            Dim xVals() As String = xSplit(0).Split("/")

            ' As in ToMyChineseDate, an ROC year below 1911 is shifted to Gregorian so IsDate and
            ' CDate can read it.
            If IsNumeric(xVals(0)) AndAlso xVals(0) < 1911 Then
                xVals(0) = xVals(0) + 1911
            End If
            parDate = ""
            For i As Integer = 0 To UBound(xVals)
                If xVals(i) <> "" Then
                    If parDate <> Nothing Then parDate &= "/"
                    parDate &= xVals(i)
                End If
            Next

            Dim xTime As String = ""
            For i As Integer = 1 To xSplit.Length - 1
                xTime &= " " & xSplit(i)
            Next
            parDate &= xTime

            If IsDate(parDate) Then
                ' Passing the text through CDate gives one fixed shape, date then time. The split
                ' below therefore yields a date field for the year arithmetic and a time field for
                ' the styled time.
                parDate = Format(CDate(parDate), "yyyy/MM/dd HH:mm:ss")
                xSplit = parDate.Split(" ")
                parDate = xSplit(0)

                Try
                    Select Case parSplitSymbol
                        Case DateSplitSymbol.Chinese
                            xReturnValue = Format(CDbl(Format(CDate(parDate), "yyyy")) - 1911, "0##") & "年" & Format(CDate(parDate), "MM") & "月" & Format(CDate(parDate), "dd") & "日"
                        Case DateSplitSymbol.Dash
                            xReturnValue = Format(CDbl(Format(CDate(parDate), "yyyy")) - 1911, "0##") & "-" & Format(CDate(parDate), "MM") & "-" & Format(CDate(parDate), "dd")
                        Case DateSplitSymbol.Period
                            xReturnValue = Format(CDbl(Format(CDate(parDate), "yyyy")) - 1911, "0##") & "." & Format(CDate(parDate), "MM") & "." & Format(CDate(parDate), "dd")
                        Case DateSplitSymbol.Slash
                            xReturnValue = Format(CDbl(Format(CDate(parDate), "yyyy")) - 1911, "0##") & "/" & Format(CDate(parDate), "MM") & "/" & Format(CDate(parDate), "dd")
                        Case DateSplitSymbol.None
                            xReturnValue = Format(CDbl(Format(CDate(parDate), "yyyy")) - 1911, "0##") & Format(CDate(parDate), "MM") & Format(CDate(parDate), "dd")
                    End Select

                    xTime = ""
                    If xSplit.Length > 1 Then
                        ' Hours are 24-hour in every style. Chinese puts 時, 分 and 秒 after the
                        ' hour, minute and second.
                        Select Case parSplitSymbol
                            Case DateSplitSymbol.Chinese
                                xTime = Format(CDate(xSplit(1)), "HH時mm分ss秒")
                            Case DateSplitSymbol.Dash
                                xTime = Format(CDate(xSplit(1)), "HH-mm-ss")
                            Case DateSplitSymbol.Period
                                xTime = Format(CDate(xSplit(1)), "HH.mm.ss")
                            Case DateSplitSymbol.Slash
                                xTime = Format(CDate(xSplit(1)), "HH:mm:ss")
                            Case DateSplitSymbol.None
                                xTime = Format(CDate(xSplit(1)), "HHmmss")
                        End Select
                    End If
                    ' The time, 00:00:00 when none was given, is appended after a single space.
                    xReturnValue &= " " & xTime
                Catch ex As Exception
                    Return ""
                End Try
            Else
                xReturnValue = ""
            End If
        End If
        Return xReturnValue
    End Function

#Region "輸出西元年yyyy/MM/dd的日期格式"

    ''' <summary>將中華民國年日期轉成西元年日期</summary>
    ''' <param name="parDate">中華民國年日期</param>
    ''' <param name="parSplitSymbol">分隔符號</param>
    ''' <returns>1040407 -> 2015/04/07 ; 991225 -> 2010/12/25</returns>
    <System.Runtime.CompilerServices.Extension()> _
    Public Function ToMyWesternDate(ByVal parDate As String, ByVal parSplitSymbol As DateSplitSymbol) As String
        ' xReturnValue holds the normalised text, and xYear holds the result. xYear stays ""
        ' unless a branch fills it.
        Dim xReturnValue As String = ""
        Dim xYear As String = ""
        If Not String.IsNullOrEmpty(parDate) Then
            xReturnValue = Replace(parDate, ".", "/").Replace("-", "/").Replace("年", "/").Replace("月", "/").Replace("日", "/")
            If xReturnValue = "" Then Return ""
            ' Everything after the first space is discarded, so a time is ignored. Any exception
            ' returns "", for example the index error from fewer than three slash fields such as
            ' "104/4".
            xReturnValue = xReturnValue.Split(" ")(0)
            Try
                ' IndexOf > 0 needs a slash after at least one leading character. Text that starts
                ' with a slash goes to the compact branch.
                If xReturnValue.IndexOf("/") > 0 Then
                    Dim xVals() As String = xReturnValue.Split("/")

                    ' A first field above 1000 is taken as a Gregorian year and reduced to ROC, so
                    ' both kinds share the +1911 below. "2015-4-7" becomes 104 and then
                    ' "2015/04/07", and the ROC input "104.4.7" gives the same result.
                    If Val(xVals(0)) > 1000 Then
                        xVals(0) = Val(xVals(0)) - 1911
                    End If

                    ' A non-numeric first field, such as letters, gives "". Month and day are
                    ' padded by Right("0" & x, 2), so "4" becomes "04".
                    If IsNumeric(xVals(0)) Then
                        Select Case parSplitSymbol
                            Case DateSplitSymbol.Chinese
                                xYear = xVals(0) + 1911 & "年" & Right("0" & xVals(1), 2) & "月" & Right("0" & xVals(2), 2) & "日"
                            Case DateSplitSymbol.Dash
                                xYear = xVals(0) + 1911 & "-" & Right("0" & xVals(1), 2) & "-" & Right("0" & xVals(2), 2)
                            Case DateSplitSymbol.Period
                                xYear = xVals(0) + 1911 & "." & Right("0" & xVals(1), 2) & "." & Right("0" & xVals(2), 2)
                            Case DateSplitSymbol.Slash
                                xYear = xVals(0) + 1911 & "/" & Right("0" & xVals(1), 2) & "/" & Right("0" & xVals(2), 2)
                            Case DateSplitSymbol.None
                                xYear = xVals(0) + 1911 & Right("0" & xVals(1), 2) & Right("0" & xVals(2), 2)
                        End Select
                    Else
                        xYear = ""
                    End If
                Else
                    ' Compact form: 6 characters are read as YYMMDD (991225 gives 2010/12/25)
                    ' and 7 as YYYMMDD (1040407 gives 2015/04/07). Other lengths return "".
                    If xReturnValue.Length = 6 Then
                        Dim strYear As String = Left(xReturnValue, 2)
                        Dim strMonth As String = Mid(xReturnValue, 3, 2)
                        Dim strDay As String = Right(xReturnValue, 2)
                        xYear = (Val(strYear) + 1911) & "/" & strMonth & "/" & strDay
                    ElseIf xReturnValue.Length = 7 Then
                        Dim strYear As String = Left(xReturnValue, 3)
                        Dim strMonth As String = Mid(xReturnValue, 4, 2)
                        Dim strDay As String = Right(xReturnValue, 2)
                        xYear = (Val(strYear) + 1911) & "/" & strMonth & "/" & strDay
                    End If
                    If xYear <> "" Then
                        ' Impossible dates such as month 13 return "" here; a real date is
                        ' written again with parSplitSymbol.
                        If IsDate(xYear) = False Then xYear = "" Else xYear = ToMyWesternDate(xYear, parSplitSymbol)
                    End If
                End If
            Catch ex As Exception
                Return ""
            End Try
        Else
            xYear = ""
        End If
        Return xYear
    End Function

    ''' <summary>將中華民國年日期轉成西元年日期</summary>
    ''' <param name="parDate">中華民國年日期</param>
    ''' <param name="parSplitSymbol">分隔符號</param>
    <System.Runtime.CompilerServices.Extension()> _
    Public Function ToMyWesternDate(ByVal parDate As DateTime, ByVal parSplitSymbol As DateSplitSymbol) As String
        Dim xReturnValue As String = ""
        If IsDate(parDate) Then
            ' Written as yyyy-MM-dd under any culture, the >1000 rule keeps that year and only
            ' the separators change.
            xReturnValue = ToMyWesternDate(Format(parDate, "yyyy-MM-dd"), parSplitSymbol)
        Else
            xReturnValue = ""
        End If
        Return xReturnValue
    End Function

    ''' <summary>將中華民國年日期轉成西元年日期</summary>
    ''' <param name="parDate">中華民國年日期</param>
    <System.Runtime.CompilerServices.Extension()> _
    Public Function ToMyWesternDate(ByVal parDate As DateTime) As String
        ' Same as the two-argument DateTime overload with slashes, so 7 April 2015 gives
        ' "2015/04/07".
        Dim xReturnValue As String = ""
        If IsDate(parDate) Then
            xReturnValue = ToMyWesternDate(Format(parDate, "yyyy-MM-dd"), DateSplitSymbol.Slash)
        Else
            xReturnValue = ""
        End If
        Return xReturnValue
    End Function

    ''' <summary>中華民國年日期轉換成西元年日期</summary>
    ''' <param name="parDate">中華民國年日期</param>
    ''' <returns>990325 -> 2010/03/25</returns>
    ''' <remarks>990325 -> 2010/03/25</remarks>
    <System.Runtime.CompilerServices.Extension()> _
    Public Function ToMyWesternDate(ByVal parDate As String) As String
        ' Slash is also the default separator for string input.
        Return ToMyWesternDate(parDate, DateSplitSymbol.Slash)
    End Function

    ''' <summary>中華民國年日期轉換成西元年日期</summary>
    ''' <param name="parDate">中華民國年日期</param>
    ''' <param name="parSplitSymbol">分隔符號</param>
    ''' <returns>990325 -> 2010/03/25 20:30:40</returns>
    <System.Runtime.CompilerServices.Extension()> _
    Public Function ToMyWesternDateTime(ByVal parDate As String, ByVal parSplitSymbol As DateSplitSymbol) As String
        ' Unlike ToMyWesternDate, this keeps the time and always appends it as HH:mm:ss with
        ' colons, whatever parSplitSymbol is. A date given without a time gets 00:00:00, because
        ' CDate of a bare date is midnight.
        Dim xReturnValue As String = ""
        Dim xDate As String = ""
        Dim xTime As String = ""
        Dim xYear As String = ""
        ' Null or empty input returns "". 日 is dropped, so "104年4月7日 10:00" reads as "104/4/7 10:00".
        If Not String.IsNullOrEmpty(parDate) Then
            xReturnValue = Replace(parDate, ".", "/").Replace("-", "/").Replace("年", "/").Replace("月", "/").Replace("日", "")
            If xReturnValue = "" Then
                Return ""
            End If
            Try
                If xReturnValue.IndexOf("/") > 0 Then
                    Dim xVals() As String = xReturnValue.Split("/")

                    ' For a Gregorian year, CDate receives the original parDate, not the
                    ' normalised text. The date and time must therefore parse as first written, or
                    ' the Catch returns "".
                    If Val(xVals(0)) > 1000 Then
                        xTime = Format(CDate(parDate), "HH:mm:ss")
                        xDate = Format(CDate(parDate), "yyyy/MM/dd")
                    Else
                        ' For an ROC year, the first field gets 1911 added and the other fields
                        ' are joined back unchanged. The last field still carries the time, so
                        ' "104/4/7 10:00" becomes "2015/4/7 10:00", then date "2015/04/07" and
                        ' time "10:00:00".
                        xDate = Val(xVals(0)) + 1911
                        For i As Integer = 1 To UBound(xVals)
                            xDate &= "/" & xVals(i)
                        Next
                        xTime = Format(CDate(xDate), "HH:mm:ss")
                        xDate = Format(CDate(xDate), "yyyy/MM/dd")
                    End If

                    ' xDate is Gregorian: its year is reduced to ROC, so the +1911 below gives it
                    ' back.
                    xVals = xDate.Split("/")
                    xVals(0) = Val(xVals(0)) - 1911
                    If IsNumeric(xVals(0)) Then
                        ' Example: "104/4/7 10:00" with Chinese gives "2015年04月07日 10:00:00", and
                        ' with None gives "20150407 10:00:00".
                        Select Case parSplitSymbol
                            Case DateSplitSymbol.Chinese
                                xYear = xVals(0) + 1911 & "年" & Right("0" & xVals(1), 2) & "月" & Right("0" & xVals(2), 2) & "日"
                            Case DateSplitSymbol.Dash
                                xYear = xVals(0) + 1911 & "-" & Right("0" & xVals(1), 2) & "-" & Right("0" & xVals(2), 2)
                            Case DateSplitSymbol.Period
                                xYear = xVals(0) + 1911 & "." & Right("0" & xVals(1), 2) & "." & Right("0" & xVals(2), 2)
                            Case DateSplitSymbol.Slash
                                xYear = xVals(0) + 1911 & "/" & Right("0" & xVals(1), 2) & "/" & Right("0" & xVals(2), 2)
                            Case DateSplitSymbol.None
                                xYear = xVals(0) + 1911 & Right("0" & xVals(1), 2) & Right("0" & xVals(2), 2)
                        End Select
                        xYear &= " " & xTime
                    Else
                        xYear = ""
                    End If
                Else
                    ' The compact branch reads the first space-separated token as YYMMDD or
                    ' YYYMMDD, the same way ToMyWesternDate does.
                    Dim xDateSplit() As String = xReturnValue.Split(" ")
                    ' For "1040407 20:30:40", the 7-character token gives "2015/04/07". If that is
                    ' a real date, the rest of the original text after the token is appended,
                    ' giving "2015/04/07 20:30:40". This is run through the slash branch by
                    ' recursion, so the separator and time are added there.
                    If xDateSplit(0).Length = 6 Then
                        Dim strYear As String = Left(xReturnValue, 2)
                        Dim strMonth As String = Mid(xReturnValue, 3, 2)
                        Dim strDay As String = Right(xDateSplit(0), 2)
                        xYear = (Val(strYear) + 1911) & "/" & strMonth & "/" & strDay
                    ElseIf xDateSplit(0).Length = 7 Then
                        Dim strYear As String = Left(xReturnValue, 3)
                        Dim strMonth As String = Mid(xReturnValue, 4, 2)
                        Dim strDay As String = Right(xDateSplit(0), 2)
                        xYear = (Val(strYear) + 1911) & "/" & strMonth & "/" & strDay
                    End If
                    ' A real date is written again with parSplitSymbol, and with the time given.
                    If xYear <> "" AndAlso IsDate(xYear) Then xYear = ToMyWesternDateTime(xYear & Mid(parDate, xDateSplit(0).Length + 1), parSplitSymbol) Else xYear = ""
                End If
            Catch ex As Exception
                Return ""
            End Try
        Else
            xYear = ""
        End If
        Return xYear
    End Function

#End Region

End Module
#End Region

#Region "整數-Integer"

''' <summary>
''' Holds string filters that keep only digits and, when asked, the period, minus sign or comma. The
''' class [0-9] matches only the ASCII digits, so full-width digits are removed as well.
''' </summary>
Public Module ExtenInteger

    ''' <summary>
    ''' Keeps ASCII 0-9 only, so "NT$-1,234.50" becomes "123450". A Nothing value makes
    ''' Regex.Replace throw ArgumentNullException.
    ''' </summary>
    <System.Runtime.CompilerServices.Extension()> _
    Function RemoveNonNumericCharacters(value As String) As String
        Return Regex.Replace(value, "[^0-9]", "")
    End Function

    ''' <summary>
    ''' The result is declared Object, but both paths return the String produced by Regex.Replace.
    ''' Callers that need a String must convert it.
    ''' </summary>
    <System.Runtime.CompilerServices.Extension()> _
    Function RemoveNonNumericCharacters(value As String, allowPeriod As Boolean) As Object
        If Not allowPeriod Then Return RemoveNonNumericCharacters(value)
        ' Keeps digits, "." and "-". Example: "NT$-1,234.50" becomes "-1234.50".
        Return Regex.Replace(value, "[^0-9.-]", "")
    End Function

    <System.Runtime.CompilerServices.Extension()> _
    Function RemoveNonNumericCharacters(value As String, allowPeriod As Boolean, allowComma As Boolean) As Object
        ' Only the period-without-comma case keeps "-", because it delegates to the two-argument
        ' overload. The other three cases drop it, and with neither flag set only digits remain.
        If allowComma And allowPeriod Then
            ' Keeps digits, "." and "," but drops "-", so "NT$-1,234.50" becomes "1,234.50".
            Return Regex.Replace(value, "[^0-9.,]", "")
        ElseIf allowPeriod And (Not allowComma) Then
            Return RemoveNonNumericCharacters(value, True)
        ElseIf allowComma And (Not allowPeriod) Then
            ' Keeps digits and ",", so "NT$-1,234.50" becomes "1,23450".
            Return Regex.Replace(value, "[^0-9,]", "")
        Else
            Return RemoveNonNumericCharacters(value)
        End If

    End Function

End Module

#End Region
