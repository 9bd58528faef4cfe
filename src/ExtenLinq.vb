Imports System.Runtime.CompilerServices

Public Module ExtenLinq

    ''' <summary>
    ''' 將集合轉換為 System.Collections.Generic.HashSet(Of T)。
    ''' </summary>
    ''' <typeparam name="T">
    ''' 集合中項目的型別。
    ''' </typeparam><param name="source">要轉換的集合。</param>
    ''' <returns>
    ''' 包含輸入集合項目的 HashSet(Of T)。
    ''' </returns>
    <Extension()> _
    Public Function ToMyHashSet(Of T)(ByVal source As IEnumerable(Of T)) As HashSet(Of T)
        ' Duplicates under the default equality comparer of T collapse to one entry. A null source
        ' throws ArgumentNullException.
        Return New HashSet(Of T)(source)
    End Function


End Module
