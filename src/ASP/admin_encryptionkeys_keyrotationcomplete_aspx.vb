Namespace ASP
    ''' <summary>
    ''' Builds the whole page in code rather than from markup: the builder functions each create one
    ''' control, store it in its member field, add its children in render order, and return it to
    ''' the builder of its parent.
    ''' </summary>
    Public Class admin_encryptionkeys_keyrotationcomplete_aspx
        Inherits Global.admin_encryptionkeys_keyrotationcomplete

        ''' <summary>
        ''' Shared by every instance of the page type. Once True, later constructors skip reading
        ''' the resource and building the dependency list.
        ''' </summary>
        Private Shared __initialized As Boolean
        ''' <summary>
        ''' Holds the page's string resource. FrameworkInitialize hands it to
        ''' SetStringResourcePointer, and the offsets passed to CreateResourceBasedLiteralControl
        ''' index into it.
        ''' </summary>
        Private Shared __stringResource As Object
        ''' <summary>
        ''' Wrapped dependency list that FrameworkInitialize registers on each instance through
        ''' AddWrappedFileDependencies.
        ''' </summary>
        Private Shared __fileDependencies As Object

        <DebuggerNonUserCode()>
        Public Sub New()
            ' The static fields are filled once per type: the first construction reads the string
            ' resource and file dependencies, and later instances reuse them.
            Me.AppRelativeVirtualPath = "~/admin/encryptionkeys/keyrotationcomplete.aspx"
            If Not __initialized Then
                __stringResource = Me.ReadStringResource()
                ' An upper bound of 1 gives two slots: the markup file and its code-behind file.
                Dim dependencies(1) As String
                dependencies(0) = "~/admin/encryptionkeys/keyrotationcomplete.aspx"
                dependencies(1) = "~/admin/encryptionkeys/keyrotationcomplete.aspx.vb"
                ' Stored in wrapped form because AddWrappedFileDependencies, not the plain string
                ' array, is what FrameworkInitialize consumes.
                __fileDependencies = GetWrappedFileDependencies(dependencies)
                __initialized = True
            End If
        End Sub

        ''' <summary>
        ''' False turns off name-based event wiring. Page_Load runs through its Handles clause
        ''' instead.
        ''' </summary>
        Protected Overrides ReadOnly Property SupportAutoEvents() As Boolean
            Get
                Return False
            End Get
        End Property

        <DebuggerNonUserCode()>
        Private Function __BuildControl__control2() As System.Web.UI.HtmlControls.HtmlLink
            Dim styleLink As New System.Web.UI.HtmlControls.HtmlLink()
            styleLink.Href = "~/App_Themes/stylesheet-8000.css"
            ' HtmlLink exposes only Href as a typed property, so rel and type go in as plain
            ' attributes.
            DirectCast(styleLink, System.Web.UI.IAttributeAccessor).SetAttribute("rel", "stylesheet")
            DirectCast(styleLink, System.Web.UI.IAttributeAccessor).SetAttribute("type", "text/css")
            Return styleLink
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControl__control3() As System.Web.UI.HtmlControls.HtmlTitle
            ' Returns a title element with no text of its own.
            Dim pageTitle As New System.Web.UI.HtmlControls.HtmlTitle()
            Return pageTitle
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControllitHead() As System.Web.UI.WebControls.Literal
            Dim headLiteral As New System.Web.UI.WebControls.Literal()
            ' Assigning the field here lets Page_Load write litHead.Text into this same instance.
            ' It renders inside head after the title.
            litHead = headLiteral
            headLiteral.ID = "litHead"
            Return headLiteral
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlHead1() As System.Web.UI.HtmlControls.HtmlHead
            ' The "head" argument is the tag name the control renders.
            Dim pageHead As New System.Web.UI.HtmlControls.HtmlHead("head")
            ' Sets the field before the ID and children, so the field already points at this
            ' instance while its children are added.
            Head1 = pageHead
            pageHead.ID = "Head1"
            ' The stylesheet link is built first so that it is the head's first child, ahead of
            ' the scripts that follow.
            Dim styleLink As System.Web.UI.HtmlControls.HtmlLink = __BuildControl__control2()
            Dim pageTitle As System.Web.UI.HtmlControls.HtmlTitle
            Dim headLiteral As System.Web.UI.WebControls.Literal
            ' Children render in the order added: stylesheet, scripts, title, litHead, then the
            ' resource text.
            Dim parser As System.Web.UI.IParserAccessor = pageHead
            parser.AddParsedSubObject(styleLink)
            ' These script paths start with "/" and resolve from the site root, not the
            ' application path as "~" does.
            parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "<script type=""text/javascript"" src=""/App_JScript/jquery-1.9.1.min.js""></script>" & vbCrLf & "<script type=""text/javascript"" src=""/App_JScript/cs_library-8000.min.js""></script>" & vbCrLf))
            pageTitle = __BuildControl__control3()
            parser.AddParsedSubObject(pageTitle)
            headLiteral = __BuildControllitHead()
            parser.AddParsedSubObject(headLiteral)
            ' Takes characters 0 to 1468 of the string resource. The panel's block starts at 1469,
            ' where this one ends.
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(0, 1469, True))
            Return pageHead
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlRadStyleSheetManager1() As Telerik.Web.UI.RadStyleSheetManager
            Dim styleSheetManager As New Telerik.Web.UI.RadStyleSheetManager()
            ' The instance is kept in its field so other page code can reach it after the tree is
            ' built.
            RadStyleSheetManager1 = styleSheetManager
            styleSheetManager.ID = "RadStyleSheetManager1"
            Return styleSheetManager
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlRadScriptManager1() As Telerik.Web.UI.RadScriptManager
            Dim scriptManager As New Telerik.Web.UI.RadScriptManager()
            RadScriptManager1 = scriptManager
            scriptManager.ID = "RadScriptManager1"
            ' Value in seconds: 3600 allows asynchronous postbacks up to one hour.
            scriptManager.AsyncPostBackTimeout = 3600
            Return scriptManager
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlRadAjaxManager1() As Telerik.Web.UI.RadAjaxManager
            Dim ajaxManager As New Telerik.Web.UI.RadAjaxManager()
            RadAjaxManager1 = ajaxManager
            ' Skins from the page's style sheet theme are applied before the explicit settings
            ' below, so those settings override any skin value.
            ajaxManager.ApplyStyleSheetSkin(Me)
            ajaxManager.ID = "RadAjaxManager1"
            ' Goes into the control's attribute collection as text rather than a typed property.
            ' It matches the script manager's 3600-second value.
            DirectCast(ajaxManager, System.Web.UI.IAttributeAccessor).SetAttribute("AsyncPostBackTimeout", "3600")
            Return ajaxManager
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlImage1() As System.Web.UI.WebControls.Image
            Dim keyImage As New System.Web.UI.WebControls.Image()
            ' Keeps the image in its field, as the other builders do for their named controls.
            Image1 = keyImage
            keyImage.ApplyStyleSheetSkin(Me)
            keyImage.ID = "Image1"
            ' The "~" prefix is resolved against the application path when the image renders.
            keyImage.ImageUrl = "~/images/black-keyrotation-16.png"
            keyImage.ImageAlign = System.Web.UI.WebControls.ImageAlign.Baseline
            Return keyImage
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlStartButton() As System.Web.UI.WebControls.LinkButton
            Dim startLink As New System.Web.UI.WebControls.LinkButton()
            StartButton = startLink
            startLink.ApplyStyleSheetSkin(Me)
            startLink.ID = "StartButton"
            startLink.CssClass = "stLink2"
            ' Turning off validation means a click never runs page validators before the postback.
            startLink.CausesValidation = False
            ' Sends the top-level window to the site root, so navigation leaves any enclosing
            ' frame.
            startLink.OnClientClick = "top.document.location.href='/';"
            DirectCast(startLink, System.Web.UI.IAttributeAccessor).SetAttribute("style", "margin-right: 20px;")
            Dim parser As System.Web.UI.IParserAccessor = startLink
            ' The only child of the link, so it becomes the visible link text.
            parser.AddParsedSubObject(New System.Web.UI.LiteralControl("Start Passwordstate"))
            Return startLink
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlMainPanel() As Telerik.Web.UI.RadAjaxPanel
            Dim ajaxPanel As New Telerik.Web.UI.RadAjaxPanel()
            MainPanel = ajaxPanel
            ajaxPanel.ApplyStyleSheetSkin(Me)
            ajaxPanel.ID = "MainPanel"
            ajaxPanel.CssClass = "mainPanel"
            Dim keyImage As System.Web.UI.WebControls.Image
            Dim startLink As System.Web.UI.WebControls.LinkButton
            Dim parser As System.Web.UI.IParserAccessor = ajaxPanel
            ' Opens three divs: innerPageContainer, paddingContainer and title. The literal after
            ' the start button closes all three.
            parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "        <div id=""innerPageContainer"" class=""innerPageContainer"" style=""overflow: visible;"">" & vbCrLf & "            <div id=""paddingContainer"" class=""paddingContainer"">" & vbCrLf & "    <div class=""title"">"))
            keyImage = __BuildControlImage1()
            parser.AddParsedSubObject(keyImage)
            ' Reads 867 characters from offset 1469, directly after the head's 1469-character
            ' block.
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(1469, 867, True))
            startLink = __BuildControlStartButton()
            parser.AddParsedSubObject(startLink)
            ' Its three closing div tags balance the three opened before the image. For example,
            ' the first closes the title div and the last closes innerPageContainer.
            parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                        " & vbCrLf & "            <br /><br /><br />" & vbCrLf & "        </div>" & vbCrLf & "        " & vbCrLf & "        </div>" & vbCrLf & "            </div>" & vbCrLf & "        "))
            Return ajaxPanel
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlform1() As System.Web.UI.HtmlControls.HtmlForm
            Dim mainForm As New System.Web.UI.HtmlControls.HtmlForm()
            form1 = mainForm
            mainForm.ID = "form1"
            Dim styleSheetManager As Telerik.Web.UI.RadStyleSheetManager
            Dim scriptManager As Telerik.Web.UI.RadScriptManager
            Dim ajaxManager As Telerik.Web.UI.RadAjaxManager
            Dim ajaxPanel As Telerik.Web.UI.RadAjaxPanel
            Dim parser As System.Web.UI.IParserAccessor = mainForm
            parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "        "))
            ' The style sheet manager and the script manager are added before the ajax manager and
            ' the panel, which rely on a script manager already being in the page.
            styleSheetManager = __BuildControlRadStyleSheetManager1()
            parser.AddParsedSubObject(styleSheetManager)
            parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "        "))
            scriptManager = __BuildControlRadScriptManager1()
            parser.AddParsedSubObject(scriptManager)
            parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "    "))
            ajaxManager = __BuildControlRadAjaxManager1()
            parser.AddParsedSubObject(ajaxManager)
            ' Opens outerPageContainer around the ajax panel. The literal after the panel closes
            ' it.
            parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "       <div id=""outerPageContainer"" class=""outerPageContainer"">" & vbCrLf & "        "))
            ajaxPanel = __BuildControlMainPanel()
            parser.AddParsedSubObject(ajaxPanel)
            parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "        </div>" & vbCrLf & "    "))
            Return mainForm
        End Function

        <DebuggerNonUserCode()>
        Private Sub __BuildControlTree(ByVal __ctrl As admin_encryptionkeys_keyrotationcomplete_aspx)
            ' Always forces view state encryption for this page.
            __ctrl.ViewStateEncryptionMode = System.Web.UI.ViewStateEncryptionMode.Always
            ' Runs before any control is created, so the request's culture is already set while
            ' the tree is built.
            InitializeCulture()
            Dim pageHead As System.Web.UI.HtmlControls.HtmlHead
            Dim mainForm As System.Web.UI.HtmlControls.HtmlForm
            Dim parser As System.Web.UI.IParserAccessor = __ctrl
            ' The doctype and the opening html tag come first because children render in the order
            ' they are added.
            parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & vbCrLf & "<!DOCTYPE html>" & vbCrLf & vbCrLf & "<html xmlns=""http://www.w3.org/1999/xhtml"">" & vbCrLf))
            ' Building the head here runs its nested builders: link, title, litHead, then the
            ' resource text.
            pageHead = __BuildControlHead1()
            parser.AddParsedSubObject(pageHead)
            parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "<body>" & vbCrLf & "    "))
            ' The form contains everything in the body, including the managers and the ajax panel.
            mainForm = __BuildControlform1()
            parser.AddParsedSubObject(mainForm)
            ' Closes body and html opened in the earlier literals.
            parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "</body>" & vbCrLf & "</html>" & vbCrLf & vbCrLf))
        End Sub

        <DebuggerNonUserCode()>
        Protected Overrides Sub FrameworkInitialize()
            ' The base initialization runs first. Only then are the resource pointer and the tree
            ' set up on this instance.
            MyBase.FrameworkInitialize()
            ' Must come before __BuildControlTree. The head and panel builders read ranges of this
            ' resource (0 to 1468, and 867 characters from 1469), and without the pointer those
            ' reads would have no source.
            Me.SetStringResourcePointer(__stringResource, 0)
            __BuildControlTree(Me)
            ' Uses the list built once in the constructor, so each instance registers the same two
            ' files.
            AddWrappedFileDependencies(__fileDependencies)
            ' Turns on request validation for later reads of form, query string and cookies in
            ' this request.
            Request.ValidateInput()
        End Sub

        <DebuggerNonUserCode()>
        Public Overrides Function GetTypeHashCode() As Integer
            ' A fixed constant, so every instance of this type returns the same value.
            Return 1369646341
        End Function

        <DebuggerNonUserCode()>
        Public Overrides Sub ProcessRequest(ByVal requestContext As System.Web.HttpContext)
            ' The base ProcessRequest runs the page life cycle, which calls FrameworkInitialize
            ' above before the request is handled.
            MyBase.ProcessRequest(requestContext)
        End Sub

    End Class
End Namespace
