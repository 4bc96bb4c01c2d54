Imports Cylaza.Sysatro.CAS.Domain
Imports Cylaza.Sysatro.CAS.Core
Imports System.Data.SqlClient
Imports System.Web
Imports System.Text
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web.UI.HtmlControls.HtmlGenericControl
Imports System.Data

Partial Public Class NS_NursesHome
    Inherits System.Web.UI.MasterPage
    ''' <summary>
    ''' Builds the shared frame around the nurse station pages: the hospital name and address, a
    ''' doctor switch list, the outlet dropdown, and the menu and toolbar buttons allowed for the
    ''' signed-in user. On first load, hospital info and the outlet list are filled before the
    ''' outlet check. If LoadOutLetList finds no outlets, the current outlet is not looked up.
    ''' Otherwise the session outlet is named, or the browser is asked to pick one. The menu is
    ''' rebuilt on every request. Choosing an outlet writes it and its pharmacy codes to session,
    ''' then reloads the same URL so everything renders for the new outlet.
    ''' </summary>
    Dim _NurseStationBll As New NurseStationBLL
    Dim _DtOutlet As New DataTable
    ''' <summary>
    ''' Only LoadOutLetList sets this, to "Y", and only when it gets no outlets. That method runs
    ''' only on first load and the field starts at "N" on each request, so on postbacks the outlet
    ''' lookup below always runs.
    ''' </summary>
    Dim _OutletCheck As String = "N"
    Protected Sub Page_Load(sender As Object, e As System.EventArgs) Handles Me.Load

        If Len(Session("UserCode")) <= 0 Then
        End If
        If (Not IsPostBack) Then
            ' FillHospitalInfo reads the nurse code back from this hidden field, so this
            ' assignment has to come before that call.
            hdnNurseCode.Value = Session("UserName")
            FillHospitalInfo()
            LoadOutLetList()
            Dim ObjSettings As New NurseStationDto
            Dim NuBll As New NurseStationBLL
            ObjSettings = NuBll.GetNurseParam(Session("OutletCode"))
            ' Copies the outlet's notification setting into a hidden field, where client script
            ' can read it.
            Me.hdnNotification.Value = ObjSettings.ENABLENOTIFICATION

        End If
        ' Runs on postbacks as well as first loads, so the menu and toolbar are rebuilt on every
        ' request.
        LoadMenu()
        If _OutletCheck = "Y" Then
        Else
            Try
                Dim LabResultBll As New LabResultBLL
                ' If HoCode is missing from session, ToString fails here; the Catch below logs the
                ' error and the outlet label is left unset.
                Session("LbCode") = LabResultBll.GetLabOutLet(Session("HoCode").ToString.Trim()).Trim()
                If Len(Session("OutletCode")) > 0 Then
                    LoadOutLets(Session("OutletCode"))
                    hidoutCode.Value = Session("OutletCode")
                    ' The display name comes from a separate outlet list fetched with "C" as the
                    ' first argument, while LoadOutLets passes an empty first argument.
                    _DtOutlet = _NurseStationBll.GetOutlets("C", "N", "NS", "")
                    Dim Oulabel As String = ""
                    If Not hidoutCode.Value = "" And _DtOutlet.Rows.Count > 0 Then
                        ' With hidoutCode "12", the filter is OU_CODE='12' and the first match's
                        ' OUC_DESC becomes the label. If nothing matches, the label is cleared to
                        ' an empty string.
                        If _DtOutlet.Select("OU_CODE='" + hidoutCode.Value + "'").Length > 0 Then
                            Oulabel = _DtOutlet.Select("OU_CODE='" + hidoutCode.Value + "'")(0)("OUC_DESC")
                        End If
                    End If
                    lbloutletName.InnerText = Oulabel
                Else
                    ' With no outlet in session, LoadOutLets asks the browser to choose one,
                    ' provided any outlets exist.
                    LoadOutLets()
                End If

            Catch ex As Exception
                Dim GenFn As New GenFunction
                GenFn.AddToLogFile("Method : " & System.Reflection.MethodInfo.GetCurrentMethod().Name & " , Exception: " & ex.Message & " Exception Path : " & HttpContext.Current.Request.RawUrl, ex, "", "")
            End Try
        End If

    End Sub
    Private Sub FillHospitalInfo()
        Dim DoctorBll As New DoctorBLL, DocDto As New DoctorDto
        Dim HospBll As New HospitalBLL, HospDto As New HospitalDto
        Dim MultiHospitalBLL As New MultiHospitalBLL
        Dim SplBll As New SpecialityBLL, SplDto As New SpecialityDto
        Dim dtMH As DataTable
        Dim Cri As New Criteria
        ' An empty Criteria is passed, and only the first hospital record returned is used.
        HospDto = HospBll.Retrieve(Cri).ElementAtOrDefault(0)
        Me.alert1.PingInterval = HospDto.UserLoginValidityIntervel
        ' A non-central hospital shows its own name and address parts. A central one looks up the
        ' multi-hospital row for the session's HoCode instead.
        If HospDto.CentralHospital = False Then
            lblHospital.InnerText = HospDto.HospitalName
            Dim Address As String = ""
            ' Blank parts are skipped so no stray separators appear; parts "Main St", "", "North"
            ' give "Main St, North".
            If HospDto.HospitalAddress1.Trim.Length > 0 Then
                Address = HospDto.HospitalAddress1.Trim
            End If
            If HospDto.HospitalAddress2.Trim.Length > 0 Then
                If Address.Length > 0 Then
                    Address = Address & ", " & HospDto.HospitalAddress2.Trim
                Else
                    Address = HospDto.HospitalAddress2.Trim
                End If
            End If
            If HospDto.HospitalAddress3.Trim.Length > 0 Then
                If Address.Length > 0 Then
                    Address = Address & ", " & HospDto.HospitalAddress3.Trim
                Else
                    Address = HospDto.HospitalAddress3.Trim
                End If
            End If
            If HospDto.HospitalAddress4.Trim.Length > 0 Then
                If Address.Length > 0 Then
                    Address = Address & ", " & HospDto.HospitalAddress4.Trim
                Else
                    Address = HospDto.HospitalAddress4.Trim
                End If
            End If
            lblHospitalAddress.InnerText = Address
        Else
            ' The same Criteria object is reused, so it is cleared before the MH_Code filter is
            ' added.
            Cri.Clear()
            Cri.Add("MH_Code", "=", Session("HoCode").ToString(), "")
            dtMH = MultiHospitalBLL.RetrieveAsDt(Cri)
            Dim chars() As Char = {","}
            If (Not IsNothing(dtMH)) AndAlso (dtMH.Rows.Count > 0) Then
                lblHospital.InnerText = dtMH.Rows(0)("MultiHospitalName")
                Dim Address As String = ""
                ' Only DBNull parts are skipped here, so an empty string still gets a ", "
                ' separator. For example, "A" then "" gives "A, ", which the trim at the end
                ' reduces to "A".
                If IsDBNull(dtMH.Rows(0)("MultiAddress1")) = False Then
                    Address = dtMH.Rows(0)("MultiAddress1")
                End If
                If IsDBNull(dtMH.Rows(0)("MultiAddress2")) = False Then
                    If Address.Length > 0 Then
                        Address = Address & ", " & dtMH.Rows(0)("MultiAddress2")
                    Else
                        Address = dtMH.Rows(0)("MultiAddress2")
                    End If
                End If
                If IsDBNull(dtMH.Rows(0)("MultiAddress3")) = False Then
                    If Address.Length > 0 Then
                        Address = Address & ", " & dtMH.Rows(0)("MultiAddress3")
                    Else
                        Address = dtMH.Rows(0)("MultiAddress3")
                    End If
                End If
                If IsDBNull(dtMH.Rows(0)("MultiAddress4")) = False Then
                    If Address.Length > 0 Then
                        Address = Address & ", " & dtMH.Rows(0)("MultiAddress4")
                    Else
                        Address = dtMH.Rows(0)("MultiAddress4")
                    End If
                End If

                ' Trim removes trailing spaces and then TrimEnd removes trailing commas: "A, "
                ' becomes "A," and then "A".
                lblHospitalAddress.InnerText = Address.Trim.TrimEnd(chars)
            End If
        End If

        Dim NurseCode As String = hdnNurseCode.Value
        ' On first load this field holds the session user name, so the label depends on whether
        ' that name is set.
        If Len(NurseCode) > 0 Then
            lblNSList.InnerText = "All Stations"
        Else
            lblNSList.InnerText = "Default NS is not set for this user. Go to settings menu to set it."
        End If

        Dim SettingsBll As New SettingsBLL
        Dim DtDoctors As New DataTable, divHTML As String = "", Selected As String = ""

        DtDoctors = SettingsBll.GetMarkedDoctors(Session("UserCode"), "", "", "")
        ' The doctor switch box is built only when more than one marked doctor is returned; with
        ' one or none, divDocSel keeps its existing content.
        If DtDoctors.Rows.Count > 1 Then
            divHTML = "<ul>" &
                          "<span class='DocSelTitle'>Change Doctor</span> " &
                          "<img id='imgDocClose' src='../Img/whiteclose.png' title='Close' class='BoxClose'>"

            ' Rows are sorted by DOC_NAME. A row whose DO_CODE equals the nurse code is marked
            ' Active, and each name is proper-cased, so "ABC DEF" becomes "Dr. Abc Def".
            For Each row As DataRow In DtDoctors.Select("", "DOC_NAME")
                If row("DO_CODE") = NurseCode Then
                    Selected = " class='Active' "
                Else
                    Selected = ""
                End If
                divHTML = divHTML &
                            "<li data-docode=" & row("DO_CODE") & "><a href='#' " & Selected & " >Dr. " & StrConv(Trim(row("DOC_NAME")), vbProperCase) & "</a></li>"
            Next

            divHTML += "</ul>"
            divDocSel.InnerHtml = divHTML
        End If

    End Sub
    ''' <summary>
    ''' Returns True once the menu is built, or False after logging any exception. The Page_Load
    ''' caller ignores the result.
    ''' </summary>
    Private Function LoadMenu() As Boolean
        Dim MenuBll As New MenuBLL, DtMenu As New DataTable
        Try

            DtMenu = MenuBll.GetUserMenuData(Session("HoCode"), Session("UserCode"), Session("UserName"), "NS", "R", "MM")
            If DtMenu.Rows.Count > 0 Then
                RunScript("$('#divHomeMenu').show();", True)
            End If

            ' The group id starts at 0, so the first row always opens a group and no closing tags
            ' are written before it. Groups are split whenever MenuGroupId changes between rows,
            ' so rows need to arrive ordered by group; a group id that comes back later opens a
            ' second block.
            Dim currentMenuGroup As Integer
            Dim MenuHtml As New StringBuilder
            Dim MenuUrl As String = ""

            Dim ButtonList As New List(Of ToolBarButton)
            For Each row As DataRow In DtMenu.Select
                If currentMenuGroup <> row.Item("MenuGroupId") Then
                    If currentMenuGroup > 0 Then
                        MenuHtml.AppendLine("</article>")
                        MenuHtml.AppendLine("</div>")
                    End If
                    MenuHtml.AppendLine("<div class='divMenuGroup'>")
                    ' Every group's radio input shares the name 'accordion', so only one group can
                    ' be checked at a time.
                    MenuHtml.AppendLine("<input id='ac-" & row.Item("MenuGroupId") & "' name='accordion' type='radio' />")
                    MenuHtml.AppendLine("<label class='GroupTitle' for='ac-" & row.Item("MenuGroupId") & "'>" & row.Item("MenuGroup") & "</label>")
                    MenuHtml.AppendLine("<article class='ac-medium'>")
                End If
                MenuUrl = row.Item("MenuUrl")
                ' If the URL already has a query string, "&" is appended and placeholders are
                ' replaced with session values; otherwise "?" is appended. For example,
                ' "Rep.aspx?ou=@Ou_Code" with outlet 5 becomes "Rep.aspx?ou=5&Nsubmenuid=…".
                If (row.Item("MenuUrl").ToString().IndexOf("?") > -1) Then
                    MenuUrl = row.Item("MenuUrl") & "&"
                    MenuUrl = MenuUrl.Replace("@Ou_Code", Session("OutletCode"))
                    MenuUrl = MenuUrl.Replace("@usercode", Session("UserCode"))
                    MenuUrl = MenuUrl.Replace("@username", Session("UserName"))
                    MenuUrl = MenuUrl.Replace("@HoCode", Session("HoCode"))

                Else
                    MenuUrl = row.Item("MenuUrl") & "?"
                End If

                MenuUrl = MenuUrl & "Nsubmenuid=" & row("MenuId")
                ' The Code parameter is added only for rows whose ReportCode is above zero.
                If (row("ReportCode") > 0) Then
                    MenuUrl = MenuUrl & "&Code=" & row("ReportCode")
                End If
                MenuUrl = MenuUrl + "&Submenuid=" & row("MenuGroupId")
                MenuUrl = MenuUrl + "&Module=" & row("Module")
                MenuUrl = MenuUrl + "&CMenuUniqueId=" & row("CMENU_UNIQUEID")

                ' The ExtUrl class is added only when "exturl" appears after the first character
                ' of the lowercased URL.
                MenuHtml.AppendLine("<div id='" & row("MenuId") & "' name= '" & row("CMENU_UNIQUEID") & "'  data-url='" & MenuUrl & "' class='SMenu " & IIf(MenuUrl.ToLower.IndexOf("exturl") > 0, "ExtUrl", "") & "'>" & row.Item("MenuName") & "</div>")

                ' Toolbar buttons reuse the same finished URL and menu id as the menu entry.
                If row.Item("WMC_TOOLBUTTON") = "Y" Then
                    Dim _tB As New ToolBarButton
                    _tB.ButtonCaption = row.Item("MenuName")
                    _tB.ButtonUrl = MenuUrl
                    _tB.ButtonId = row.Item("MenuId")
                    _tB.ButtonTooltip = row.Item("MenuName")
                    ButtonList.Add(_tB)
                End If
                currentMenuGroup = row.Item("MenuGroupId")
            Next
            If currentMenuGroup > 0 Then
                MenuHtml.AppendLine("</article>")
                MenuHtml.AppendLine("</div>")
            End If
            If DtMenu.Rows.Count > 0 Then
                Me.menuContainer.InnerHtml = MenuHtml.ToString
                Me.divHomeMenu.Visible = True
            Else
                Me.menuContainer.InnerHtml = "<div style='margin-top:10px;padding-left:10px;font-size:12px;'>There is no menu available for you. You have no rights !</div>"
                Me.divHomeMenu.Visible = False
            End If
            ' The toolbar always gets the list, even an empty one, so no buttons from before
            ' remain.
            Me.ToolBar1.ToolButtonList = ButtonList

            Return True
        Catch ex As Exception
            Dim GenFn As New GenFunction
            GenFn.AddToLogFile("Method : " & System.Reflection.MethodInfo.GetCurrentMethod().Name & " , Exception: " & ex.Message & " Exception Path : " & HttpContext.Current.Request.RawUrl, ex, "", "")
            Return False
        End Try

    End Function
    ''' <summary>
    ''' With no code, the browser is asked to choose an outlet whenever any outlets exist. With a
    ''' code, it is asked only when the lookup for that code returns no rows.
    ''' </summary>
    Private Sub LoadOutLets(Optional oucode As String = "")
        Dim NurseStationBll As New NurseStationBLL, DtNS As New DataTable
        DtNS = NurseStationBll.GetOutlets("", "N", "NS", oucode)
        If oucode = "" Then
            If DtNS.Rows.Count > 0 Then
                RunScript("ChangeNSOutlet();", True)
            End If
        Else
            If DtNS.Rows.Count = 0 Then
                RunScript("ChangeNSOutlet();", True)
            End If
        End If
    End Sub
    ''' <summary>
    ''' Outlets are bound by description and OU_Code, and the "--Select--" item with value "0" is
    ''' inserted at the top even when nothing was bound.
    ''' </summary>
    Private Sub LoadOutLetList(Optional oucode As String = "")
        Dim NurseStationBll As New NurseStationBLL, DtNS As New DataTable
        Try

            DtNS = NurseStationBll.GetOutlets("", "N", "NS", "")
            If DtNS.Rows.Count > 0 Then
                DdlOutLet.DataSource = DtNS
                DdlOutLet.DataTextField = "OUC_DESC"
                DdlOutLet.DataValueField = "OU_Code"
                DdlOutLet.DataBind()
            Else
                _OutletCheck = "Y"
            End If

            DdlOutLet.Items.Insert(0, New System.Web.UI.WebControls.ListItem("--Select--", "0"))
        Catch ex As Exception
            Dim GenFn As New GenFunction
            GenFn.AddToLogFile("Method : " & System.Reflection.MethodInfo.GetCurrentMethod().Name & " , Exception: " & ex.Message & " Exception Path : " & HttpContext.Current.Request.RawUrl, ex, "", "")
        End Try
    End Sub
    Private Sub RunScript(ByVal Script As String, Optional addScriptTag As Boolean = False)
        If addScriptTag Then
            ' Wrapping the script in a document-ready handler makes it wait until the page's
            ' elements exist.
            Script = "$(document).ready(function() {   " &
                    Script & "});"
        End If
        ' The key combines the current second with Rnd(1500). This keeps several scripts
        ' registered in one request from sharing a key, since a repeated key for the same type
        ' would be ignored.
        ScriptManager.RegisterClientScriptBlock(Me, Me.GetType(), DateTime.Now.ToString("yyyyMMddHHmmss") & Rnd(1500), Script, True)
    End Sub
    Protected Sub DdlOutLet_SelectedIndexChanged(sender As Object, e As System.EventArgs) Handles DdlOutLet.SelectedIndexChanged
        ' The session outlet must be set before LoadNSSettings, which reads it. The redirect comes
        ' last because it ends the response.
        Session("OutletCode") = DdlOutLet.SelectedValue
        LoadNSSettings()
        Response.Redirect(Request.RawUrl)
    End Sub
    Private Sub LoadNSSettings()
        Try
            Dim ObjSettings As New NurseStationDto
            Dim NuBll As New NurseStationBLL
            ObjSettings = NuBll.GetNurseParam(Session("OutletCode"))
            ' Only non-empty codes are copied. An outlet without pharmacy codes leaves the earlier
            ' PHCode and PHCounter values in session.
            If Not ObjSettings.OU_PHCODE = "" Then
                Session("PHCode") = ObjSettings.OU_PHCODE
            End If
            If Not ObjSettings.CN_PHCODE = "" Then
                Session("PHCounter") = ObjSettings.CN_PHCODE
            End If

        Catch ex As Exception
            Dim GenFn As New GenFunction
            GenFn.AddToLogFile("Method : " & System.Reflection.MethodInfo.GetCurrentMethod().Name & " , Exception: " & ex.Message & " Exception Path : " & HttpContext.Current.Request.RawUrl, ex, "", "")
        End Try
    End Sub
End Class
