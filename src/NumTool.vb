Namespace Global.MyTools

    ''' <summary>
    ''' 數字轉中文數字。每四位一組(萬、億、兆)，中間連續的零只寫一個「零」，結尾的零與全為零的組不寫，
    ''' 開頭的一十只寫「十」。
    ''' </summary>
    Public Class NumTool

        ''' <summary>
        ''' 說明:阿拉伯數字轉數字中文。ex. 105 -> 一百零五 ; 10010 -> 一萬零一十 ; -15 -> 負十五
        ''' </summary>
        ''' <param name="parNum">轉換的數字</param>
        Public Shared Function WNumToCNum(ByVal parNum As Integer) As String
            ' Everyday numerals: parDigits gives 零 to 九 by index, and parUnits gives the tens,
            ' hundreds and thousands units inside a four-digit group.
            Return ToChinese(parNum, "零一二三四五六七八九", "十百千")
        End Function

        ''' <summary>
        ''' 說明:數字轉大寫中文數字(捨棄小數點)。ex. 12.12345678 -> 拾貳 ; 1010 -> 壹仟零壹拾
        ''' </summary>
        ''' <param name="parNum">轉換的數字</param>
        Public Shared Function WNumToChtNum(ByVal parNum As Double) As String
            ' Fix truncates toward zero before the Decimal conversion, so 12.9 gives 拾貳 rather
            ' than 拾參, and -12.9 gives 負拾貳.
            Return ToChinese(Fix(parNum), "零壹貳參肆伍陸柒捌玖", "拾佰仟")
        End Function

        Private Shared Function ToChinese(ByVal parNum As Decimal, ByVal parDigits As String, ByVal parUnits As String) As String
            ' Without this early return, the loop would append nothing for "0" and the result
            ' would be an empty string.
            If parNum = 0 Then Return parDigits(0)

            ' Index 0, 1 and 2 serve the powers 10^4, 10^8 and 10^12, reached through xPos \ 4 -
            ' 1.
            Dim xGroupUnits As String = "萬億兆"
            ' The sign is removed here and put back at the end, so the loop only ever sees digits.
            Dim xNum As String = Math.Abs(parNum).ToString()
            Dim xReturnValue As String = ""
            ' A pending zero: it is set by any 0 digit and written only just before the next
            ' non-zero digit. Runs of zeros therefore give one 零, and trailing zeros give none.
            Dim xZero As Boolean = False
            ' Becomes True once a non-zero digit appears in the current four-digit group. An
            ' all-zero group therefore gets no 萬 or 億.
            Dim xGroup As Boolean = False
            For i As Integer = 0 To xNum.Length - 1
                ' xPos is the power of ten of this digit; xPos Mod 4 is its place in the group.
                Dim xPos As Integer = xNum.Length - 1 - i
                Dim xDigit As Integer = Val(xNum(i))
                If xDigit = 0 Then
                    xZero = True
                Else
                    If xZero Then xReturnValue &= parDigits(0)
                    xZero = False
                    xGroup = True
                    ' xPos Mod 4 = 1 is the tens place of any group, and an empty result means
                    ' this is the first digit written. For 100000, the leading 1 sits at xPos 5,
                    ' so only 十 is written, giving 十萬.
                    If Not (xDigit = 1 AndAlso xPos Mod 4 = 1 AndAlso xReturnValue = "") Then xReturnValue &= parDigits(xDigit)
                    ' For the units place of a group, xPos Mod 4 is 0, so no unit is added. For
                    ' the other places, the index is 0 for 十 up to 2 for 千.
                    If xPos Mod 4 > 0 Then xReturnValue &= parUnits(xPos Mod 4 - 1)
                End If
                ' The group unit is added at the group's units place even when that digit is 0.
                ' For 100000, 萬 is written at xPos 4, whose digit is 0, because the 1 at xPos 5
                ' set xGroup.
                If xPos Mod 4 = 0 AndAlso xPos > 0 AndAlso xGroup Then
                    xReturnValue &= xGroupUnits(xPos \ 4 - 1)
                    xGroup = False
                End If
            Next

            If parNum < 0 Then xReturnValue = "負" & xReturnValue
            Return xReturnValue
        End Function

    End Class

End Namespace
