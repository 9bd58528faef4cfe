' Converts strings or booleans to a Boolean or to the text "1"/"0"; a string counts as true only
' when it is "1" or "true" in any letter case.
Imports System.Runtime.CompilerServices
Public Module ExtenBoolean
    ''' <summary>
    ''' Retourne une valeur Booleen en fonction d'un string
    ''' </summary>
    <Extension()>
    Public Function ToMyBoolean(ByVal parValue As String) As Boolean
        ' Null or empty returns False; any other text, such as "yes" or " 1" with a space, also
        ' gives False.
        If Not String.IsNullOrEmpty(parValue) AndAlso (parValue = "1" OrElse parValue.ToLower = "True".ToLower) Then
            Return True
        Else
            Return False
        End If
    End Function
    ''' <summary>
    ''' Retourne une valeur Booleen en fonction d'un boolean
    ''' </summary>
    <Extension()>
    Public Function ToMyBoolean(ByVal parValue As Boolean) As Boolean
        Return parValue
    End Function

    <Runtime.CompilerServices.Extension()> _
Public Function ToMyBooleanToString(ByVal parValue As String) As String
        ' Same test as ToMyBoolean(String), so "TRUE" yields "1" and null yields "0".
        If Not String.IsNullOrEmpty(parValue) AndAlso (parValue = "1" OrElse parValue.ToLower = "True".ToLower) Then
            Return "1"
        Else
            Return "0"
        End If
    End Function

    <Runtime.CompilerServices.Extension()> _
Public Function ToMyBooleanToString(ByVal parValue As Boolean) As String
        If parValue Then
            Return "1"
        Else
            Return "0"
        End If
    End Function
End Module
