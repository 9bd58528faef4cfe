Namespace Global.MyEnumTools

    ''' <summary>
    ''' 日期相關的列舉
    ''' </summary>
    Public Class EnumDate

        ''' <summary>日期的分隔符號</summary>
        Public Enum DateSplitSymbol
            ''' <summary>104年04月07日</summary>
            Chinese
            ''' <summary>104-04-07</summary>
            Dash
            ''' <summary>104.04.07</summary>
            Period
            ''' <summary>104/04/07</summary>
            Slash
            ''' <summary>1040407</summary>
            None
        End Enum

    End Class

End Namespace
