Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports Xunit

Public Class ExtenRepeaterTests

    ''' <summary>
    ''' Each instantiation adds one Label with the fixed ID to the given container.
    ''' </summary>
    Private Class LabelTemplate
        Implements ITemplate

        ''' <summary>
        ''' The ID given to every label this template creates.
        ''' </summary>
        Private ReadOnly labelId As String

        Public Sub New(labelId As String)
            Me.labelId = labelId
        End Sub

        Public Sub InstantiateIn(container As Control) Implements ITemplate.InstantiateIn
            container.Controls.Add(New Label With {.ID = labelId})
        End Sub
    End Class

    ''' <summary>
    ''' Binding two items creates a header, two item containers and a footer. Each item is its own
    ''' naming container, so the repeated "item" ID does not clash.
    ''' </summary>
    Private Shared Function BoundRepeater() As Repeater
        Dim repeater As New Repeater With {
            .HeaderTemplate = New LabelTemplate("head"),
            .ItemTemplate = New LabelTemplate("item"),
            .FooterTemplate = New LabelTemplate("foot"),
            .DataSource = {1, 2}}
        repeater.DataBind()
        Return repeater
    End Function

    <Fact>
    Public Sub FindControlInHeader_FindsTheHeaderControl()
        Dim repeater As Repeater = BoundRepeater()
        ' The generic overload returns the control as a Label. The plain overload finds the same
        ' control by ID.
        Assert.Equal("head", repeater.FindControlInHeader(Of Label)("head").ID)
        Assert.Equal("head", repeater.FindControlInHeader("head").ID)
        ' An ID that is not in the header gives Nothing rather than throwing.
        Assert.Null(repeater.FindControlInHeader(Of Label)("none"))
        Assert.Null(repeater.FindControlInHeader("none"))
    End Sub

    <Fact>
    Public Sub FindControlInFooter_FindsTheFooterControl()
        Dim repeater As Repeater = BoundRepeater()
        Assert.Equal("foot", repeater.FindControlInFooter(Of Label)("foot").ID)
        Assert.Equal("foot", repeater.FindControlInFooter("foot").ID)
        ' The footer search likewise gives Nothing for an unknown ID.
        Assert.Null(repeater.FindControlInFooter(Of Label)("none"))
        Assert.Null(repeater.FindControlInFooter("none"))
    End Sub

End Class
