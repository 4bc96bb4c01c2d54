Imports System.Web.UI
Imports Cylaza.Sysatro.CAS.Domain

Public Class ToolBarTests
    Private Shared Function Render(toolBar As ASP.uicomponents_toolbar_ascx) As String
        Dim text As New StringWriter
        toolBar.RenderControl(New HtmlTextWriter(text))
        Return text.ToString()
    End Function

    <Fact>
    Public Sub RendersEachButtonAsALinkAndNothingWithoutButtons()
        Dim toolBar As New ASP.uicomponents_toolbar_ascx With {.ID = "ToolBar1", .Autohide = True, .ShowCaption = True}
        toolBar.ToolButtonList = New List(Of ToolBarButton) From {
            New ToolBarButton With {.ButtonId = "11", .ButtonCaption = "Admit", .ButtonTooltip = "Admit patient", .ButtonUrl = "Admit.aspx?a=1&b=2"}}
        Dim html As String = Render(toolBar)
        Assert.Contains("id=""ToolBar1""", html)
        Assert.Contains("data-autohide=""true""", html)
        Assert.Matches("<a id=""11"" href=""Admit.aspx\?a=1&amp;b=2"" title=""Admit patient"">Admit</a>", html)
        toolBar.ShowCaption = False
        Assert.Contains("title=""Admit patient""></a>", Render(toolBar))
        toolBar.ToolButtonList.Clear()
        Assert.Equal("", Render(toolBar))
    End Sub
End Class
