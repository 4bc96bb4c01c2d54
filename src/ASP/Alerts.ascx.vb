Namespace ASP
    ''' <summary>
    ''' An empty subclass of UserControl whose Render writes only an empty div carrying two data-
    ''' attributes.
    ''' </summary>
    <Global.System.Runtime.CompilerServices.CompilerGlobalScope>
    Public Class uicomponents_alerts_ascx
        Inherits Global.System.Web.UI.UserControl

        ''' <summary>
        ''' Rendered as data-pinginterval; it is 0 unless the page sets it.
        ''' </summary>
        Public Property PingInterval As Integer

        Public Property CurrentModule As String

        ''' <summary>
        ''' One element that carries both values for the client script.
        ''' </summary>
        Protected Overrides Sub Render(__w As HtmlTextWriter)
            ' ClientID gives the element its id, so scripts can find the div by it.
            __w.AddAttribute(HtmlTextWriterAttribute.Id, Me.ClientID)
            __w.AddAttribute("data-pinginterval", Me.PingInterval.ToString())
            __w.AddAttribute("data-module", Me.CurrentModule)
            ' The div is opened and closed at once, so it has no content; the two attributes are
            ' all it carries.
            __w.RenderBeginTag(HtmlTextWriterTag.Div)
            __w.RenderEndTag()
        End Sub
    End Class
End Namespace
