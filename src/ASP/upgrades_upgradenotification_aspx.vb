' Builds the page tree for the upgrade notification screen on top of the inherited
' upgrades_upgradenotification class. FrameworkInitialize drives the build: it points the page at
' the shared string resource, then __BuildControlTree calls the head and form builders. Those call
' one builder per control in document order, and each builder stores its control in the matching
' inherited field. Static markup comes from inline literals or from slices of a string resource
' that the first constructor loads once for all instances. Ticking the agreement checkbox posts
' back through the AJAX manager, which refreshes the checkbox and the Start button.
Imports System.Web.UI
Imports System.Web.UI.HtmlControls

Namespace ASP
Public Class upgrades_upgradenotification_aspx
    Inherits Global.upgrades_upgradenotification

    ''' <summary>
    ''' Shared by every instance of the page, so the resource read and the dependency list are built
    ''' only once per application domain and then reused.
    ''' </summary>
    Private Shared __initialized As Boolean
    ''' <summary>
    ''' Holds the page's static markup text; CreateResourceBasedLiteralControl reads slices of it by
    ''' offset and length, so it must be set before any builder runs.
    ''' </summary>
    Private Shared __stringResource As Object
    ''' <summary>
    ''' Wrapped list of the .aspx and .vb files, which FrameworkInitialize registers with each
    ''' request.
    ''' </summary>
    Private Shared __fileDependencies As Object

    <DebuggerNonUserCode()>
    Public Sub New()
        ' Set on every instance before the shared-initialization check, because each page object
        ' needs its own virtual path.
        Me.AppRelativeVirtualPath = "~/upgrades/upgradenotification.aspx"
        If Not __initialized Then
            __stringResource = Me.ReadStringResource()
            ' Dim dependencies(1) declares upper bound 1, so the array holds exactly two entries,
            ' indices 0 and 1.
            Dim dependencies(1) As String
            dependencies(0) = "~/upgrades/upgradenotification.aspx"
            dependencies(1) = "~/upgrades/upgradenotification.aspx.vb"
            __fileDependencies = GetWrappedFileDependencies(dependencies)
            __initialized = True
        End If
    End Sub

    ''' <summary>
    ''' Returning False stops ASP.NET from wiring Page_Load-style handlers by name, so any page
    ''' event handling must be hooked up explicitly.
    ''' </summary>
    Protected Overrides ReadOnly Property SupportAutoEvents As Boolean
        Get
            Return False
        End Get
    End Property

    <DebuggerNonUserCode()>
    Private Function __BuildControl__control2() As HtmlLink
        Dim link As New HtmlLink()
        ' rel and type have no typed properties on HtmlLink, so they are written as plain
        ' attributes; the "~" in Href is resolved to an application-relative URL when rendered.
        DirectCast(link, IAttributeAccessor).SetAttribute("rel", "shortcut icon")
        DirectCast(link, IAttributeAccessor).SetAttribute("type", "image/x-icon")
        link.Href = "~/images/favicon.ico"
        Return link
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControl__control3() As HtmlLink
        Dim link As New HtmlLink()
        ' Href is set before the attributes here, unlike the favicon link; the order has no effect
        ' on the rendered tag.
        link.Href = "~/App_Themes/stylesheet-8000.css"
        DirectCast(link, IAttributeAccessor).SetAttribute("rel", "stylesheet")
        DirectCast(link, IAttributeAccessor).SetAttribute("type", "text/css")
        Return link
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControl__control4() As HtmlTitle
        ' The title is created empty; any text must be assigned later through Head1.Title or
        ' similar.
        Dim title As New HtmlTitle()
        Return title
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControllitHead() As System.Web.UI.WebControls.Literal
        Dim literal As New System.Web.UI.WebControls.Literal()
        ' The field is assigned before ID is set; the head builder adds this literal after the
        ' title, so content put into litHead renders near the end of the head.
        litHead = literal
        literal.ID = "litHead"
        Return literal
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlHead1() As HtmlHead
        ' Passing "head" as the tag name makes the control render as a head element; the children
        ' below are added in the order they appear in the markup.
        Dim head As New HtmlHead("head")
        Head1 = head
        head.ID = "Head1"
        Dim parser As IParserAccessor = head
        parser.AddParsedSubObject(__BuildControl__control2())
        parser.AddParsedSubObject(__BuildControl__control3())
        ' This literal is emitted verbatim, so its script paths are root-relative and are not
        ' resolved against the application path the way the "~" links are.
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "<script type=""text/javascript"" src=""/App_JScript/jquery-1.9.1.min.js""></script>" & vbCrLf & "<script type=""text/javascript"" src=""/App_JScript/cs_library-8000.min.js""></script>" & vbCrLf & "    "))
        parser.AddParsedSubObject(__BuildControl__control4())
        parser.AddParsedSubObject(__BuildControllitHead())
        ' First slice of the string resource: offset 0, length 685, ending at character 685, where
        ' the Build7000 slice begins.
        parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(0, 685, True))
        Return head
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlRadScriptManager1() As Telerik.Web.UI.RadScriptManager
        Dim manager As New Telerik.Web.UI.RadScriptManager()
        RadScriptManager1 = manager
        manager.ID = "RadScriptManager1"
        ' AsyncPostBackTimeout is in seconds, so 3600 lets an asynchronous postback run for up to
        ' one hour before the client treats it as timed out.
        manager.AsyncPostBackTimeout = 3600
        Return manager
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControl__control8() As Telerik.Web.UI.AjaxUpdatedControl
        Dim updated As New Telerik.Web.UI.AjaxUpdatedControl()
        updated.ControlID = "IAgreeCheckbox"
        Return updated
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControl__control9() As Telerik.Web.UI.AjaxUpdatedControl
        Dim updated As New Telerik.Web.UI.AjaxUpdatedControl()
        updated.ControlID = "StartButton"
        ' Inline render mode wraps the refreshed StartButton in an inline element instead of a
        ' block, so the button stays in line with the Print link.
        updated.UpdatePanelRenderMode = UpdatePanelRenderMode.Inline
        Return updated
    End Function

    <DebuggerNonUserCode()>
    Private Sub __BuildControl__control7(ctrl As Telerik.Web.UI.AjaxUpdatedControlsCollection)
        ' Both the checkbox itself and the Start button are refreshed whenever the checkbox
        ' triggers an AJAX request.
        ctrl.Add(__BuildControl__control8())
        ctrl.Add(__BuildControl__control9())
    End Sub

    <DebuggerNonUserCode()>
    Private Function __BuildControl__control6() As Telerik.Web.UI.AjaxSetting
        Dim setting As New Telerik.Web.UI.AjaxSetting()
        ' The checkbox is the AJAX trigger; with AutoPostBack on, each toggle becomes an
        ' asynchronous request instead of a full page reload.
        setting.AjaxControlID = "IAgreeCheckbox"
        __BuildControl__control7(setting.UpdatedControls)
        Return setting
    End Function

    <DebuggerNonUserCode()>
    Private Sub __BuildControl__control5(ctrl As Telerik.Web.UI.AjaxSettingsCollection)
        ctrl.Add(__BuildControl__control6())
    End Sub

    <DebuggerNonUserCode()>
    Private Function __BuildControlRadAjaxManager1() As Telerik.Web.UI.RadAjaxManager
        Dim manager As New Telerik.Web.UI.RadAjaxManager()
        RadAjaxManager1 = manager
        ' The theme skin is applied before the explicit properties, so values set below override
        ' anything the skin supplies.
        manager.ApplyStyleSheetSkin(Me)
        manager.ID = "RadAjaxManager1"
        ' Unlike the script manager's typed property, this timeout is stored only as a string
        ' attribute on the control.
        DirectCast(manager, IAttributeAccessor).SetAttribute("AsyncPostBackTimeout", "3600")
        __BuildControl__control5(manager.AjaxSettings)
        Return manager
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlPasswordstateLogo() As HtmlImage
        Dim logo As New HtmlImage()
        PasswordstateLogo = logo
        logo.ID = "PasswordstateLogo"
        ' The image Src is root-relative with no "~", so it is not adjusted for the application
        ' path.
        logo.Src = "/images/logos/passwordstate_logo.png"
        logo.Alt = "Passwordstate Home Page"
        DirectCast(logo, IAttributeAccessor).SetAttribute("style", "float: left; border-style: none; margin-left: -3px; padding-right: 10px;")
        Return logo
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlImage1() As System.Web.UI.WebControls.Image
        Dim img As New System.Web.UI.WebControls.Image()
        Image1 = img
        img.ApplyStyleSheetSkin(Me)
        img.ID = "Image1"
        ' ImageUrl uses "~", so unlike the logo it resolves relative to the application root.
        img.ImageUrl = "~/images/importantchanges.png"
        img.ImageAlign = System.Web.UI.WebControls.ImageAlign.Baseline
        Return img
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlBuild7000() As HtmlGenericControl
        Dim div As New HtmlGenericControl("div")
        Build7000 = div
        div.ID = "Build7000"
        ' Each Build panel starts hidden; a hidden control renders nothing, so its notice appears
        ' only if Visible is set to True before render.
        div.Visible = False
        Dim parser As IParserAccessor = div
        ' Resource slices run back to back: 685 + 2607 = 3292, where the Build7223 slice starts.
        parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(685, 2607, True))
        Return div
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlBuild7223() As HtmlGenericControl
        Dim div As New HtmlGenericControl("div")
        Build7223 = div
        div.ID = "Build7223"
        div.Visible = False
        Dim parser As IParserAccessor = div
        ' 3292 + 602 = 3894, the start of the next panel's slice.
        parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(3292, 602, True))
        Return div
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlBuild7243() As HtmlGenericControl
        Dim div As New HtmlGenericControl("div")
        Build7243 = div
        div.ID = "Build7243"
        div.Visible = False
        Dim parser As IParserAccessor = div
        ' 3894 + 646 = 4540, which is where Build7393 begins.
        parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(3894, 646, True))
        Return div
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlBuild7393() As HtmlGenericControl
        Dim div As New HtmlGenericControl("div")
        Build7393 = div
        div.ID = "Build7393"
        div.Visible = False
        Dim parser As IParserAccessor = div
        ' 4540 + 2508 = 7048, the offset used by Build7580.
        parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(4540, 2508, True))
        Return div
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlBuild7580() As HtmlGenericControl
        Dim div As New HtmlGenericControl("div")
        Build7580 = div
        div.ID = "Build7580"
        div.Visible = False
        Dim parser As IParserAccessor = div
        ' 7048 + 1354 = 8402, the offset used by Build7721.
        parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(7048, 1354, True))
        Return div
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlBuild7721() As HtmlGenericControl
        Dim div As New HtmlGenericControl("div")
        Build7721 = div
        div.ID = "Build7721"
        div.Visible = False
        Dim parser As IParserAccessor = div
        ' 8402 + 1293 = 9695, the offset used by Build8000.
        parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(8402, 1293, True))
        Return div
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlBuild8000() As HtmlGenericControl
        Dim div As New HtmlGenericControl("div")
        Build8000 = div
        div.ID = "Build8000"
        div.Visible = False
        Dim parser As IParserAccessor = div
        ' 9695 + 1399 = 11094, the offset of the first form literal that follows the AJAX manager.
        parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(9695, 1399, True))
        Return div
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlIAgreeCheckbox() As System.Web.UI.WebControls.CheckBox
        Dim box As New System.Web.UI.WebControls.CheckBox()
        IAgreeCheckbox = box
        box.ApplyStyleSheetSkin(Me)
        box.ID = "IAgreeCheckbox"
        ' AutoPostBack makes each tick or untick submit immediately; RadAjaxManager1 routes that
        ' submit as an asynchronous request.
        box.AutoPostBack = True
        box.Text = "I have read the Notifications above and understand some action may be required from me after the upgrade"
        Return box
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlPrintButton() As System.Web.UI.WebControls.LinkButton
        Dim button As New System.Web.UI.WebControls.LinkButton()
        PrintButton = button
        button.ApplyStyleSheetSkin(Me)
        button.ID = "PrintButton"
        button.CssClass = "stLink2"
        ' CausesValidation is off, so clicking does not run page validators.
        button.CausesValidation = False
        ' The client script runs on click; with no return false, the link's postback can still
        ' follow after printing.
        button.OnClientClick = "Print_Window()"
        Dim parser As IParserAccessor = button
        parser.AddParsedSubObject(New LiteralControl("Print"))
        Return button
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlStartButton() As System.Web.UI.WebControls.LinkButton
        Dim button As New System.Web.UI.WebControls.LinkButton()
        StartButton = button
        button.ApplyStyleSheetSkin(Me)
        button.ID = "StartButton"
        button.CssClass = "stLink2"
        ' Without validation, the Start postback is not blocked by validators; this button is also
        ' refreshed by the checkbox's AJAX setting.
        button.CausesValidation = False
        DirectCast(button, IAttributeAccessor).SetAttribute("style", "margin-right: 20px;")
        Dim parser As IParserAccessor = button
        parser.AddParsedSubObject(New LiteralControl("Start Passwordstate"))
        Return button
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlform1() As HtmlForm
        Dim form As New HtmlForm()
        form1 = form
        form.ID = "form1"
        Dim parser As IParserAccessor = form
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "    "))
        ' The script manager is added before the AJAX manager, the order in which the page markup
        ' declares them.
        parser.AddParsedSubObject(__BuildControlRadScriptManager1())
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "     "))
        parser.AddParsedSubObject(__BuildControlRadAjaxManager1())
        ' The slice at 11094, length 416, ends at 11510, exactly where the next slice begins.
        parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(11094, 416, True))
        parser.AddParsedSubObject(__BuildControlPasswordstateLogo())
        parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(11510, 604, True))
        parser.AddParsedSubObject(__BuildControlImage1())
        parser.AddParsedSubObject(New LiteralControl("<br />" & vbCrLf & "                    As part of the upgrade just performed, it's important you read the following information as it may require some action from you." & vbCrLf & "                    <br /><br />" & vbCrLf & "                    " & vbCrLf & "                    "))
        parser.AddParsedSubObject(__BuildControlBuild7000())
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbCrLf & "                    "))
        parser.AddParsedSubObject(__BuildControlBuild7223())
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbCrLf & "                    "))
        parser.AddParsedSubObject(__BuildControlBuild7243())
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbCrLf & "                    "))
        parser.AddParsedSubObject(__BuildControlBuild7393())
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbCrLf & "                    "))
        parser.AddParsedSubObject(__BuildControlBuild7580())
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbCrLf & "                    "))
        parser.AddParsedSubObject(__BuildControlBuild7721())
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbCrLf & "                    "))
        parser.AddParsedSubObject(__BuildControlBuild8000())
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbCrLf & "                     "))
        parser.AddParsedSubObject(__BuildControlIAgreeCheckbox())
        parser.AddParsedSubObject(New LiteralControl("<br /><br />" & vbCrLf & "                    "))
        parser.AddParsedSubObject(__BuildControlPrintButton())
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                    "))
        parser.AddParsedSubObject(__BuildControlStartButton())
        ' This closing literal finishes the form body markup after the Start button.
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                    <br /><br /><br /><br /><br />" & vbCrLf & "                </div>" & vbCrLf & "            </div>" & vbCrLf & "        </div>" & vbCrLf & "    </div>" & vbCrLf))
        Return form
    End Function

    <DebuggerNonUserCode()>
    Private Sub __BuildControlTree(ctrl As upgrades_upgradenotification_aspx)
        ' Set before any child is added, so view state for the whole tree is always encrypted.
        ctrl.ViewStateEncryptionMode = ViewStateEncryptionMode.Always
        ' Culture is set before any control is built, so every control is created under the
        ' request's culture.
        InitializeCulture()
        Dim head As HtmlHead
        Dim form As HtmlForm
        Dim parser As IParserAccessor = ctrl
        ' The doctype and opening html tag are plain text, so the head and form are the only
        ' server controls at the root besides literals.
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbCrLf & "<!DOCTYPE html>" & vbCrLf & vbCrLf & "<html xmlns=""http://www.w3.org/1999/xhtml"">" & vbCrLf))
        head = __BuildControlHead1()
        parser.AddParsedSubObject(head)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "<body>" & vbCrLf))
        form = __BuildControlform1()
        parser.AddParsedSubObject(form)
        parser.AddParsedSubObject(New LiteralControl("            " & vbCrLf & "</body>" & vbCrLf & "</html>" & vbCrLf & vbCrLf))
    End Sub

    <DebuggerNonUserCode()>
    Protected Overrides Sub FrameworkInitialize()
        MyBase.FrameworkInitialize()
        ' This must run before __BuildControlTree, because every resource-based literal reads from
        ' the pointer set here.
        Me.SetStringResourcePointer(__stringResource, 0)
        __BuildControlTree(Me)
        ' Registers the .aspx and .vb files as dependencies of this compiled page.
        AddWrappedFileDependencies(__fileDependencies)
        ' Turns on request validation for form, query string and cookie values, which is then
        ' checked when those collections are read.
        Request.ValidateInput()
    End Sub

    <DebuggerNonUserCode()>
    Public Overrides Function GetTypeHashCode() As Integer
        ' A fixed value is returned so that every instance of this page type reports the same
        ' hash, which ASP.NET uses when checking view state.
        Return -999055142
    End Function

    <DebuggerNonUserCode()>
    Public Overrides Sub ProcessRequest(context As System.Web.HttpContext)
        ' Delegates straight to the base page, which runs the full page lifecycle, including
        ' FrameworkInitialize.
        MyBase.ProcessRequest(context)
    End Sub

End Class
End Namespace
