Imports System.Data
Imports Xunit

' The entity that the DataTable and JSON tests copy into.
Public Class Person
    Public Property Name As String
    Public Property Age As Integer
End Class

Public Class ExtenDataTableTests

    ''' <summary>
    ''' Each argument is one row, with values in column order Name then Age. Calling it with no
    ''' arguments gives an empty table that still has both columns.
    ''' </summary>
    Private Shared Function People(ParamArray rows As Object()()) As DataTable
        Dim dt As New DataTable
        dt.Columns.Add("Name", GetType(String))
        dt.Columns.Add("Age", GetType(Integer))
        For Each row In rows
            dt.Rows.Add(row)
        Next
        Return dt
    End Function

    <Fact>
    Public Sub RemoveDuplicateRows_ReplacesTheCallersTable()
        Dim dt As DataTable = People({"Ann", 3}, {"Ann", 3}, {"Bob", 5})
        ' The return value is not used, so the count check passes only if the table that dt refers
        ' to ends up holding the two distinct rows.
        dt.RemoveDuplicateRows()
        Assert.Equal(2, dt.Rows.Count)
    End Sub

    <Fact>
    Public Sub HasRecords_IsNothingOrEmpty_RowCount()
        Dim dt As DataTable = People({"Ann", 3}, {"Ann", 3}, {"Bob", 5})
        Assert.True(dt.HasRecords())
        Assert.False(People().HasRecords())
        ' For three rows the expected value is 2, and for none it is -1, which is one less than
        ' Rows.Count.
        Assert.Equal(2, dt.RowCount())
        Assert.Equal(-1, People().RowCount())
        Assert.False(dt.IsNothingOrEmpty())
        Assert.True(People().IsNothingOrEmpty())
        Dim missing As DataTable = Nothing
        Assert.True(missing.IsNothingOrEmpty())
    End Sub

    <Fact>
    Public Sub LastValue_ReadsTheLastRow()
        Dim dt As DataTable = People({"Ann", 3}, {"Bob", 5})
        Assert.Equal("Bob", dt.LastValue(Of String)("Name"))
        ' Index 1 is the Age column, so the lookup by position reads the same cell as a lookup by
        ' name would.
        Assert.Equal(5, dt.LastValue(Of Integer)(1))
    End Sub

    <Fact>
    Public Sub CopyToEntityList_CopiesColumnsByName()
        ' DBNull cells are expected to leave the properties at their defaults: Nothing for Name
        ' and 0 for Age.
        Dim list = People({"Ann", 3}, {DBNull.Value, DBNull.Value}).CopyToEntityList(Of Person)().ToList()
        Assert.Equal("Ann", list(0).Name)
        Assert.Equal(3, list(0).Age)
        Assert.Null(list(1).Name)
        Assert.Equal(0, list(1).Age)
        Dim mixed As New DataTable
        mixed.Columns.Add("Age", GetType(String))
        mixed.Columns.Add("Count", GetType(Integer))
        mixed.Rows.Add("three", 3)
        ' The String value "three" cannot become the Integer Age, so Age stays 0. The Count column
        ' has no matching property and is ignored.
        Assert.Equal(0, mixed.CopyToEntityList(Of Person)().Single().Age)
    End Sub

    <Fact>
    Public Sub ToDatatable_MakesKeyAndValueColumns()
        ' The Key and Value columns take their types from the dictionary's type arguments, and the
        ' table is named MyDict.
        Dim dt As DataTable = New Dictionary(Of String, Integer) From {{"a", 1}, {"b", 2}}.ToDatatable()
        Assert.Equal("MyDict", dt.TableName)
        Assert.Equal(GetType(String), dt.Columns("Key").DataType)
        Assert.Equal(GetType(Integer), dt.Columns("Value").DataType)
        Assert.Equal(2, dt.Rows.Count)
        ' A class used as the value type still becomes the Value column's DataType.
        Dim people = New Dictionary(Of String, Person) From {{"a", New Person}}.ToDatatable()
        Assert.Equal(GetType(Person), people.Columns("Value").DataType)
    End Sub

End Class
