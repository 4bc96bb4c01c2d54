Namespace ASP
    <Global.System.Runtime.CompilerServices.CompilerGlobalScope>
    Public Class uicomponents_toolbar_ascx
        Inherits Global.System.Web.UI.UserControl

        ''' <summary>
        ''' When True, the outer div gets data-autohide="true"; when False the attribute is left out
        ''' rather than set to false.
        ''' </summary>
        Public Property Autohide As Boolean

        ''' <summary>
        ''' When False, each link is written with no text between its tags, though its title
        ''' attribute is still written.
        ''' </summary>
        Public Property ShowCaption As Boolean

        Public Property ToolButtonList As List(Of Global.Cylaza.Sysatro.CAS.Domain.ToolBarButton)

        ''' <summary>
        ''' Each button is a link to its URL; an empty list renders nothing.
        ''' </summary>
        Protected Overrides Sub Render(__w As HtmlTextWriter)
            ' A list of Nothing is treated like an empty one, so not even the wrapping div is
            ' written.
            If Me.ToolButtonList Is Nothing OrElse Me.ToolButtonList.Count = 0 Then
                Return
            End If
            __w.AddAttribute(HtmlTextWriterAttribute.Id, Me.ClientID)
            __w.AddAttribute(HtmlTextWriterAttribute.Class, "ToolBar")
            If Me.Autohide Then
                __w.AddAttribute("data-autohide", "true")
            End If
            __w.RenderBeginTag(HtmlTextWriterTag.Div)
            For Each button As Global.Cylaza.Sysatro.CAS.Domain.ToolBarButton In Me.ToolButtonList
                ' Attributes that AddAttribute collects apply only to the next RenderBeginTag, so
                ' each anchor gets its own id, href and title.
                __w.AddAttribute(HtmlTextWriterAttribute.Id, button.ButtonId)
                __w.AddAttribute(HtmlTextWriterAttribute.Href, button.ButtonUrl)
                __w.AddAttribute(HtmlTextWriterAttribute.Title, button.ButtonTooltip)
                __w.RenderBeginTag(HtmlTextWriterTag.A)
                If Me.ShowCaption Then
                    ' WriteEncodedText HTML-encodes the caption, so any markup in it shows as
                    ' plain text.
                    __w.WriteEncodedText(button.ButtonCaption)
                End If
                __w.RenderEndTag()
            Next
            ' Closes the outer div that was opened before the loop.
            __w.RenderEndTag()
        End Sub
    End Class
End Namespace
