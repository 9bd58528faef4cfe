Imports System.IO
Imports Xunit

Public Class ExtenStringTests

    <Fact>
    Public Sub ToMyString_GuardsOnlyNothing()
        ' Any value other than Nothing goes through its own ToString, so 0 and False are not
        ' turned into empty strings.
        Assert.Equal("0", ExtenString.ToMyString(CObj(0)))
        Assert.Equal("False", ExtenString.ToMyString(CObj(False)))
        Assert.Equal("12", ExtenString.ToMyString(CObj(12)))
        ' A plain Object's ToString is its type name.
        Assert.Equal("System.Object", ExtenString.ToMyString(New Object()))
        Assert.Equal("", ExtenString.ToMyString(CObj(Nothing)))
        Assert.Equal("", CStr(Nothing).ToMyString())
        Assert.Equal("", "".ToMyString())
    End Sub

    <Fact>
    Public Sub ToMyLeftRightMid_CutTheString()
        Assert.Equal("ab", "abcde".ToMyLeft(2))
        Assert.Equal("de", "abcde".ToMyRight(2))
        ' The start index is zero-based: index 1 and length 3 give "bcd".
        Assert.Equal("bcd", "abcde".ToMyMid(1, 3))
    End Sub

    <Fact>
    Public Sub ToMyFirstCharToUpper_RaisesTheFirstLetter()
        ' Only the first character is raised, and the rest of the text is left unchanged.
        Assert.Equal("Hello World", "hello World".ToMyFirstCharToUpper())
        Assert.Equal("", "".ToMyFirstCharToUpper())
    End Sub

    <Fact>
    Public Sub ToMyIndent_PadsLeftOrRight()
        ' A positive count pads on the left, a negative count pads on the right, and zero leaves
        ' the text as it is.
        Assert.Equal("000ab", "ab".ToMyIndent(3, "0"))
        Assert.Equal("ab000", "ab".ToMyIndent(-3, "0"))
        Assert.Equal("ab", "ab".ToMyIndent(0, "0"))
    End Sub

    <Fact>
    Public Sub ToMyAddIfDoesntExist_AddsOnlyWhenMissing()
        Assert.Equal("$5", "$5".ToMyAddLeftIfDoesntExist("$"))
        Assert.Equal("$5", "5".ToMyAddLeftIfDoesntExist("$"))
        Assert.Equal("a.txt", "a".ToMyAddRightIfDoesntExist(".txt"))
        Assert.Equal("a.txt", "a.txt".ToMyAddRightIfDoesntExist(".txt"))
    End Sub

    <Fact>
    Public Sub ToMyIsEmail_NeedsAnAtAndADot()
        Assert.True("a@b.com".ToMyIsEmail())
        Assert.False("ab.com".ToMyIsEmail())
    End Sub

    <Fact>
    Public Sub ToMySaveToFile_ToMyLoadFromFile_RoundTrip()
        Dim file As String = Path.GetTempFileName()
        Try
            ' Nothing signals success, and an error comes back as a returned exception object
            ' instead of being thrown.
            Assert.Null("你好 hi".ToMySaveToFile(file))
            Dim s As String = ""
            ' The loaded text is written back into s, so the receiver variable is the output.
            Assert.Null(s.ToMyLoadFromFile(file))
            Assert.Equal("你好 hi", s)
        Finally
            IO.File.Delete(file)
        End Try
        ' Once the file is deleted, loading returns an IOException-compatible object rather than
        ' throwing one.
        Assert.IsAssignableFrom(Of IOException)("".ToMyLoadFromFile(file))
    End Sub

    <Fact>
    Public Sub ToMyExtract_KeepsTheStartMarker()
        ' The result starts at the first "11", keeps that marker, and stops just before the next
        ' "C7".
        Assert.Equal("11AC1AA9D55752", "CC22D11AC1AA9D55752C7A36C9A1EE02".ToMyExtract("11", "C7"))
        Assert.Equal("", "".ToMyExtract("11", "C7"))
        ' A "C7" that comes before the start marker is ignored, because the end is searched only
        ' after the start.
        Assert.Equal("11z", "C7x11zC7".ToMyExtract("11", "C7"))
    End Sub

    <Fact>
    Public Sub ToMyTrim_RemovesSpacesAndControlCharacters()
        ' Tabs, carriage returns and line feeds are trimmed along with spaces, while inner spaces
        ' stay.
        Assert.Equal("a b", ("  a b " & vbTab & vbCrLf).ToMyTrim())
    End Sub

End Class
