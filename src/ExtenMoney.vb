Imports System.Runtime.CompilerServices

Public Module ExtenMoney


    ''' <summary>
    ''' 說明:數字轉新台幣中文"新臺幣 拾貳 元" ex. 12.12345678 轉成 '新臺幣 拾貳 元(捨棄小數點)
    ''' </summary>
    ''' <param name="parVal">轉換的數字</param>
    <Extension()> _
    Public Function ToMyMoneyChineseCharacters(ByVal parVal As Double) As String
        ' The prefix and unit are fixed here. All of the number wording comes from
        ' ToMyChineseCharactersNum.
        Return "新臺幣 " & parVal.ToMyChineseCharactersNum & " 元"
    End Function


End Module
