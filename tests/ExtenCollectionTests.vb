Imports Xunit

Public Class ExtenCollectionTests

    <Fact>
    Public Sub NoDuplicates_SortsDistinctValues()
        ' The expected arrays are ascending, so duplicates must be removed and the remaining
        ' values sorted, for strings and integers alike.
        Assert.Equal({"a", "b"}, {"b", "a", "b"}.NoDuplicates())
        Assert.Equal({1, 3}, {3, 1, 3}.NoDuplicates())
    End Sub

    <Fact>
    Public Sub ToMyBoolean_ReadsOneOrTrue()
        Assert.True("TRUE".ToMyBoolean())
        Assert.True("1".ToMyBoolean())
        ' Only "1" or text reading true, in any letter case, counts as True. Other words and a
        ' Nothing string give False.
        Assert.False("yes".ToMyBoolean())
        Assert.False(CStr(Nothing).ToMyBoolean())
        Assert.True(True.ToMyBoolean())
    End Sub

    <Fact>
    Public Sub ToMyBooleanToString_WritesOneOrZero()
        Assert.Equal("1", "true".ToMyBooleanToString())
        ' Text that does not read as true is written as "0", mirroring ToMyBoolean.
        Assert.Equal("0", "x".ToMyBooleanToString())
        Assert.Equal("1", True.ToMyBooleanToString())
        Assert.Equal("0", False.ToMyBooleanToString())
    End Sub

    <Fact>
    Public Sub ToMyHashSet_CollapsesDuplicates()
        Assert.Equal(2, {1, 1, 2}.ToMyHashSet().Count)
    End Sub

End Class
