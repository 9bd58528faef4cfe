Imports MyEnumTools.EnumDate
Imports MyExtensionsTools

Module Program

    Sub Main()
        ' The text carries a currency prefix and a thousands separator; the number tests expect
        ' the parse to skip such characters.
        Dim amount As Double = "NT$12,345.678".ToMyDouble()
        Console.WriteLine(amount.ToMyNumberFormat())
        Console.WriteLine(amount.ToMyMoneyChineseCharacters())
        ' Fix drops the fraction toward zero first, so CInt gets 12345 rather than rounding
        ' 12345.678 up to 12346.
        Console.WriteLine(CInt(Fix(amount)).ToMyChineseNum())
        Console.WriteLine("1040407".ToMyWesternDate(DateSplitSymbol.Dash))
        Console.WriteLine(New Date(2026, 12, 15).ToMyChineseDate(DateSplitSymbol.Chinese))
    End Sub

End Module
