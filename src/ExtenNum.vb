Imports System.Runtime.CompilerServices
Imports System.Text.RegularExpressions

''' <summary>
''' 數字相關
''' </summary>
Public Module ExtenNum


    ''' <summary>
    ''' 說明:抓出字串數字(數字、正數負數、可以小數點)。
    ''' 例如:T123456.02300kdsf-123 抓出結果 為 123456.02300-123。(避免資料庫回傳這種資訊時 可能不只是數字 而是像範例一有雜亂的資料。)
    ''' </summary>
    <Extension()> _
    Public Function ToMyNumberNonFormat(parVal As String) As String
        If String.IsNullOrEmpty(parVal) Then Return ""
        ' Digits, minus signs and dots are kept wherever they occur, so "T12.5kg-3" gives
        ' "12.5-3", which is not one number.
        Return System.Text.RegularExpressions.Regex.Replace(parVal, "[^-0-9.]", "")
    End Function

    ''' <summary>
    ''' 說明:數字有小數位數存在則不改變，如果只是整數則去除小數點以下的零。
    ''' Ex. 12.1234567800 to 12.12345678
    ''' Ex. 12.00000000 to 12
    ''' </summary>
    ''' <param name="parVal">需要處理的數字</param>
    ''' <remarks>
    ''' 如果只是整數則去除小數點以下的零。
    ''' </remarks>
    <Extension()> _
    Public Function ToMyNumberFormat(parVal As Double) As String
        If String.IsNullOrEmpty(parVal) Then Return "" '主要用來檢查 省得都要自己寫

        ' Rounds to at most nine decimals and adds group separators. For example, 1234.5 gives
        ' "1,234.5" and 12.0 gives "12".
        Dim strNowVal As String = Format(Val(parVal), "#,0.#########")
        Dim arrNowVal() As String = strNowVal.Split(".")
        ' AndAlso stops before arrNowVal(1) is read when there is no dot, as for whole numbers.
        If UBound(arrNowVal) > 0 AndAlso Val(arrNowVal(1)) > 0 Then ' Shotrcuit evaluation
            Return strNowVal
        Else
            Return arrNowVal(0)
        End If
    End Function

    ''' <summary>
    ''' 說明:數字有小數位數存在則不改變，如果只是整數則去除小數點以下的零。
    ''' Ex. 12.1234567800 to 12.12345678
    ''' Ex. 12.00000000 to 12
    ''' </summary>
    ''' <param name="parVal">需要處理的數字</param>
    ''' <remarks>
    ''' 如果只是整數則去除小數點以下的零。
    ''' </remarks>
    <Extension()> _
    Public Function ToMyNumberFormat(parVal As Integer) As String
        If String.IsNullOrEmpty(parVal) Then Return "" '主要用來檢查 省得都要自己寫

        ' An Integer has no fraction, so only separators are added. For example, 1234567 gives
        ' "1,234,567".
        Dim strNowVal As String = Format(Val(parVal), "#,0.#########")
        Dim arrNowVal() As String = strNowVal.Split(".")
        If UBound(arrNowVal) > 0 AndAlso Val(arrNowVal(1)) > 0 Then ' Shotrcuit evaluation
            Return strNowVal
        Else
            Return arrNowVal(0)
        End If
    End Function

    ''' <summary>
    ''' 說明:數字有小數位數存在則不改變，如果只是整數則去除小數點以下的零，最後回傳String
    ''' Ex. 12.1234567800 to 12.12345678
    ''' Ex. 12.00000000 to 12
    ''' </summary>
    ''' <param name="parVal">需要處理的數字</param>
    ''' <remarks>
    ''' 如果只是整數則去除小數點以下的零。
    ''' </remarks>
    <Extension()> _
    Public Function ToMyNumberFormat(parVal As String) As String
        If String.IsNullOrEmpty(parVal) Then Return "" '主要用來檢查 省得都要自己寫

        ' Val reads only the leading number and ignores the rest. So "12abc" gives "12", and text
        ' with no leading number gives "0".
        Dim strNowVal As String = Format(Val(parVal), "#,0.#########")
        Dim arrNowVal() As String = strNowVal.Split(".")
        If UBound(arrNowVal) > 0 AndAlso Val(arrNowVal(1)) > 0 Then ' Shotrcuit evaluation
            Return strNowVal
        Else
            Return arrNowVal(0)
        End If
    End Function


    ''' <summary>
    ''' 說明:阿拉伯數字轉數字中文。
    ''' </summary>
    <Extension()> _
    Public Function ToMyChineseNum(parNum As Integer) As String
        If String.IsNullOrEmpty(parNum) Then Return "" '主要用來檢查 省得都要自己寫

        Return MyTools.NumTool.WNumToCNum(parNum)
    End Function

    ''' <summary>
    ''' 說明:數字轉新台幣中文"拾貳元" ex. 12.12345678 轉成 '拾貳元(捨棄小數點)
    ''' </summary>
    ''' <param name="parNum">轉換的數字</param>
    <Extension()> _
    Public Function ToMyChineseCharactersNum(parNum As Double) As String
        If String.IsNullOrEmpty(parNum) Then Return "" '主要用來檢查 省得都要自己寫
        Return MyTools.NumTool.WNumToChtNum(parNum)
    End Function


    ''' <summary>
    ''' 說明:String轉成Double
    ''' </summary>
    ''' <param name="parNum">要轉換的數字，String可以帶有英文逗號分隔號</param>
    <Extension()> _
    Public Function ToMyDouble(parNum As String) As Double
        If String.IsNullOrEmpty(parNum) Then Return 0 '主要用來檢查 省得都要自己寫

        Dim dblDefault As Double = 0
        parNum = parNum.RemoveNonNumericCharacters(True)
        ' TryParse leaves 0 on failure, so text that cannot be parsed returns 0 instead of
        ' throwing.
        Double.TryParse(parNum, dblDefault)
        Return dblDefault
    End Function

    ''' <summary>
    ''' 說明:String轉成Integer
    ''' </summary>
    ''' <param name="parNum">要轉換的數字，String可以帶有英文逗號分隔號</param>
    <Extension()> _
    Public Function ToMyInteger(parNum As String) As Integer
        If String.IsNullOrEmpty(parNum) Then Return 0 '主要用來檢查 省得都要自己寫

        Dim intDefault As Integer = 0
        parNum = parNum.RemoveNonNumericCharacters(True)
        Integer.TryParse(parNum, intDefault)
        Return intDefault
    End Function

    ''' <summary>
    ''' Object轉成Integer
    ''' </summary>
    ''' <param name="parNum">要轉換的數字，String可以帶有英文逗號分隔號</param>
    <Extension()> _
    Public Function ToMyInteger(parNum As Object) As Integer
        If parNum Is Nothing Then Return 0
        If String.IsNullOrEmpty(parNum.ToString) Then Return 0 '主要用來檢查 省得都要自己寫

        Dim intDefault As Integer = 0
        parNum = parNum.ToString.RemoveNonNumericCharacters(True)
        Integer.TryParse(parNum, intDefault)
        Return intDefault
    End Function

    ''' <summary>
    ''' Object轉成Decimal(會去小數點位數使用四捨五入)。
    ''' </summary>
    ''' <param name="parNum">要轉換的數字</param>
    <Extension()> _
    Public Function ToMyDecimal(parNum As Object) As Decimal
        If parNum Is Nothing Then Return Decimal.Zero
        If String.IsNullOrEmpty(parNum.ToString) Then Return 0 '主要用來檢查 省得都要自己寫

        Dim decDefault As Decimal = 0
        parNum = parNum.ToString.RemoveNonNumericCharacters(True)
        ' The fraction is rounded half away from zero: 2.5 gives 3 and -2.5 gives -3.
        Decimal.TryParse(parNum, decDefault) '四捨五入
        Return Math.Round(decDefault, MidpointRounding.AwayFromZero)
    End Function

    ''' <summary>
    ''' String轉成Decimal(會去小數點位數使用四捨五入)。
    ''' </summary>
    <Extension()> _
    Public Function ToMyDecimal(parNum As String) As Decimal
        If parNum Is Nothing Then Return Decimal.Zero
        If String.IsNullOrEmpty(parNum) Then Return 0 '主要用來檢查 省得都要自己寫

        Dim decDefault As Decimal = 0
        parNum = parNum.RemoveNonNumericCharacters(True)
        ' As in the Object overload, the fraction is rounded half away from zero.
        Decimal.TryParse(parNum, decDefault) '四捨五入
        Return Math.Round(decDefault, MidpointRounding.AwayFromZero)
    End Function


    ''' <summary>
    ''' 說明:檢查String是否為數字
    ''' </summary>
    ''' <param name="parNum">字串數字</param>
    <Extension()> _
    Public Function IsMyInteger(parNum As String) As Boolean

        If String.IsNullOrEmpty(parNum) Then Return False

        ' Only an optional leading minus followed by ASCII digits passes. Length is not limited,
        ' so digit runs beyond the Integer range still match.
        Dim r As Regex = New Regex("^-[0-9]+$|^[0-9]+$")
        Return r.Match(parNum).Success
    End Function



End Module
