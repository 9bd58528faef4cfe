Imports Xunit

Public Class ExtenNumTests

    <Fact>
    Public Sub ToMyMoneyChineseCharacters_DropsTheDecimals()
        Assert.Equal("新臺幣 拾貳 元", (12.12345678).ToMyMoneyChineseCharacters())
        ' The fraction is dropped, not rounded, so 12.9 still gives 拾貳.
        Assert.Equal("新臺幣 拾貳 元", (12.9).ToMyMoneyChineseCharacters())
    End Sub

    <Fact>
    Public Sub ToMyNumberNonFormat_KeepsDigitsSignsAndDots()
        ' Only digits, dots and minus signs survive, including a minus in the middle of the text,
        ' so the pieces run together.
        Assert.Equal("123456.02300-123", "T123456.02300kdsf-123".ToMyNumberNonFormat())
        Assert.Equal("123", "T1|2^3kg".ToMyNumberNonFormat())
        Assert.Equal("", "".ToMyNumberNonFormat())
    End Sub

    <Fact>
    Public Sub ToMyNumberFormat_GroupsAndDropsTrailingZeros()
        Assert.Equal("1,234.5", (1234.5).ToMyNumberFormat())
        Assert.Equal("12", (12.0).ToMyNumberFormat())
        Assert.Equal("1,234,567", 1234567.ToMyNumberFormat())
        ' String input keeps all eight significant decimals and trims only the trailing zeros.
        Assert.Equal("12.12345678", "12.1234567800".ToMyNumberFormat())
        Assert.Equal("", "".ToMyNumberFormat())
    End Sub

    <Fact>
    Public Sub ToMyChineseNum_WritesEverydayNumerals()
        Assert.Equal("零", 0.ToMyChineseNum())
        Assert.Equal("十二", 12.ToMyChineseNum())
        Assert.Equal("一百零五", 105.ToMyChineseNum())
        Assert.Equal("一萬零一十", 10010.ToMyChineseNum())
        ' 億 follows the digit at power 8 and 萬 the digit at power 4, and no 零 is needed because no
        ' zero digit appears.
        Assert.Equal("一億二千三百四十五萬六千七百八十九", 123456789.ToMyChineseNum())
        Assert.Equal("負十五", (-15).ToMyChineseNum())
        Assert.Equal("十萬", 100000.ToMyChineseNum())
        ' The zeros between 億 and the 1 at power 4 collapse into one 零. The all-zero lowest group
        ' adds nothing.
        Assert.Equal("一億零一萬", 100010000.ToMyChineseNum())
    End Sub

    <Fact>
    Public Sub ToMyChineseCharactersNum_WritesCapitalNumerals()
        Assert.Equal("拾貳", (12.12345678).ToMyChineseCharactersNum())
        Assert.Equal("壹佰零伍", (105.0).ToMyChineseCharactersNum())
        Assert.Equal("壹仟零壹拾", (1010.0).ToMyChineseCharactersNum())
        ' Capital numerals follow the same zero rules: the four trailing zeros after 貳萬 are not
        ' written.
        Assert.Equal("貳萬", (20000.0).ToMyChineseCharactersNum())
        Assert.Equal("零", (0.0).ToMyChineseCharactersNum())
    End Sub

    <Fact>
    Public Sub ToMyDouble_ReadsTheNumberInText()
        Assert.Equal(1234.5, "NT$1,234.5".ToMyDouble())
        ' A pipe between digits is ignored rather than ending the number.
        Assert.Equal(12.0, "1|2".ToMyDouble())
        Assert.Equal(0.0, "".ToMyDouble())
        ' Text with no digits gives 0.0 instead of failing.
        Assert.Equal(0.0, "abc".ToMyDouble())
    End Sub

    <Fact>
    Public Sub ToMyInteger_ReadsTheNumberInText()
        Assert.Equal(1234, "1,234".ToMyInteger())
        ' The Object overload reads the text inside the boxed value, and Nothing gives 0.
        Assert.Equal(1234, ExtenNum.ToMyInteger(CObj("1,234")))
        Assert.Equal(0, ExtenNum.ToMyInteger(CObj(Nothing)))
        Assert.Equal(0, "".ToMyInteger())
    End Sub

    <Fact>
    Public Sub ToMyDecimal_RoundsHalfAwayFromZero()
        ' Halves round away from zero: 2.5 gives 3 and -2.5 gives -3, where banker's rounding
        ' would give 2 and -2.
        Assert.Equal(3D, "2.5".ToMyDecimal())
        Assert.Equal(-3D, "-2.5".ToMyDecimal())
        Assert.Equal(1234D, "NT$1,234.49".ToMyDecimal())
        ' Three billion is beyond the Integer range, but it is still read exactly as a Decimal.
        Assert.Equal(3000000000D, "3,000,000,000".ToMyDecimal())
        Assert.Equal(3D, ExtenNum.ToMyDecimal(CObj(2.5)))
        Assert.Equal(0D, ExtenNum.ToMyDecimal(CObj(Nothing)))
    End Sub

    <Fact>
    Public Sub IsMyInteger_AcceptsSignedDigitsOnly()
        ' A leading minus is allowed, but a dot or an empty string is not.
        Assert.True("-12".IsMyInteger())
        Assert.False("1.2".IsMyInteger())
        Assert.False("".IsMyInteger())
    End Sub

    <Fact>
    Public Sub RemoveNonNumericCharacters_KeepsWhatTheFlagsAllow()
        ' With no flags only digits remain. The first flag keeps the minus and dot. The second
        ' flag keeps the comma, and with both flags set the minus is dropped while the dot and
        ' comma stay.
        Assert.Equal("123450", "NT$-1,234.50".RemoveNonNumericCharacters())
        Assert.Equal("-1234.50", "NT$-1,234.50".RemoveNonNumericCharacters(True))
        Assert.Equal("1,234.50", "NT$-1,234.50".RemoveNonNumericCharacters(True, True))
        Assert.Equal("1,23450", "NT$-1,234.50".RemoveNonNumericCharacters(False, True))
        ' Other symbols such as a pipe or caret are removed whatever the flags.
        Assert.Equal("123", "1|2^3".RemoveNonNumericCharacters(True))
    End Sub

End Class
