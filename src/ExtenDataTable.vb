Imports System.Data
Imports System.Reflection
Imports System.Runtime.CompilerServices

Public Module ExtenDataTable

    ''' <summary>
    ''' Retire les doublons de Rows dans une DataTable
    ''' </summary>
    ''' <param name="dt"></param>
    ''' <remarks></remarks>
    <Runtime.CompilerServices.Extension()> _
    Public Sub RemoveDuplicateRows(ByRef dt As DataTable)
        Dim columnNames As String() = New String(dt.Columns.Count - 1) {}

        For i As Integer = 0 To dt.Columns.Count - 1
            columnNames(i) = dt.Columns(i).ColumnName
        Next

        ' ByRef: the caller's variable is replaced by a new table, distinct over every column, and
        ' the old table is left as it was.
        dt = dt.DefaultView.ToTable(True, columnNames)
    End Sub
    ''' <summary>
    ''' Retourne 'vrai si la dataTable contient des résultats
    ''' </summary>
    ''' <param name="dt"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    <Runtime.CompilerServices.Extension()> _
    Function HasRecords(dt As DataTable) As Boolean
        ' Throws on Nothing; use IsNothingOrEmpty when the table may be missing.
        Return dt.Rows.Count > 0
    End Function
    ''' <summary>
    ''' Retourne la valeur d'une colonne de la derniere ligne d'une table
    ''' </summary>
    ''' <typeparam name="T"></typeparam>
    ''' <param name="dt"></param>
    ''' <param name="ColumnName"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    <DebuggerStepThrough()>
    <Runtime.CompilerServices.Extension()> _
    Function LastValue(Of T)(dt As DataTable, ColumnName As String) As T
        ' RowCount is the last index, so an empty table gives Rows(-1) and throws. Field(Of T)
        ' throws on DBNull when T is a non-nullable value type.
        Return dt.Rows(dt.RowCount).Field(Of T)(dt.Columns(ColumnName))
    End Function
    ''' <summary>
    ''' Retourne la valeur d'une colonne de la derniere ligne d'une table
    ''' </summary>
    ''' <typeparam name="T"></typeparam>
    ''' <param name="dt"></param>
    ''' <param name="ColumnIndex"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    <DebuggerStepThrough()>
    <Runtime.CompilerServices.Extension()> _
    Function LastValue(Of T)(dt As DataTable, ColumnIndex As Integer) As T
        Return dt.Rows(dt.RowCount).Field(Of T)(dt.Columns(ColumnIndex))
    End Function
    ''' <summary>
    ''' Retourne l'index de la derniere ligne de la table
    ''' </summary>
    ''' <param name="dt"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
<DebuggerStepThrough()>
    <Runtime.CompilerServices.Extension()> _
    Function RowCount(dt As DataTable) As Integer
        ' Last index, not a count: 3 rows give 2, an empty table gives -1.
        Return dt.Rows.Count - 1
    End Function
    ''' <summary>
    ''' Retourne True si la table est null ou vide
    ''' </summary>
    ''' <param name="dt"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    <Runtime.CompilerServices.Extension()> _
        Public Function IsNothingOrEmpty(ByRef dt As DataTable) As Boolean
        ' Safe to call on Nothing, unlike HasRecords.
        Return (dt Is Nothing OrElse dt.Rows.Count = 0)
    End Function

    ''' <summary>
    ''' Recopie d'une table dans une entity list
    ''' </summary>
    ''' <typeparam name="T">Doit avoir le même nom de propriété que de colonne</typeparam>
    ''' <param name="dt"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    <Runtime.CompilerServices.Extension()> _
    Function CopyToEntityList(Of T As New)(dt As DataTable) As IEnumerable(Of T)

        Dim dtColumns = From col As DataColumn In dt.Columns Select New With {.ColumnName = col.ColumnName, .DataType = col.DataType}
        ' The instance is made only to read the property list.
        Dim entityProps = New T().GetType().GetProperties()

        ' A property is copied only if the column with its exact name has its type, with
        ' Nullable(Of X) taken as X. This query runs again for each row.
        Dim props = From ppt In entityProps Where dtColumns.Any(Function(col) col.ColumnName = ppt.Name And col.DataType Is If(Nullable.GetUnderlyingType(ppt.PropertyType), ppt.PropertyType)) Select ppt
        Dim lst As New List(Of T)()
        For Each row As DataRow In dt.Rows
            Dim item As New T
            For Each propInfo In props
                ' DBNull becomes Nothing, which is the default value for value-type properties.
                propInfo.SetValue(item, If(IsDBNull(row(propInfo.Name)), Nothing, row(propInfo.Name)), Nothing)
            Next
            lst.Add(item)
        Next
        Return lst
    End Function

    ''' <summary>
    ''' Crée une Datatable à partir d'un dictionnaire
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    <Runtime.CompilerServices.Extension()> _
    Public Function ToDatatable(ByVal sender As IDictionary) As DataTable
        ' Needs a generic dictionary. A non-generic one such as a Hashtable has no generic
        ' arguments, and index 0 throws.
        Dim genericArguments As Type() = sender.GetType.GetGenericArguments()
        Dim keyType As Type = genericArguments(0)
        Dim valueType As Type = genericArguments(1)

        Dim dt As New DataTable
        With dt
            dt.TableName = "MyDict"
            .Columns.AddRange(New DataColumn() {New DataColumn("Key", keyType), New DataColumn("Value", valueType)})

            ' A non-generic IDictionary enumerates DictionaryEntry, so this works for any key and
            ' value type.
            For Each ObjDictionnary As DictionaryEntry In sender
                .Rows.Add(ObjDictionnary.Key, ObjDictionnary.Value)
            Next
        End With

        Return dt
    End Function


End Module
