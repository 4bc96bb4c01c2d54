''' <summary>
''' Stand-in for the hospital system's sign-in, which is not part of this project. It checks
''' nothing: it stores the user given in the query string in the session, as the sign-in does,
''' and opens the Nursing Station home page.
''' </summary>
Public Class SignInHandler
    Implements IHttpHandler, IRequiresSessionState

    Public ReadOnly Property IsReusable As Boolean Implements IHttpHandler.IsReusable
        Get
            Return True
        End Get
    End Property

    Public Sub ProcessRequest(context As HttpContext) Implements IHttpHandler.ProcessRequest
        For Each key As String In {"UserCode", "UserName", "UserRealName", "Designation", "HoCode"}
            context.Session(key) = If(context.Request.QueryString(key), "")
        Next
        If context.Request.QueryString("OutletCode") IsNot Nothing Then
            context.Session("OutletCode") = context.Request.QueryString("OutletCode")
        End If
        context.Response.Redirect("~/NS/Home.aspx")
    End Sub
End Class
