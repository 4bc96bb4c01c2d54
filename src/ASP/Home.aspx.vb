Namespace ASP
    <Global.System.Runtime.CompilerServices.CompilerGlobalScope>
    Public Class ns_home_aspx
        Inherits Global.System.Web.UI.Page
        Implements Global.System.Web.SessionState.IRequiresSessionState

        Public Sub New()
            Me.AppRelativeVirtualPath = "~/NS/Home.aspx"
        End Sub

        ''' <summary>
        ''' The page has no content of its own: all that it shows comes from the master.
        ''' </summary>
        Protected Overrides Sub FrameworkInitialize()
            MyBase.FrameworkInitialize()
            Me.MasterPageFile = "~/NS/NursesHome.master"
        End Sub
    End Class
End Namespace
