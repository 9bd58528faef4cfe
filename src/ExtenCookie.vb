Option Strict On
Option Explicit On

Imports System.Web.HttpCookie
Imports System.Web.Script.Serialization
Imports System.Web
Imports System.Runtime.CompilerServices

Public Module ExtenCookie
    ''' <summary>
    ''' Retourne la valeur d'un cookie
    ''' </summary>
    ''' <typeparam name="T">The value type</typeparam>
    ''' <param name="parCookie">The cookie</param>
    ''' <returns>Leconverted cookie value to the specified type</returns>
    ''' <remarks></remarks>
    <Runtime.CompilerServices.Extension()>
    Public Function ToMyConverTo(Of T)(parCookie As HttpCookie) As T
        If parCookie Is Nothing Then
            ' Null cookie gives the default of T, so 0 or False for value types.
            Return Nothing
        Else
            ' Throws if the text does not convert to T. ChangeType uses the current culture.
            Return DirectCast(Convert.ChangeType(parCookie.Value, GetType(T)), T)
        End If
    End Function
    ''' <summary>
    ''' Retourne un cookie en objet en fonction de sa valeur Json
    ''' </summary>
    ''' <typeparam name="T">The cookie value type</typeparam>
    ''' <param name="parCookie">The cookie</param>
    ''' <returns>Cookie value</returns>
    ''' <remarks></remarks>
   <Runtime.CompilerServices.Extension()>
    Public Function ToMyFromJson(Of T)(parCookie As HttpCookie) As T
        If parCookie Is Nothing Then
            Return Nothing
        Else
            Return ToMyFromJson(Of T)(parCookie.Value)
        End If
    End Function

    ''' <summary>
    ''' Retourne un cookie en objet en fonction du Json
    ''' </summary>
    ''' <typeparam name="T"></typeparam>
    ''' <param name="cookie">Json String</param>
    ''' <returns>Le cookie</returns>
    ''' <remarks></remarks>
    <Runtime.CompilerServices.Extension()> _
    Public Function ToMyFromJson(Of T)(ByVal cookie As String) As T
        If String.IsNullOrEmpty(cookie) Then
            ' Null or empty text gives the default of T, which matches ToMyJson writing an empty
            ' string for Nothing.
            Return Nothing
        Else
            Dim javaScriptSerializer As New JavaScriptSerializer()
            Return javaScriptSerializer.Deserialize(Of T)(cookie)
        End If
    End Function

    ''' <summary>
    ''' Retourne une chaîne Json
    ''' </summary>
    ''' <param name="obj"></param>
    ''' <returns>Chaine Json</returns>
    ''' <remarks>obj.ToMyJson() is ExtenJSON.ToMyJson, which writes the same text.</remarks>
    Public Function ToMyJson(obj As Object) As String
        ' Nothing becomes an empty string rather than "null", and ToMyFromJson reads that back as
        ' the default of T.
        If obj Is Nothing Then
            Return String.Empty
        Else
            Dim javaScriptSerializer As New JavaScriptSerializer()
            Return javaScriptSerializer.Serialize(obj)
        End If
    End Function

    ''' <summary>
    ''' Ecrit un cookie
    ''' </summary>
    ''' <param name="obj">Value (converted to string) </param>
    ''' <param name="name">Cookie name</param>
    ''' <param name="expries">Experies date</param>
    ''' <remarks></remarks>
    <Runtime.CompilerServices.Extension()> _
    Public Sub WriteCookie(obj As Object, name As String, expries As Date?)
        If obj Is Nothing Then Throw New ArgumentNullException(CStr(obj))
        If String.IsNullOrEmpty(name) Then Throw New ArgumentNullException(name)

        ' The value is stored with ToString, so pass objects through ToMyJson first. With no
        ' expiry the browser keeps it only for the session.
        Dim cookie As New HttpCookie(name, obj.ToString())
        If expries.HasValue Then cookie.Expires = expries.Value
        ' Needs a current HTTP request; outside one HttpContext.Current is Nothing.
        HttpContext.Current.Response.Cookies.Add(cookie)
    End Sub

    ''' <summary>
    ''' Supprime un cookie
    ''' </summary>
    ''' <param name="name">Cookie name</param>
    ''' <remarks></remarks>
    <Runtime.CompilerServices.Extension()> _
    Public Sub DeleteCookie(name As String)
        If String.IsNullOrEmpty(name) Then Throw New ArgumentNullException(name)

        Dim cookie As New HttpCookie(name)
        ' The server cannot remove a browser cookie. Sending the same name with a past expiry
        ' makes the browser drop it, and the default path must match the one it was written with.
        cookie.Expires = New Date(1900, 1, 1)
        HttpContext.Current.Response.Cookies.Add(cookie)
    End Sub
End Module
