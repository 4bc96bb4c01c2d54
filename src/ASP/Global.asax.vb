Namespace ASP
    ''' <summary>
    ''' Adds nothing to HttpApplication; the application runs with its defaults.
    ''' </summary>
    <Global.System.Runtime.CompilerServices.CompilerGlobalScope>
    Public Class global_asax
        Inherits Global.System.Web.HttpApplication
    End Class
End Namespace
