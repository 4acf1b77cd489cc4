' Builds the control tree for the "~/Default.aspx" page and writes its HTML on top of the `index`
' base class. The constructor reads the page's shared string resource and file dependencies once
' per process. `FrameworkInitialize` then points the page at that resource and builds the tree: a
' head holding a title, and a form of skinned panels, each wrapping one label, button, menu or
' status control. The two render delegates write the fixed markup around those children by
' position, so they rely on the exact order in which the builders add controls.
Imports System.Web.UI
Imports System.Web.UI.HtmlControls
Imports System.Web.UI.WebControls

Namespace ASP
<System.Runtime.CompilerServices.CompilerGlobalScope()> _
Public Class default_aspx
    Inherits index

    ''' <summary>
    ''' Shared by every instance, so the resource read and dependency wrapping in the constructor
    ''' happen only for the first instance created.
    ''' </summary>
    Private Shared __initialized As Boolean
    ''' <summary>
    ''' Holds the page's string resource; `CreateResourceBasedLiteralControl` slices markup out of
    ''' it once `SetStringResourcePointer` has pointed the page at it.
    ''' </summary>
    Private Shared __stringResource As Object
    Private Shared __fileDependencies As Object

    ''' <summary>
    ''' Runs on every request, but only the first instance fills the shared fields; later instances
    ''' reuse them.
    ''' </summary>
    Public Sub New()
        Me.AppRelativeVirtualPath = "~/Default.aspx"
        If Not __initialized Then
            __stringResource = Me.ReadStringResource()
            ' `dependencies(1)` declares an upper bound of 1, which gives two slots: the markup
            ' file and its code file.
            Dim dependencies(1) As String
            dependencies(0) = "~/Default.aspx"
            dependencies(1) = "~/Default.aspx.vb"
            __fileDependencies = Me.GetWrappedFileDependencies(dependencies)
            __initialized = True
        End If
        ' The timeout is measured in seconds and is set outside the one-time block, so it applies
        ' to every request served by this page.
        Server.ScriptTimeout = 30000000
    End Sub

    ''' <summary>
    ''' Returning False means handlers such as Page_Load are not wired up by name; any handler must
    ''' be attached explicitly.
    ''' </summary>
    Protected Overrides ReadOnly Property SupportAutoEvents() As Boolean
        Get
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Builds the page title from one literal, so the title becomes `Controls(0)` of the head.
    ''' </summary>
    Private Function __BuildControl__control3() As HtmlTitle
        Dim ctrl As New HtmlTitle()
        Dim parser As IParserAccessor = ctrl
        parser.AddParsedSubObject(New LiteralControl("Contoso Web Shop - Intelligent Internet Design"))
        Return ctrl
    End Function

    Private Function __BuildControl__control2() As HtmlHead
        Dim ctrl As New HtmlHead("head")
        Dim title As HtmlTitle = __BuildControl__control3()
        Dim parser As IParserAccessor = ctrl
        parser.AddParsedSubObject(title)
        ' The delegate replaces default child rendering for the head, so only what
        ' `__Render__control2` writes is emitted.
        ctrl.SetRenderMethodDelegate(New RenderMethod(AddressOf __Render__control2))
        Return ctrl
    End Function

    ''' <summary>
    ''' Renders the title, which is the head's only parsed child and sits at index 0, then appends
    ''' `Meta_Tags` from the base class right after it, inside the head.
    ''' </summary>
    Private Sub __Render__control2(ByVal __w As HtmlTextWriter, ByVal parameterContainer As Control)
        parameterContainer.Controls(0).RenderControl(__w)
        __w.Write(Meta_Tags)
    End Sub

    ''' <summary>
    ''' Each builder stores the new control in the page's field before anything else, so code in the
    ''' base class can reach it through that field.
    ''' </summary>
    Private Function __BuildControlAdText() As Label
        Dim ctrl As New Label()
        AdText = ctrl
        ' The skin is applied before ID and the explicit sizes are set, so values set afterwards
        ' win over the skin.
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "AdText"
        Return ctrl
    End Function

    ''' <summary>
    ''' The ad panel is 80 pixels high, stretches to 100 percent width and is centered.
    ''' </summary>
    Private Function __BuildControlAdPanel() As Panel
        Dim ctrl As New Panel()
        AdPanel = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "AdPanel"
        Dim child As Label
        Dim parser As IParserAccessor
        ctrl.Height = New Unit(80.0R, UnitType.Pixel)
        ctrl.HorizontalAlign = HorizontalAlign.Center
        ctrl.Width = New Unit(100.0R, UnitType.Percentage)
        parser = ctrl
        ' Takes 551 characters of markup starting at offset 0 of the string resource. This works
        ' only because `FrameworkInitialize` set the resource pointer before building the tree.
        parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(0, 551, True))
        child = __BuildControlAdText()
        parser.AddParsedSubObject(child)
        ' Closes a `div` that the resource markup opened before `AdText`, so the label ends up
        ' inside that element.
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "            </div>" & vbCrLf & "        "))
        Return ctrl
    End Function

    ''' <summary>
    ''' Unlike the other controls, the template control gets no skin; only its ID and its content
    ''' path "~/content_template.htm" are set.
    ''' </summary>
    Private Function __BuildControlTemplate1() As Global.Jalmera.Net.Template
        Dim ctrl As New Global.Jalmera.Net.Template()
        Template1 = ctrl
        ctrl.ID = "Template1"
        ctrl.path = "~/content_template.htm"
        Dim parser As IParserAccessor = ctrl
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "        "))
        Return ctrl
    End Function

    Private Function __BuildControlLabel1() As Label
        Dim ctrl As New Label()
        Label1 = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "Label1"
        ctrl.Text = "Label"
        Return ctrl
    End Function

    ''' <summary>
    ''' Like the other `tem_` panels here, this one is 50 by 125 pixels. It holds a whitespace
    ''' literal followed by one child control.
    ''' </summary>
    Private Function __BuildControltem_content() As Panel
        Dim ctrl As New Panel()
        tem_content = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "tem_content"
        Dim child As Label
        Dim parser As IParserAccessor
        ctrl.Height = New Unit(50.0R, UnitType.Pixel)
        ctrl.Width = New Unit(125.0R, UnitType.Pixel)
        parser = ctrl
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "            "))
        child = __BuildControlLabel1()
        parser.AddParsedSubObject(child)
        Return ctrl
    End Function

    Private Function __BuildControllblTitle() As Label
        Dim ctrl As New Label()
        lblTitle = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "lblTitle"
        Return ctrl
    End Function

    Private Function __BuildControltem_title() As Panel
        Dim ctrl As New Panel()
        tem_title = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "tem_title"
        Dim child As Label
        Dim parser As IParserAccessor
        ctrl.Height = New Unit(50.0R, UnitType.Pixel)
        ctrl.Width = New Unit(125.0R, UnitType.Pixel)
        parser = ctrl
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "            "))
        child = __BuildControllblTitle()
        parser.AddParsedSubObject(child)
        Return ctrl
    End Function

    Private Function __BuildControllblContent1() As Label
        Dim ctrl As New Label()
        lblContent1 = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "lblContent1"
        Return ctrl
    End Function

    ''' <summary>
    ''' This panel and the next two start with Visible set to False. They are therefore not rendered
    ''' unless something sets them visible later in the request.
    ''' </summary>
    Private Function __BuildControltem_content1() As Panel
        Dim ctrl As New Panel()
        tem_content1 = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "tem_content1"
        Dim child As Label
        Dim parser As IParserAccessor
        ctrl.Height = New Unit(50.0R, UnitType.Pixel)
        ctrl.Visible = False
        ctrl.Width = New Unit(125.0R, UnitType.Pixel)
        parser = ctrl
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "            "))
        child = __BuildControllblContent1()
        parser.AddParsedSubObject(child)
        Return ctrl
    End Function

    Private Function __BuildControllblContent2() As Label
        Dim ctrl As New Label()
        lblContent2 = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "lblContent2"
        Return ctrl
    End Function

    Private Function __BuildControltem_content2() As Panel
        Dim ctrl As New Panel()
        tem_content2 = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "tem_content2"
        Dim child As Label
        Dim parser As IParserAccessor
        ctrl.Height = New Unit(50.0R, UnitType.Pixel)
        ctrl.Visible = False
        ctrl.Width = New Unit(125.0R, UnitType.Pixel)
        parser = ctrl
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "            "))
        child = __BuildControllblContent2()
        parser.AddParsedSubObject(child)
        Return ctrl
    End Function

    Private Function __BuildControllblContent3() As Label
        Dim ctrl As New Label()
        lblContent3 = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "lblContent3"
        Return ctrl
    End Function

    Private Function __BuildControltem_content3() As Panel
        Dim ctrl As New Panel()
        tem_content3 = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "tem_content3"
        Dim child As Label
        Dim parser As IParserAccessor
        ctrl.Height = New Unit(50.0R, UnitType.Pixel)
        ctrl.Visible = False
        ctrl.Width = New Unit(125.0R, UnitType.Pixel)
        parser = ctrl
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "            "))
        child = __BuildControllblContent3()
        parser.AddParsedSubObject(child)
        Return ctrl
    End Function

    ''' <summary>
    ''' The menu control gets no skin and no properties besides its ID.
    ''' </summary>
    Private Function __BuildControlTwoColorsMenu1() As Global.OboutInc.TwoColorsMenu.TwoColorsMenu
        Dim ctrl As New Global.OboutInc.TwoColorsMenu.TwoColorsMenu()
        TwoColorsMenu1 = ctrl
        ctrl.ID = "TwoColorsMenu1"
        Return ctrl
    End Function

    Private Function __BuildControltem_navbar() As Panel
        Dim ctrl As New Panel()
        tem_navbar = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "tem_navbar"
        Dim child As Global.OboutInc.TwoColorsMenu.TwoColorsMenu
        Dim parser As IParserAccessor
        ctrl.Height = New Unit(50.0R, UnitType.Pixel)
        ctrl.Width = New Unit(125.0R, UnitType.Pixel)
        parser = ctrl
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "            "))
        child = __BuildControlTwoColorsMenu1()
        parser.AddParsedSubObject(child)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "        "))
        Return ctrl
    End Function

    ''' <summary>
    ''' The image button has no image URL or handler set here. Anything it shows or does must come
    ''' from the skin or from elsewhere.
    ''' </summary>
    Private Function __BuildControlBuyNowButton() As ImageButton
        Dim ctrl As New ImageButton()
        BuyNowButton = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "BuyNowButton"
        Return ctrl
    End Function

    Private Function __BuildControltem_BuyNow() As Panel
        Dim ctrl As New Panel()
        tem_BuyNow = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "tem_BuyNow"
        Dim child As ImageButton
        Dim parser As IParserAccessor
        ctrl.Height = New Unit(50.0R, UnitType.Pixel)
        ctrl.Width = New Unit(125.0R, UnitType.Pixel)
        parser = ctrl
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "            "))
        child = __BuildControlBuyNowButton()
        parser.AddParsedSubObject(child)
        Return ctrl
    End Function

    Private Function __BuildControlAddToCartButton() As ImageButton
        Dim ctrl As New ImageButton()
        AddToCartButton = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "AddToCartButton"
        Return ctrl
    End Function

    Private Function __BuildControltem_AddToCart() As Panel
        Dim ctrl As New Panel()
        tem_AddToCart = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "tem_AddToCart"
        Dim child As ImageButton
        Dim parser As IParserAccessor
        ctrl.Height = New Unit(50.0R, UnitType.Pixel)
        ctrl.Width = New Unit(125.0R, UnitType.Pixel)
        parser = ctrl
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "            "))
        child = __BuildControlAddToCartButton()
        parser.AddParsedSubObject(child)
        Return ctrl
    End Function

    Private Function __BuildControlCheckOutButton() As ImageButton
        Dim ctrl As New ImageButton()
        CheckOutButton = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "CheckOutButton"
        Return ctrl
    End Function

    Private Function __BuildControltem_CheckOut() As Panel
        Dim ctrl As New Panel()
        tem_CheckOut = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "tem_CheckOut"
        Dim child As ImageButton
        Dim parser As IParserAccessor
        ctrl.Height = New Unit(50.0R, UnitType.Pixel)
        ctrl.Width = New Unit(125.0R, UnitType.Pixel)
        parser = ctrl
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "            "))
        child = __BuildControlCheckOutButton()
        parser.AddParsedSubObject(child)
        Return ctrl
    End Function

    Private Function __BuildControlLoginStatus1() As LoginStatus
        Dim ctrl As New LoginStatus()
        LoginStatus1 = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "LoginStatus1"
        Return ctrl
    End Function

    Private Function __BuildControltem_login() As Panel
        Dim ctrl As New Panel()
        tem_login = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "tem_login"
        Dim child As LoginStatus
        Dim parser As IParserAccessor
        ctrl.Height = New Unit(50.0R, UnitType.Pixel)
        ctrl.Width = New Unit(125.0R, UnitType.Pixel)
        parser = ctrl
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "            "))
        child = __BuildControlLoginStatus1()
        parser.AddParsedSubObject(child)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "        "))
        Return ctrl
    End Function

    ''' <summary>
    ''' The search text box and the search button share one panel, added in that order and with no
    ''' whitespace between them.
    ''' </summary>
    Private Function __BuildControltxtSearch() As TextBox
        Dim ctrl As New TextBox()
        txtSearch = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "txtSearch"
        Return ctrl
    End Function

    Private Function __BuildControlButton1() As Button
        Dim ctrl As New Button()
        Button1 = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "Button1"
        ctrl.Text = "Search"
        Return ctrl
    End Function

    ''' <summary>
    ''' Unlike the other `tem_` panels, the search panel gets no height or width.
    ''' </summary>
    Private Function __BuildControltem_search() As Panel
        Dim ctrl As New Panel()
        tem_search = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "tem_search"
        Dim searchBox As TextBox
        Dim searchButton As Button
        Dim parser As IParserAccessor = ctrl
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "            "))
        searchBox = __BuildControltxtSearch()
        parser.AddParsedSubObject(searchBox)
        searchButton = __BuildControlButton1()
        parser.AddParsedSubObject(searchButton)
        Return ctrl
    End Function

    ''' <summary>
    ''' Adds the panels to the form in the order they render: ad, template, content, title, content
    ''' 1 to 3, navbar, buy now, add to cart, check out, login, search. Whitespace literals sit
    ''' between them.
    ''' </summary>
    Private Function __BuildControlform1() As HtmlForm
        Dim ctrl As New HtmlForm()
        form1 = ctrl
        ctrl.ID = "form1"
        Dim adPanelControl, addToCartPanel, checkOutPanel, loginPanel, searchPanel As Panel
        Dim templateControl As Global.Jalmera.Net.Template
        Dim contentPanel, titlePanel, content1Panel, content2Panel, content3Panel, navbarPanel, buyNowPanel As Panel
        Dim parser As IParserAccessor = ctrl
        parser.AddParsedSubObject(New LiteralControl("    " & vbCrLf & "        "))
        adPanelControl = __BuildControlAdPanel()
        parser.AddParsedSubObject(adPanelControl)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "        "))
        templateControl = __BuildControlTemplate1()
        parser.AddParsedSubObject(templateControl)
        ' The non-breaking space renders as visible text between the template control and the
        ' content panel.
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "        &nbsp;" & vbCrLf & "        "))
        contentPanel = __BuildControltem_content()
        parser.AddParsedSubObject(contentPanel)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "        "))
        titlePanel = __BuildControltem_title()
        parser.AddParsedSubObject(titlePanel)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "        "))
        content1Panel = __BuildControltem_content1()
        parser.AddParsedSubObject(content1Panel)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "        "))
        content2Panel = __BuildControltem_content2()
        parser.AddParsedSubObject(content2Panel)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "        "))
        content3Panel = __BuildControltem_content3()
        parser.AddParsedSubObject(content3Panel)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "        "))
        navbarPanel = __BuildControltem_navbar()
        parser.AddParsedSubObject(navbarPanel)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "        "))
        buyNowPanel = __BuildControltem_BuyNow()
        parser.AddParsedSubObject(buyNowPanel)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "        "))
        addToCartPanel = __BuildControltem_AddToCart()
        parser.AddParsedSubObject(addToCartPanel)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "        "))
        checkOutPanel = __BuildControltem_CheckOut()
        parser.AddParsedSubObject(checkOutPanel)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "        "))
        loginPanel = __BuildControltem_login()
        parser.AddParsedSubObject(loginPanel)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "        "))
        searchPanel = __BuildControltem_search()
        parser.AddParsedSubObject(searchPanel)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "    "))
        Return ctrl
    End Function

    ''' <summary>
    ''' Adds exactly two children to the page, the head and then the form. `__Render__control1`
    ''' relies on them being at indexes 0 and 1.
    ''' </summary>
    Private Sub __BuildControlTree(ByVal __ctrl As default_aspx)
        ' Called first, so the culture is set before any control in the tree is created.
        InitializeCulture()
        Dim headControl As HtmlHead = __BuildControl__control2()
        Dim formControl As HtmlForm
        Dim parser As IParserAccessor = __ctrl
        parser.AddParsedSubObject(headControl)
        formControl = __BuildControlform1()
        parser.AddParsedSubObject(formControl)
        ' With this delegate set, the page renders only what `__Render__control1` writes, not its
        ' child collection directly.
        __ctrl.SetRenderMethodDelegate(New RenderMethod(AddressOf __Render__control1))
    End Sub

    ''' <summary>
    ''' Writes the XHTML doctype and the opening `html` tag, then the head (index 0). Next come
    ''' `&lt;body&gt;`, the base class's `Branding` value and the form (index 1), and finally the
    ''' closing tags. Adding a control to the page ahead of these two would shift the indexes and
    ''' render the wrong controls.
    ''' </summary>
    Private Sub __Render__control1(ByVal __w As HtmlTextWriter, ByVal parameterContainer As Control)
        __w.Write(vbCrLf & vbCrLf & "<!DOCTYPE html PUBLIC ""-//W3C//DTD XHTML 1.0 Transitional//EN"" ""http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd"">" & vbCrLf & vbCrLf & "<html xmlns=""http://www.w3.org/1999/xhtml"" >" & vbCrLf)
        parameterContainer.Controls(0).RenderControl(__w)
        __w.Write(vbCrLf & "<body>" & vbCrLf)
        __w.Write(Branding)
        __w.Write(vbCrLf & "    ")
        parameterContainer.Controls(1).RenderControl(__w)
        __w.Write(vbCrLf & "</body>" & vbCrLf & "</html>" & vbCrLf)
    End Sub

    ''' <summary>
    ''' The order matters. The resource pointer must be set before the tree is built, because the ad
    ''' panel reads markup from it.
    ''' </summary>
    Protected Overrides Sub FrameworkInitialize()
        MyBase.FrameworkInitialize()
        Me.SetStringResourcePointer(__stringResource, 0)
        __BuildControlTree(Me)
        ' Registers the two wrapped paths from the constructor as dependencies of this page.
        AddWrappedFileDependencies(__fileDependencies)
        ' After this call, the form, query string and cookie collections are checked for dangerous
        ' input when they are read. A failing value raises an exception at that point.
        Request.ValidateInput()
    End Sub

    ''' <summary>
    ''' Returns a fixed constant, so every instance of this page type reports the same hash code.
    ''' </summary>
    Public Overrides Function GetTypeHashCode() As Integer
        Return -1785792437
    End Function

    ''' <summary>
    ''' Adds no behavior of its own; it hands the whole request to the base page's processing.
    ''' </summary>
    Public Overrides Sub ProcessRequest(ByVal context As System.Web.HttpContext)
        MyBase.ProcessRequest(context)
    End Sub
End Class
End Namespace
