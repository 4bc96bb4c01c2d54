' Builds the server control tree for a master page and renders its markup. The head holds fixed
' meta, title, icon and stylesheet links plus a head placeholder. The form holds header headings,
' a menu area, hidden fields, a toolbar, the main content placeholder, a script manager and an
' outlet drop-down. The constructor loads a shared string resource once, and FrameworkInitialize
' points the page at it and builds the tree. The head and form each get a render delegate that
' writes literal HTML, resource slices and session values between their children. Those delegates
' address children by index, so the order of AddParsedSubObject calls in each builder must match
' the indices used when rendering.
Imports System.Globalization
Imports System.Web.UI
Imports System.Web.UI.HtmlControls
Imports System.Web.UI.WebControls

Namespace ASP
    ''' <summary>
    ''' The builders store each named control in fields inherited from NS_NursesHome, so code in
    ''' that base class works with the same instances that are rendered.
    ''' </summary>
    <Global.System.Runtime.CompilerServices.CompilerGlobalScope>
    Public Class ns_nurseshome_master
        Inherits Global.NS_NursesHome

        ''' <summary>
        ''' Template a content page supplies for the head placeholder. It is refreshed from
        ''' ContentTemplates when the placeholder is built, and keeps whatever was set through the
        ''' property when ContentTemplates is Nothing.
        ''' </summary>
        Private __Template_head As ITemplate
        ''' <summary>
        ''' Same role as __Template_head, for the main content placeholder, looked up under the key
        ''' ContentPlaceHolder1.
        ''' </summary>
        Private __Template_ContentPlaceHolder1 As ITemplate
        ''' <summary>
        ''' Shared by every instance in the application domain: the first constructor reads the
        ''' resource and later instances reuse it, so FrameworkInitialize on any constructed
        ''' instance has a resource to point at.
        ''' </summary>
        Private Shared __initialized As Boolean
        Private Shared __stringResource As Object

        ''' <summary>
        ''' Sets the virtual path the page framework resolves this master by, reads the string
        ''' resource only on the first construction, and registers the two placeholder names content
        ''' pages may fill.
        ''' </summary>
        Public Sub New()
            Me.AppRelativeVirtualPath = "~/NS/NursesHome.master"
            If Not __initialized Then
                __stringResource = Me.ReadStringResource()
                __initialized = True
            End If
            ContentPlaceHolders.Add("head")
            ContentPlaceHolders.Add("contentplaceholder1")
        End Sub

        ''' <summary>
        ''' Single-instance templates are instantiated once, which lets controls declared inside
        ''' them be reached as direct members instead of through FindControl.
        ''' </summary>
        <TemplateInstance(TemplateInstance.Single)>
        <TemplateContainer(GetType(MasterPage))>
        Public Overridable Property Template_head As ITemplate
            Get
                Return __Template_head
            End Get
            Set(value As ITemplate)
                __Template_head = value
            End Set
        End Property

        <TemplateContainer(GetType(MasterPage))>
        <TemplateInstance(TemplateInstance.Single)>
        Public Overridable Property Template_ContentPlaceHolder1 As ITemplate
            Get
                Return __Template_ContentPlaceHolder1
            End Get
            Set(value As ITemplate)
                __Template_ContentPlaceHolder1 = value
            End Set
        End Property

        ''' <summary>
        ''' Head child 0: a meta tag declaring UTF-8 HTML, set through IAttributeAccessor as a raw
        ''' attribute.
        ''' </summary>
        Private Function __BuildControl__control3() As HtmlMeta
            Dim meta As New HtmlMeta()
            CType(meta, IAttributeAccessor).SetAttribute("http-equiv", "Content-Type")
            meta.Content = "text/html; charset=utf-8"
            Return meta
        End Function

        ''' <summary>
        ''' Head child 1: the title element, whose text is added as a literal child control.
        ''' </summary>
        Private Function __BuildControl__control4() As HtmlTitle
            Dim pageTitle As New HtmlTitle()
            Dim parser As IParserAccessor = pageTitle
            parser.AddParsedSubObject(New LiteralControl("Ellíder NS - Easy to Use Web NS for your clinical requirements."))
            Return pageTitle
        End Function

        ''' <summary>
        ''' Head child 2: the shortcut icon. Its relative href resolves one folder above the folder
        ''' of the requesting page.
        ''' </summary>
        Private Function __BuildControl__control5() As HtmlLink
            Dim link As New HtmlLink()
            CType(link, IAttributeAccessor).SetAttribute("rel", "shortcut icon")
            link.Href = "../Img/favicon.ico"
            Return link
        End Function

        ''' <summary>
        ''' Head child 3: the first stylesheet.
        ''' </summary>
        Private Function __BuildControl__control6() As HtmlLink
            Dim link As New HtmlLink()
            link.Href = "../css/EMRStyle.css"
            CType(link, IAttributeAccessor).SetAttribute("rel", "stylesheet")
            CType(link, IAttributeAccessor).SetAttribute("type", "text/css")
            Return link
        End Function

        ''' <summary>
        ''' Head child 4: rendered after child 3, so its rules win over child 3's on equal
        ''' specificity.
        ''' </summary>
        Private Function __BuildControl__control7() As HtmlLink
            Dim link As New HtmlLink()
            link.Href = "../css/NSStyle.css"
            CType(link, IAttributeAccessor).SetAttribute("rel", "stylesheet")
            CType(link, IAttributeAccessor).SetAttribute("type", "text/css")
            Return link
        End Function

        ''' <summary>
        ''' Head child 5: the theme stylesheet for the client UI widgets, added last among the fixed
        ''' links.
        ''' </summary>
        Private Function __BuildControl__control8() As HtmlLink
            Dim link As New HtmlLink()
            link.Href = "../jqueryui/css/cupertino/jquery-ui-1.10.0.custom.css"
            CType(link, IAttributeAccessor).SetAttribute("rel", "stylesheet")
            Return link
        End Function

        ''' <summary>
        ''' Head child 6. If the content page supplied a "head" template, it is instantiated inside
        ''' the placeholder. Otherwise the placeholder holds only a whitespace literal, so the head
        ''' still renders without any page content.
        ''' </summary>
        Private Function __BuildControlhead() As ContentPlaceHolder
            Dim placeHolder As New ContentPlaceHolder()
            head = placeHolder
            placeHolder.ID = "head"
            If ContentTemplates IsNot Nothing Then
                __Template_head = CType(ContentTemplates("head"), ITemplate)
            End If
            If __Template_head IsNot Nothing Then
                InstantiateInContentPlaceHolder(placeHolder, __Template_head)
            Else
                Dim parser As IParserAccessor = placeHolder
                parser.AddParsedSubObject(New LiteralControl(vbCrLf & "    "))
            End If
            Return placeHolder
        End Function

        ''' <summary>
        ''' Attaches seven children in a fixed order, and __Render__control2 renders them by those
        ''' positions. Inserting or reordering a child here means updating the indices there.
        ''' </summary>
        Private Function __BuildControl__control2() As HtmlHead
            Dim headCtl As New HtmlHead("head")
            Dim parser As IParserAccessor = headCtl
            parser.AddParsedSubObject(__BuildControl__control3())
            parser.AddParsedSubObject(__BuildControl__control4())
            parser.AddParsedSubObject(__BuildControl__control5())
            parser.AddParsedSubObject(__BuildControl__control6())
            parser.AddParsedSubObject(__BuildControl__control7())
            parser.AddParsedSubObject(__BuildControl__control8())
            parser.AddParsedSubObject(__BuildControlhead())
            ' With a render delegate set, the head renders through __Render__control2 instead of
            ' just rendering its children. This is how resource markup and the session value get
            ' placed between them.
            headCtl.SetRenderMethodDelegate(New RenderMethod(AddressOf __Render__control2))
            Return headCtl
        End Function

        ''' <summary>
        ''' Renders children 0 to 5, then the resource markup with the session's OutletCode between
        ''' two slices, and the head placeholder last. That order puts anything a content page adds
        ''' to the head after the master's own links and styles.
        ''' </summary>
        Private Sub __Render__control2(__w As HtmlTextWriter, parameterContainer As Control)
            parameterContainer.Controls(0).RenderControl(__w)
            parameterContainer.Controls(1).RenderControl(__w)
            parameterContainer.Controls(2).RenderControl(__w)
            parameterContainer.Controls(3).RenderControl(__w)
            parameterContainer.Controls(4).RenderControl(__w)
            parameterContainer.Controls(5).RenderControl(__w)
            ' The head markup comes from consecutive slices of one resource. The first slice is 0
            ' to 158, and 158 + 585 = 743 is where the form's first slice begins. Changing
            ' any slice length moves every later offset.
            Me.WriteUTF8ResourceString(__w, 0, 158, True)
            ' Written as is. A missing OutletCode entry (Nothing) writes nothing, leaving the two
            ' slices adjacent.
            __w.Write(Me.Session("OutletCode"))
            Me.WriteUTF8ResourceString(__w, 158, 585, True)
            parameterContainer.Controls(6).RenderControl(__w)
        End Sub

        ''' <summary>
        ''' Form child 0. InitializeAsUserControl ties the user control created in code to the page
        ''' before its ID and CurrentModule are set.
        ''' </summary>
        Private Function __BuildControlalert1() As uicomponents_alerts_ascx
            Dim alertCtl As New uicomponents_alerts_ascx()
            alert1 = alertCtl
            alertCtl.InitializeAsUserControl(Me.Page)
            alertCtl.ID = "alert1"
            alertCtl.CurrentModule = "NS"
            Return alertCtl
        End Function

        ''' <summary>
        ''' Form children 1 to 3 are the hospital name, hospital address and module title headings.
        ''' The first two are built with no text, while the title carries fixed text.
        ''' </summary>
        Private Function __BuildControllblHospital() As HtmlGenericControl
            Dim ctl As New HtmlGenericControl("h1")
            lblHospital = ctl
            CType(ctl, IAttributeAccessor).SetAttribute("class", "HospName")
            ctl.ID = "lblHospital"
            CType(ctl, IAttributeAccessor).SetAttribute("style", "margin:0px;margin-top:5px;")
            Return ctl
        End Function

        Private Function __BuildControllblHospitalAddress() As HtmlGenericControl
            Dim ctl As New HtmlGenericControl("h2")
            lblHospitalAddress = ctl
            CType(ctl, IAttributeAccessor).SetAttribute("class", "HospAddress")
            CType(ctl, IAttributeAccessor).SetAttribute("style", "margin:0px")
            ctl.ID = "lblHospitalAddress"
            Return ctl
        End Function

        Private Function __BuildControllblModuleTitle() As HtmlGenericControl
            Dim ctl As New HtmlGenericControl("h1")
            lblModuleTitle = ctl
            ctl.ID = "lblModuleTitle"
            CType(ctl, IAttributeAccessor).SetAttribute("class", "ModuleName")
            CType(ctl, IAttributeAccessor).SetAttribute("style", "margin:0px")
            Dim parser As IParserAccessor = ctl
            parser.AddParsedSubObject(New LiteralControl("Nursing Station"))
            Return ctl
        End Function

        ''' <summary>
        ''' Form child 4: a div holding a menu icon image and the word Menu as one literal.
        ''' </summary>
        Private Function __BuildControldivHomeMenu() As HtmlGenericControl
            Dim ctl As New HtmlGenericControl("div")
            divHomeMenu = ctl
            ctl.ID = "divHomeMenu"
            Dim parser As IParserAccessor = ctl
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                <img src=""../img/CommonMenuSeletorWhite.png"" style=""vertical-align: middle; height: 20px; padding-right: 5px;"">Menu" & vbCrLf & "            "))
            Return ctl
        End Function

        ''' <summary>
        ''' Form child 5: a span whose default text is "All Stations ", with the trailing space kept
        ''' in the literal.
        ''' </summary>
        Private Function __BuildControllblNSList() As HtmlGenericControl
            Dim ctl As New HtmlGenericControl("span")
            lblNSList = ctl
            ctl.ID = "lblNSList"
            CType(ctl, IAttributeAccessor).SetAttribute("class", "DropDownPanel")
            CType(ctl, IAttributeAccessor).SetAttribute("style", "margin-top:3px;margin-left: 10px;")
            CType(ctl, IAttributeAccessor).SetAttribute("title", "Click here to change nursing station")
            Dim parser As IParserAccessor = ctl
            parser.AddParsedSubObject(New LiteralControl("All Stations "))
            Return ctl
        End Function

        ''' <summary>
        ''' Form child 6: a shadowed div with a red left border, holding only whitespace when built.
        ''' </summary>
        Private Function __BuildControldivDocSel() As HtmlGenericControl
            Dim ctl As New HtmlGenericControl("div")
            divDocSel = ctl
            ctl.ID = "divDocSel"
            CType(ctl, IAttributeAccessor).SetAttribute("class", "LGShadow")
            CType(ctl, IAttributeAccessor).SetAttribute("style", "left: 9px; border-left: 2px solid red;")
            Dim parser As IParserAccessor = ctl
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "            "))
            Return ctl
        End Function

        ''' <summary>
        ''' Form child 7. It shows "Select An Outlet" by default, and clicking it runs the
        ''' client-side ChangeNSOutlet function.
        ''' </summary>
        Private Function __BuildControllbloutletName() As HtmlGenericControl
            Dim ctl As New HtmlGenericControl("span")
            lbloutletName = ctl
            ctl.ID = "lbloutletName"
            CType(ctl, IAttributeAccessor).SetAttribute("class", "DropDownPanel")
            CType(ctl, IAttributeAccessor).SetAttribute("title", "Click here to change outLet")
            CType(ctl, IAttributeAccessor).SetAttribute("onclick", "ChangeNSOutlet();")
            CType(ctl, IAttributeAccessor).SetAttribute("style", "margin-left: 10px;")
            Dim parser As IParserAccessor = ctl
            parser.AddParsedSubObject(New LiteralControl("Select An Outlet"))
            Return ctl
        End Function

        ''' <summary>
        ''' Form children 8 to 10 are hidden inputs built as server controls. Their values post back
        ''' and can be read on the server, unlike the plain hdnNSCode input that __Renderform1
        ''' writes as literal markup.
        ''' </summary>
        Private Function __BuildControlhdnNurseCode() As HtmlInputHidden
            Dim hidden As New HtmlInputHidden()
            hdnNurseCode = hidden
            CType(hidden, IAttributeAccessor).SetAttribute("type", "hidden")
            hidden.ID = "hdnNurseCode"
            Return hidden
        End Function

        Private Function __BuildControlhdnNotification() As HtmlInputHidden
            Dim hidden As New HtmlInputHidden()
            hdnNotification = hidden
            CType(hidden, IAttributeAccessor).SetAttribute("type", "hidden")
            hidden.ID = "hdnNotification"
            Return hidden
        End Function

        Private Function __BuildControlhidoutCode() As HtmlInputHidden
            Dim hidden As New HtmlInputHidden()
            hidoutCode = hidden
            hidden.ID = "hidoutCode"
            CType(hidden, IAttributeAccessor).SetAttribute("type", "hidden")
            Return hidden
        End Function

        ''' <summary>
        ''' Form child 11: a section containing an empty divMenuGroup div, with a white background
        ''' and no top margin set inline.
        ''' </summary>
        Private Function __BuildControlmenuContainer() As HtmlGenericControl
            Dim ctl As New HtmlGenericControl("section")
            menuContainer = ctl
            CType(ctl, IAttributeAccessor).SetAttribute("class", "ac-container")
            ctl.ID = "menuContainer"
            CType(ctl, IAttributeAccessor).SetAttribute("style", "margin-top: 0px;background-color:White;")
            Dim parser As IParserAccessor = ctl
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbCrLf & vbCrLf & "           <div class='divMenuGroup'>" & vbCrLf & vbCrLf & "          </div>" & vbCrLf & vbTab & vbTab))
            Return ctl
        End Function

        ''' <summary>
        ''' Form child 12: the toolbar user control, initialized against the page and then set to
        ''' autohide and show captions.
        ''' </summary>
        Private Function __BuildControlToolBar1() As uicomponents_toolbar_ascx
            Dim toolBarCtl As New uicomponents_toolbar_ascx()
            ToolBar1 = toolBarCtl
            toolBarCtl.InitializeAsUserControl(Me.Page)
            toolBarCtl.ID = "ToolBar1"
            toolBarCtl.Autohide = True
            toolBarCtl.ShowCaption = True
            Return toolBarCtl
        End Function

        ''' <summary>
        ''' Form child 13: same pattern as the head placeholder, keyed "ContentPlaceHolder1". When
        ''' no template is supplied, the placeholder renders only whitespace.
        ''' </summary>
        Private Function __BuildControlContentPlaceHolder1() As ContentPlaceHolder
            Dim placeHolder As New ContentPlaceHolder()
            ContentPlaceHolder1 = placeHolder
            placeHolder.ID = "ContentPlaceHolder1"
            If ContentTemplates IsNot Nothing Then
                __Template_ContentPlaceHolder1 = CType(ContentTemplates("ContentPlaceHolder1"), ITemplate)
            End If
            If __Template_ContentPlaceHolder1 IsNot Nothing Then
                InstantiateInContentPlaceHolder(placeHolder, __Template_ContentPlaceHolder1)
            Else
                Dim parser As IParserAccessor = placeHolder
                parser.AddParsedSubObject(New LiteralControl(vbCrLf & "            "))
            End If
            Return placeHolder
        End Function

        ''' <summary>
        ''' Form child 14. EnablePageMethods lets client script call the page's shared methods
        ''' marked as web methods. The manager sits inside form1 because a ScriptManager must be
        ''' within a server form.
        ''' </summary>
        Private Function __BuildControlScriptManager1() As ScriptManager
            Dim manager As New ScriptManager()
            ScriptManager1 = manager
            manager.ID = "ScriptManager1"
            manager.EnablePageMethods = True
            Return manager
        End Function

        ''' <summary>
        ''' Form child 15. ApplyStyleSheetSkin runs first, so the explicit settings after it take
        ''' precedence over theme skin values. AutoPostBack submits the form whenever the selection
        ''' changes.
        ''' </summary>
        Private Function __BuildControlDdlOutLet() As DropDownList
            Dim dropDown As New DropDownList()
            DdlOutLet = dropDown
            dropDown.ApplyStyleSheetSkin(Me.Page)
            dropDown.ID = "DdlOutLet"
            dropDown.AutoPostBack = True
            CType(dropDown, IAttributeAccessor).SetAttribute("class", "chooseCombo")
            CType(dropDown, IAttributeAccessor).SetAttribute("Style", "width: 100%;")
            Return dropDown
        End Function

        ''' <summary>
        ''' Adds sixteen children whose positions, 0 to 15, are the indices __Renderform1 uses. The
        ''' comment on each builder gives its position.
        ''' </summary>
        Private Function __BuildControlform1() As HtmlForm
            Dim formCtl As New HtmlForm()
            form1 = formCtl
            formCtl.ID = "form1"
            Dim parser As IParserAccessor = formCtl
            parser.AddParsedSubObject(__BuildControlalert1())
            parser.AddParsedSubObject(__BuildControllblHospital())
            parser.AddParsedSubObject(__BuildControllblHospitalAddress())
            parser.AddParsedSubObject(__BuildControllblModuleTitle())
            parser.AddParsedSubObject(__BuildControldivHomeMenu())
            parser.AddParsedSubObject(__BuildControllblNSList())
            parser.AddParsedSubObject(__BuildControldivDocSel())
            parser.AddParsedSubObject(__BuildControllbloutletName())
            parser.AddParsedSubObject(__BuildControlhdnNurseCode())
            parser.AddParsedSubObject(__BuildControlhdnNotification())
            parser.AddParsedSubObject(__BuildControlhidoutCode())
            parser.AddParsedSubObject(__BuildControlmenuContainer())
            parser.AddParsedSubObject(__BuildControlToolBar1())
            parser.AddParsedSubObject(__BuildControlContentPlaceHolder1())
            parser.AddParsedSubObject(__BuildControlScriptManager1())
            parser.AddParsedSubObject(__BuildControlDdlOutLet())
            ' Same delegate mechanism as the head. Without it the form would render only its
            ' children and none of the surrounding layout markup.
            formCtl.SetRenderMethodDelegate(New RenderMethod(AddressOf __Renderform1))
            Return formCtl
        End Function

        ''' <summary>
        ''' Interleaves literal markup, resource slices, AssemblyInfo values and session values with
        ''' children 0 to 15 in index order. UserRealName, UserName and Designation are read from
        ''' the session during render, so the session must hold them by then.
        ''' </summary>
        Private Sub __Renderform1(__w As HtmlTextWriter, parameterContainer As Control)
            __w.Write(vbCrLf & "        ")
            parameterContainer.Controls(0).RenderControl(__w)
            __w.Write(vbCrLf & "        <div id=""DivTopHeader"" class=""TopHeader"">" & vbCrLf & "            <div id=""DivProductLogo"">" & vbCrLf & "               <img src=""../Img/")
            ' The logo file name comes from AssemblyInfo and is placed inside the ../Img/ path of
            ' the img tag.
            __w.Write(Global.AssemblyInfo.GetProductLogo())
            __w.Write(""" id=""imgProdLogo"" style=""height: 57px; padding: 3px 8px;"" border=""0"" />" & vbCrLf & "            </div>" & vbCrLf & "            <div id=""DivHospitalInfo"">" & vbCrLf & "                ")
            parameterContainer.Controls(1).RenderControl(__w)
            __w.Write(vbCrLf & "                ")
            parameterContainer.Controls(2).RenderControl(__w)
            __w.Write(vbCrLf & "                ")
            parameterContainer.Controls(3).RenderControl(__w)
            ' Form slices continue the same resource: 743 + 93 = 836, 836 + 151 = 987,
            ' 987 + 113 = 1100, 1100 + 28 = 1128, 1128 + 114 = 1242. They end at 1242 +
            ' 41 = 1283.
            Me.WriteUTF8ResourceString(__w, 743, 93, True)
            parameterContainer.Controls(4).RenderControl(__w)
            __w.Write(vbCrLf & "            <div id=""divnotification"" class=""MaxLimit"" style=""display: none; position: absolute; z-index: 1000; border-radius: 25px 25px 25px 25px; box-shadow: 0px 1px 5px 2px rgb(252, 232, 8);"">" & vbCrLf & "            </div>" & vbCrLf & "            ")
            parameterContainer.Controls(5).RenderControl(__w)
            __w.Write("            " & vbCrLf & "            <span class=""Spacer""></span>" & vbCrLf & "            ")
            parameterContainer.Controls(6).RenderControl(__w)
            __w.Write(vbCrLf & "            <input type=""hidden"" id=""hdnNSCode"" />" & vbCrLf & "            <div id=""DivServerTime"">" & vbCrLf & "                <span id=""spnServerDate"" class=""ServerDate"">" & vbCrLf & "                            ")
            ' Invariant culture keeps English day and month names whatever the server culture. The
            ' pattern gives a two-digit day, the full weekday, the abbreviated month and a
            ' four-digit year, all from the server clock at render time.
            __w.Write(Date.Today.ToString("dd dddd, MMM yyyy", CultureInfo.InvariantCulture))
            __w.Write("</span>" & vbCrLf & "                <span id=""spnServerTime"" class=""ServerTime"">" & vbCrLf & "                            ")
            ' Twelve-hour clock with an AM/PM marker, so 14:05 on the server renders as 02:05 PM.
            __w.Write(Date.Now.ToString("hh:mm tt", CultureInfo.InvariantCulture))
            __w.Write("</span>" & vbCrLf & "            </div>" & vbCrLf & "            <div style=""float: left; margin-left: 10px;"">" & vbCrLf & "                <div style=""display: inline-block;margin-top: 3px;"">" & vbCrLf & "                        ")
            parameterContainer.Controls(7).RenderControl(__w)
            Me.WriteUTF8ResourceString(__w, 836, 151, True)
            ' Uses UserRealName when it has non-blank text, otherwise UserName, then proper-cases
            ' it, so "NURSE ONE" becomes "Nurse One". IIf evaluates both branches, and
            ' UserRealName.ToString() requires that session entry to exist.
            __w.Write(StrConv(CStr(IIf(Me.Session("UserRealName").ToString().Trim().Length > 0, Me.Session("UserRealName"), Me.Session("UserName"))), VbStrConv.ProperCase))
            Me.WriteUTF8ResourceString(__w, 987, 113, True)
            ' The same display name is written a second time, in the gap between the next two
            ' resource slices.
            __w.Write(StrConv(CStr(IIf(Me.Session("UserRealName").ToString().Trim().Length > 0, Me.Session("UserRealName"), Me.Session("UserName"))), VbStrConv.ProperCase))
            __w.Write("</span><br />" & vbCrLf & "                        <span class=""TextNormal"">" & vbCrLf & "                            ")
            ' The designation is proper-cased the same way as the name, with no fallback to
            ' another value.
            __w.Write(StrConv(CStr(Me.Session("Designation")), VbStrConv.ProperCase))
            Me.WriteUTF8ResourceString(__w, 1100, 28, True)
            parameterContainer.Controls(8).RenderControl(__w)
            __w.Write(vbCrLf & "                ")
            parameterContainer.Controls(9).RenderControl(__w)
            __w.Write(vbCrLf & "            </div>" & vbCrLf & "        </div>" & vbCrLf & "        ")
            ' The server-side hidden outlet code input sits after the header block closes, just
            ' before the menu markup from the next resource slice.
            parameterContainer.Controls(10).RenderControl(__w)
            Me.WriteUTF8ResourceString(__w, 1128, 114, True)
            parameterContainer.Controls(11).RenderControl(__w)
            __w.Write(vbCrLf & "        </div>" & vbCrLf & "        </div>" & vbCrLf & "         ")
            ' The toolbar renders outside the header and menu divs, directly above the div that
            ' wraps the main content placeholder.
            parameterContainer.Controls(12).RenderControl(__w)
            __w.Write(vbCrLf & "        <div>       " & vbCrLf & "            ")
            parameterContainer.Controls(13).RenderControl(__w)
            __w.Write(vbCrLf & "        </div>" & vbCrLf & "        <div id=""FooterDiv"" class='")
            ' Both the footer's class attribute and its note come from AssemblyInfo, so the
            ' footer's styling follows whatever GetLicenseType returns.
            __w.Write(Global.AssemblyInfo.GetLicenseType())
            __w.Write("'>" & vbCrLf & "            <p>" & vbCrLf & "               ")
            __w.Write(Global.AssemblyInfo.GetApplicationFooterNote())
            Me.WriteUTF8ResourceString(__w, 1242, 41, True)
            ' The script manager renders after the footer markup, following the content
            ' placeholder in document order.
            parameterContainer.Controls(14).RenderControl(__w)
            ' The outlet drop-down is wrapped in a div titled Select Outlet. Its display: none
            ' keeps it hidden unless client script changes that style.
            __w.Write(vbCrLf & "        <div id=""NursingStationSelect"" title=""Select Outlet"" style=""display: none"">" & vbCrLf & "            <table width=""100%"">" & vbCrLf & "                <tr>" & vbCrLf & "                    <td width=""100%"">" & vbCrLf & "                        ")
            parameterContainer.Controls(15).RenderControl(__w)
            __w.Write(vbCrLf & "                    </td>" & vbCrLf & "                </tr>" & vbCrLf & "            </table>" & vbCrLf & "        </div>" & vbCrLf & "    ")
        End Sub

        ''' <summary>
        ''' Assembles the whole document: the doctype and html opening as one literal, then the
        ''' head, the body opening, the form and the closing tags. The head and form are the only
        ''' server containers, and everything outside them is fixed text.
        ''' </summary>
        Private Sub __BuildControlTree(__ctrl As ns_nurseshome_master)
            Dim parser As IParserAccessor = __ctrl
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbCrLf & "<!DOCTYPE html PUBLIC ""-//W3C//DTD XHTML 1.0 Transitional//EN"" ""http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd"">" & vbCrLf & "<html xmlns=""http://www.w3.org/1999/xhtml"">" & vbCrLf))
            parser.AddParsedSubObject(__BuildControl__control2())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "<body>" & vbCrLf & "    "))
            parser.AddParsedSubObject(__BuildControlform1())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "</body>" & vbCrLf & "</html>" & vbCrLf))
        End Sub

        ''' <summary>
        ''' Base initialization runs first. The resource pointer is then set before the tree is
        ''' built, so every slice the render delegates later write by offset comes from that
        ''' resource.
        ''' </summary>
        Protected Overrides Sub FrameworkInitialize()
            MyBase.FrameworkInitialize()
            Me.SetStringResourcePointer(__stringResource, 0)
            __BuildControlTree(Me)
        End Sub
    End Class
End Namespace
