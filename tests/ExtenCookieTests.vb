Imports System.IO
Imports System.Web
Imports Xunit

Public Class ExtenCookieTests

    Private Const annJson As String = "{""Name"":""Ann"",""Age"":3}"

    ' A current request, as ASP.NET gives one, with the response that the cookies go to.
    Private Shared Function CurrentResponse() As HttpResponse
        ' The application virtual path is set to the root and the physical path to the temp folder
        ' before the request and context are built without a hosting web server.
        AppDomain.CurrentDomain.SetData(".appVPath", "/")
        AppDomain.CurrentDomain.SetData(".appPath", Path.GetTempPath())
        Dim response As New HttpResponse(New StringWriter())
        ' HttpContext.Current is a shared slot. Every test that reads or writes cookies calls this
        ' first, so each one works on its own fresh response.
        HttpContext.Current = New HttpContext(New HttpRequest("", "http://localhost/", ""), response)
        Return response
    End Function

    <Fact>
    Public Sub ToMyConverTo_ConvertsTheValue()
        CurrentResponse()
        Assert.Equal(42, New HttpCookie("n", "42").ToMyConverTo(Of Integer)())
        ' A Nothing cookie gives the target type's default value, 0 here, rather than throwing.
        Assert.Equal(0, CType(Nothing, HttpCookie).ToMyConverTo(Of Integer)())
    End Sub

    <Fact>
    Public Sub ToMyFromJson_ReadsTheObject()
        CurrentResponse()
        Dim fromCookie As Person = New HttpCookie("p", annJson).ToMyFromJson(Of Person)()
        Assert.Equal("Ann", fromCookie.Name)
        Assert.Equal(3, annJson.ToMyFromJson(Of Person)().Age)
        ' An empty JSON string gives Nothing rather than an exception.
        Assert.Null("".ToMyFromJson(Of Person)())
    End Sub

    <Fact>
    Public Sub ToMyJson_WritesTheObject()
        ' The expected JSON lists the properties in declaration order, Name then Age.
        Assert.Equal(annJson, New Person With {.Name = "Ann", .Age = 3}.ToMyJson())
        Dim missing As Person = Nothing
        Assert.Equal("", missing.ToMyJson())
    End Sub

    <Fact>
    Public Sub WriteCookie_AddsItToTheResponse()
        Dim response As HttpResponse = CurrentResponse()
        ' Call is needed because a Visual Basic statement cannot begin with a string literal.
        Call "hello".WriteCookie("c1", #1/2/2030#)
        Assert.Equal("hello", response.Cookies("c1").Value)
        Assert.Equal(#1/2/2030#, response.Cookies("c1").Expires)
        ' An empty cookie name and a Nothing value are each expected to throw
        ' ArgumentNullException.
        Assert.Throws(Of ArgumentNullException)(Sub() Call "hello".WriteCookie("", Nothing))
        Assert.Throws(Of ArgumentNullException)(Sub() ExtenCookie.WriteCookie(Nothing, "c1", Nothing))
    End Sub

    <Fact>
    Public Sub DeleteCookie_ExpiresItIn1900()
        Dim response As HttpResponse = CurrentResponse()
        Call "c2".DeleteCookie()
        ' Deleting is done by sending the cookie back with an expiry of 1 January 1900, so the
        ' browser discards it.
        Assert.Equal(New Date(1900, 1, 1), response.Cookies("c2").Expires)
        Assert.Throws(Of ArgumentNullException)(Sub() Call "".DeleteCookie())
    End Sub

End Class
