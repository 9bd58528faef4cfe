' Adds an extension that serializes any object to a JSON string with JavaScriptSerializer.
Imports System.Runtime.CompilerServices
Imports System.Web.Script.Serialization
Public Module ExtenJSON


    '加入 System.Web.Script.Serialization 文件
    ''' <summary>
    ''' 物件字串化成JSON字串
    ''' </summary>
    ''' <param name="parObj">要轉換的物件</param>
    <Extension()> _
    Public Function ToMyJson(ByVal parObj As Object) As String
        ' Nothing returns an empty string here and never reaches the serializer.
        If parObj Is Nothing Then Return String.Empty
        Dim oJavaScriptSerializer As New JavaScriptSerializer
        Return oJavaScriptSerializer.Serialize(parObj)
    End Function


End Module
