Imports System.Runtime.CompilerServices
Imports System.Text.RegularExpressions

Public Module ExtenString

    ''' <summary>
    ''' MyToString 
    ''' 說明:檢查 Object 是否為 Nothing 與 EmptyString。  避免直接寫ToString 時 出現 Object Not Referenced 情況
    ''' </summary>
    ''' <param name="parObj">要轉換的東西</param>
    <Extension()> _
    Public Function ToMyString(parObj As Object) As String
        ' Only Nothing is guarded; an empty string gives "" through its own ToString.
        If parObj IsNot Nothing Then
            Return parObj.ToString()
        Else
            Return ""
        End If
    End Function

    ''' <summary>
    ''' MyToString
    ''' 說明:檢查 字首 是否為 Nothing 與 EmptyString。  避免直接寫ToString 時 出現 Object Not Referenced 情況
    ''' </summary>
    ''' <param name="parSring">值</param>
    <Extension()> _
    Public Function ToMyString(parSring As String) As String
        If (parSring <> Nothing) Then
            Return parSring
        Else
            Return ""
        End If
    End Function

    ''' <summary>
    ''' 說明:從左統計
    ''' </summary>
    ''' <param name="s">字串</param>
    ''' <param name="count">要抓幾個數</param>
    ''' <remarks>原寫法Mid(parStr,1,x) '舊
    ''' </remarks>
    <Extension()> _
    Public Function ToMyLeft(ByVal s As String, ByVal count As Integer) As String
        ' Substring throws when count is negative or longer than s, unlike Left, which clamps.
        Return s.Substring(0, count)
    End Function

    ''' <summary>
    ''' 說明:從右統計
    ''' </summary>
    ''' <param name="s">字串</param>
    ''' <param name="count">要抓幾個數</param>
    ''' <remarks>ex.原寫法Right(parStr,x) '舊</remarks>
    <Extension()> _
    Public Function ToMyRight(ByVal s As String, ByVal count As Integer) As String
        ' For example, "abcde".ToMyRight(2) starts at index 3 and gives "de". A count above the
        ' length throws.
        Return s.Substring(s.Length - count, count)
    End Function


    ''' <summary>
    ''' 說明:從中間的位置取出字串
    ''' </summary>
    ''' <param name="s">字串</param>
    ''' <param name="index">起始位置</param>
    ''' <param name="count">抓幾個數</param>
    <Extension()> _
    Public Function ToMyMid(ByVal s As String, ByVal index As Integer, ByVal count As Integer) As String
        ' index is zero-based, unlike Mid, which counts from 1.
        Return s.Substring(index, count)
    End Function


    ''' <summary>
    ''' 說明:將字串首寫轉大寫。
    ''' </summary>
    <Extension()> _
    Public Function ToMyFirstCharToUpper(ByVal str As String) As String
        If String.IsNullOrEmpty(str) Then
            Return str
        End If

        Dim buf As Text.StringBuilder = New Text.StringBuilder(str)
        ' Only the first character changes, using the current culture. For example, "hello World"
        ' gives "Hello World".
        buf(0) = buf(0).ToString.ToUpper
        Return buf.ToString
    End Function

    ''' <summary>
    ''' 說明:縮排字串
    ''' </summary>
    ''' <param name="str">要對齊的字串。 </param>
    ''' <param name="length">縮排字元的個數。 如果 length 為正數，則在左邊填充而返回右對齊的結果；如果 length 為負數，則在右邊填充，而返回左對齊結果。 如果 length 為 0，則返回 str 本身。
    ''' </param>
    ''' <param name="indentationCharacter">縮排出的字元。</param>
    ''' <remarks>
    ''' 也可應用在5標準長度填充的問題。
    ''' </remarks>
    <Extension()> _
    Public Function ToMyIndent(ByVal str As String, ByVal length As Integer, Optional indentationCharacter As String = " ") As String
        ' length counts pad characters, not the target width. "ab".ToMyIndent(3, "0") gives
        ' "000ab" and -3 gives "ab000". Empty input stays empty.
        If ((String.IsNullOrEmpty(str) OrElse length = 0)) Then
            Return str
        End If

        Dim str_builder As New Text.StringBuilder
        If length < 0 Then
            str_builder.Append(str)
        End If
        For i As Integer = 1 To Math.Abs(length)
            ' A multi-character indentationCharacter is repeated whole, so each pass adds its full
            ' length.
            str_builder.Append(indentationCharacter)
        Next
        If length > 0 Then
            str_builder.Append(str)
        End If

        Return str_builder.ToString()
    End Function

    ''' <summary>
    ''' 說明:在起始位置加入字串如果已有則不增加
    ''' </summary>
    ''' <param name="buf">檢查字首有沒有已在相同的字了</param>
    ''' <param name="value">要插入的字</param>
    ''' <remarks>如果已有字首在，繼續增加會使字的內容怪怪的，所以才需要這工具。</remarks>
    <Extension()> _
    Public Function ToMyAddLeftIfDoesntExist(ByVal buf As String, ByVal value As String) As String
        ' The length test runs first so that ToMyLeft never gets a count longer than buf. For
        ' example, "$5" with "$" is returned unchanged.
        If (buf.Length >= value.Length) AndAlso ToMyLeft(buf, value.Length) = value Then
            Return buf
        End If
        Return value & buf
    End Function

    ''' <summary>
    ''' 說明:在尾部加入字串如果已有存在則不增加
    ''' </summary>
    <Extension()> _
    Public Function ToMyAddRightIfDoesntExist(ByVal buf As String, ByVal value As String) As String
        If (buf.Length >= value.Length) AndAlso ToMyRight(buf, value.Length) = value Then
            Return buf
        End If
        Return buf & value
    End Function


    ''' <summary>
    ''' 說明:檢查字串是否為email格式
    ''' </summary>
    <Extension()> _
    Public Function ToMyIsEmail(text As String) As Boolean
        Dim pattern As String = "\S+@\S+\.\S+"
        Dim r As New Regex(pattern, RegexOptions.Compiled)
        If r.IsMatch(text) Then
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' 說明:讀檔案
    ''' </summary>
    <Extension()> _
    Public Function ToMyLoadFromFile(ByRef Expression As String, ByVal Filename As String) As Exception
        ' Errors are returned instead of thrown. Nothing means success, and the text is left in the
        ' caller's Expression.
        Try
            ' Encoding.Default is the machine's ANSI code page, the same one ToMySaveToFile writes
            ' with.
            Dim sR As New IO.StreamReader(Filename, System.Text.Encoding.Default)
            Expression = sR.ReadToEnd()
            sR.Close()
            Return Nothing
        Catch ex As Exception
            Return ex
        End Try
    End Function

    ''' <summary>
    ''' 說明:存檔案
    ''' </summary>
    <Extension()> _
    Public Function ToMySaveToFile(ByVal Expression As String, ByVal Filename As String) As Exception
        Try
            ' False overwrites any existing file rather than appending to it.
            Dim sW As New IO.StreamWriter(Filename, False, System.Text.Encoding.Default)
            sW.Write(Expression)
            sW.Flush()
            sW.Close()
            Return Nothing
        Catch ex As Exception
            Return ex
        End Try
    End Function

    ''' <summary>
    ''' 說明:抓取內容
    ''' </summary>
    ''' <code>
    ''' "CC22D11AC1AA9D55752C7A36C9A1EE02".ToMyExtract("11","C7")
    ''' </code>
    <Extension()> _
    Public Function ToMyExtract(ByVal value As String, strStart As String, strEnd As String) As String
        If Not String.IsNullOrEmpty(value) Then
            Dim intBegPos As Integer = value.IndexOf(strStart)
            Dim intEndPos As Integer = value.IndexOf(strEnd, intBegPos)
            ' The end is searched from strStart on. The result keeps strStart and drops strEnd,
            ' so "[ab]" with "[" and "]" gives "[ab". A missing marker throws.
            Return value.Substring(intBegPos, intEndPos - intBegPos)
        Else
            Return value
        End If
    End Function


    ''' <summary>
    ''' 說明:移除空白或是在Web上運行的瀏覽器無法辨認的字元。
    ''' </summary>
    <Extension()> _
    Public Function ToMyTrim(parVal As String)
        Dim Characters() As Char = {" ", vbBack, vbCr, vbCrLf, vbFormFeed, vbLf, vbNewLine, vbNullChar, vbNullString, vbTab, vbVerticalTab}
        ' Only spaces and the listed control characters are trimmed, and only at the ends.
        Return parVal.Trim(Characters)
    End Function


End Module
