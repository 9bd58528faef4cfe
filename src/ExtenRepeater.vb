Imports System.Web.UI.WebControls
Imports System.Runtime.CompilerServices
Imports System.Web.UI


Public Module ExtenRepeater

    <Extension()> _
    Public Function FindControlInHeader(Of parCtrl As Control)(ByVal parRepeater As Repeater, parCtrlName As String) As parCtrl
        ' SingleOrDefault throws if several items are headers. It gives Nothing when there is no
        ' header template, and the result is then Nothing.
        Dim reItem As RepeaterItem = (From item In parRepeater.Controls.Cast(Of RepeaterItem) Where (item.ItemType = ListItemType.Header)).SingleOrDefault
        ' TryCast yields Nothing when the name is missing or the control is not a parCtrl.
        Return TryCast(reItem?.FindControl(parCtrlName), parCtrl)
    End Function

    <Extension()> _
    Public Function FindControlInFooter(Of parCtrl As Control)(ByVal parRepeater As Repeater, parCtrlName As String) As parCtrl
        Dim reItem As RepeaterItem = (From item In parRepeater.Controls.Cast(Of RepeaterItem) Where (item.ItemType = ListItemType.Footer)).SingleOrDefault
        Return TryCast(reItem?.FindControl(parCtrlName), parCtrl)
    End Function

    ''' <summary>
    ''' 抓Repeater表頭裡的物件。
    ''' </summary>
    <Extension()> _
    Public Function FindControlInHeader(ByVal parRepeater As Repeater, parCtrlName As String) As Control
        ' The header is the first child. Without a header template there is none.
        If parRepeater.HeaderTemplate Is Nothing Then Return Nothing
        Return parRepeater.Controls(0).Controls(0).FindControl(parCtrlName)
    End Function

    ''' <summary>
    ''' 抓Repeater的檔尾裡的物件。
    ''' </summary>
    <Extension()> _
    Public Function FindControlInFooter(ByVal parRepeater As Repeater, parCtrlName As String) As Control
        If parRepeater.FooterTemplate Is Nothing Then Return Nothing
        Return parRepeater.Controls(parRepeater.Controls.Count - 1).Controls(0).FindControl(parCtrlName)
    End Function

End Module
