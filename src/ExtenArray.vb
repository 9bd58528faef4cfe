''' <summary>
''' Returns new arrays with duplicates dropped and values sorted ascending, for strings or integers.
''' </summary>
Public Module ExtenArray

    <Runtime.CompilerServices.Extension()> _
    Function NoDuplicates(ByVal values As String()) As String()
        ' Strings sort with the default culture-aware comparer, so {"b","a","b"} gives {"a","b"}.
        Return values.Distinct().OrderBy(Function(value) value).ToArray()
    End Function

    <Runtime.CompilerServices.Extension()> _
    Function NoDuplicates(ByVal values As Integer()) As Integer()
        Return values.Distinct().OrderBy(Function(value) value).ToArray()
    End Function

End Module
