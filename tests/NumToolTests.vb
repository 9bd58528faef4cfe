Imports Xunit

Public Class NumToolTests

    <Fact>
    Public Sub ToMyChineseNum_WritesEverydayNumerals()
        Assert.Equal("零", 0.ToMyChineseNum())
        Assert.Equal("十二", 12.ToMyChineseNum())
        Assert.Equal("一百零五", 105.ToMyChineseNum())
        Assert.Equal("一萬零一十", 10010.ToMyChineseNum())
        Assert.Equal("一億二千三百四十五萬六千七百八十九", 123456789.ToMyChineseNum())
        Assert.Equal("負十五", (-15).ToMyChineseNum())
    End Sub

End Class
