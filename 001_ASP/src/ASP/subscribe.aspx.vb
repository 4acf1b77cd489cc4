' Builds the complete control tree of a page with a Subscribe/Unsubscribe choice, an email field
' and a telephone field: an HTML shell with a head and title, and one server form holding a
' template control, a field panel, a menu panel, a title panel and three hidden content panels.
' FrameworkInitialize starts the build through __BuildControlTree, which calls each __Build method
' in turn. Each of these creates one control, stores it in the matching page field, sets its
' properties and appends its children. The order of the AddParsedSubObject calls is the order in
' which markup and controls render. Shared fields are filled once by the first constructor run and
' reused by every later page instance.
Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.HtmlControls
Imports System.Web.UI.WebControls


Namespace ASP
<System.Runtime.CompilerServices.CompilerGlobalScope()> _
Partial Class subscribe_aspx
    Inherits contact

    ''' <summary>
    ''' Shared guard so the resource read and dependency list below run once per application domain
    ''' rather than once per request.
    ''' </summary>
    Private Shared __initialized As Boolean
    ''' <summary>
    ''' Holds the result of ReadStringResource; FrameworkInitialize hands it back to the page
    ''' through SetStringResourcePointer on every request.
    ''' </summary>
    Private Shared __stringResource As Object
    ''' <summary>
    ''' Wrapped list of the files this page depends on, built once in the constructor and attached
    ''' to each instance in FrameworkInitialize.
    ''' </summary>
    Private Shared __fileDependencies As Object

    ''' <summary>
    ''' Runs per request, but only the first instance does the shared setup; every instance sets its
    ''' own virtual path and timeout.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        Me.AppRelativeVirtualPath = "~/subscribe.aspx"
        ' The shared fields must be set before __initialized flips to True, or a later instance
        ' would skip setup and find them empty.
        If Not __initialized Then
            __stringResource = Me.ReadStringResource()
            ' Dim dependencies(1) gives two slots, indices 0 and 1, one for each file path below.
            Dim dependencies(1) As String
            dependencies(0) = "~/subscribe.aspx"
            dependencies(1) = "~/subscribe.aspx.vb"
            __fileDependencies = Me.GetWrappedFileDependencies(dependencies)
            __initialized = True
        End If
        ' Server.ScriptTimeout is in seconds and is set on every construction, outside the
        ' once-only block, because it belongs to the current request.
        Me.Server.ScriptTimeout = 30000000
    End Sub

    ''' <summary>
    ''' Returning False means page events are not wired to handlers by method name; any handler must
    ''' be attached explicitly, for example with Handles.
    ''' </summary>
    Protected Overrides ReadOnly Property SupportAutoEvents() As Boolean
        Get
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Page title element; its only child is the literal "Contact Us", so that text renders inside
    ''' the title tag.
    ''' </summary>
    Private Function __BuildControl__control3() As HtmlTitle
        Dim ctrl As HtmlTitle = New HtmlTitle()
        Dim parser As IParserAccessor = ctrl
        parser.AddParsedSubObject(New LiteralControl("Contact Us"))
        Return ctrl
    End Function

    ''' <summary>
    ''' Head control with ID "head", holding the title built just above.
    ''' </summary>
    Private Function __BuildControl__control2() As HtmlHead
        Dim ctrl As HtmlHead = New HtmlHead("head")
        Dim title As HtmlTitle = Me.__BuildControl__control3()
        Dim parser As IParserAccessor = ctrl
        parser.AddParsedSubObject(title)
        Return ctrl
    End Function

    ''' <summary>
    ''' Creates the template control, keeps it in Template1, and points its path at the app-relative
    ''' content_template.htm; its only child is whitespace.
    ''' </summary>
    Private Function __BuildControlTemplate1() As Jalmera.Net.Template
        Dim ctrl As Jalmera.Net.Template = New Jalmera.Net.Template()
        Me.Template1 = ctrl
        ctrl.ID = "Template1"
        ctrl.path = "~/content_template.htm"
        Dim parser As IParserAccessor = ctrl
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "            "))
        Return ctrl
    End Function

    ''' <summary>
    ''' Empty label at the top of the field table; it shows only the text that other code of the
    ''' page assigns to Label1.
    ''' </summary>
    Private Function __BuildControlLabel1() As Label
        Dim ctrl As Label = New Label()
        Me.Label1 = ctrl
        ' ApplyStyleSheetSkin runs before the explicit property settings in every builder here, so
        ' values set afterwards win over the theme skin.
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "Label1"
        Return ctrl
    End Function

    Private Function __BuildControl__control5() As ListItem
        Dim item As ListItem = New ListItem()
        item.Text = "Subscribe"
        Return item
    End Function

    Private Function __BuildControl__control6() As ListItem
        Dim item As ListItem = New ListItem()
        item.Text = "Unsubscribe"
        Return item
    End Function

    ''' <summary>
    ''' Fills the drop-down in order: "Subscribe" at index 0, "Unsubscribe" at index 1. With no
    ''' Value set, each item's Value reads back as its Text, and a fresh DropDownList selects index
    ''' 0, so "Subscribe" is the default.
    ''' </summary>
    Private Sub __BuildControl__control4(ByVal __ctrl As ListItemCollection)
        Dim subscribeItem As ListItem = Me.__BuildControl__control5()
        __ctrl.Add(subscribeItem)
        Dim unsubscribeItem As ListItem = Me.__BuildControl__control6()
        __ctrl.Add(unsubscribeItem)
    End Sub

    ''' <summary>
    ''' Option drop-down; its items are added through its own Items collection before the control is
    ''' returned to the panel builder.
    ''' </summary>
    Private Function __BuildControlSubject_Option() As DropDownList
        Dim ctrl As DropDownList = New DropDownList()
        Me.Subject_Option = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "Subject_Option"
        Me.__BuildControl__control4(ctrl.Items)
        Return ctrl
    End Function

    ''' <summary>
    ''' Email input, 100% wide; both validators below find it by the ID "EmailText", so renaming
    ''' this ID breaks them at runtime.
    ''' </summary>
    Private Function __BuildControlEmailText() As TextBox
        Dim ctrl As TextBox = New TextBox()
        Me.EmailText = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "EmailText"
        ctrl.Width = New Unit(100.0R, UnitType.Percentage)
        Return ctrl
    End Function

    ''' <summary>
    ''' Flags an empty email box; the ErrorMessage text is what a validation summary or the
    ''' validator itself shows.
    ''' </summary>
    Private Function __BuildControlRequiredFieldValidator2() As RequiredFieldValidator
        Dim ctrl As RequiredFieldValidator = New RequiredFieldValidator()
        Me.RequiredFieldValidator2 = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "RequiredFieldValidator2"
        ctrl.ControlToValidate = "EmailText"
        ctrl.ErrorMessage = "email address"
        ctrl.Font.Italic = True
        ctrl.Width = New Unit(152.0R, UnitType.Pixel)
        Return ctrl
    End Function

    ''' <summary>
    ''' Checks the email format only when the box is non-empty, because an empty box is left to the
    ''' required-field validator.
    ''' </summary>
    Private Function __BuildControlRegularExpressionValidator1() As RegularExpressionValidator
        Dim ctrl As RegularExpressionValidator = New RegularExpressionValidator()
        Me.RegularExpressionValidator1 = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "RegularExpressionValidator1"
        ctrl.ControlToValidate = "EmailText"
        ctrl.ErrorMessage = "Invalid address"
        ctrl.Font.Italic = True
        ctrl.ValidationExpression = "\w+([-+.']\w+)*@\w+([-.]\w+)*\.\w+([-.]\w+)*"
        ctrl.Width = New Unit(144.0R, UnitType.Pixel)
        Return ctrl
    End Function

    ''' <summary>
    ''' Telephone input, 100% wide, with no validator attached.
    ''' </summary>
    Private Function __BuildControlTelephoneText() As TextBox
        Dim ctrl As TextBox = New TextBox()
        Me.TelephoneText = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "TelephoneText"
        ctrl.Width = New Unit(100.0R, UnitType.Percentage)
        Return ctrl
    End Function

    ''' <summary>
    ''' Multi-line message box, 40 px tall, built with Visible False, so it is not rendered unless
    ''' other code turns it on.
    ''' </summary>
    Private Function __BuildControlMessageText() As TextBox
        Dim ctrl As TextBox = New TextBox()
        Me.MessageText = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "MessageText"
        ctrl.Height = New Unit(40.0R, UnitType.Pixel)
        ctrl.TextMode = TextBoxMode.MultiLine
        ctrl.Width = New Unit(100.0R, UnitType.Percentage)
        ctrl.Visible = False
        Return ctrl
    End Function

    ''' <summary>
    ''' Required-field check bound by ID to "MessageText", the hidden message box above.
    ''' </summary>
    Private Function __BuildControlRequiredFieldValidator4() As RequiredFieldValidator
        Dim ctrl As RequiredFieldValidator = New RequiredFieldValidator()
        Me.RequiredFieldValidator4 = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "RequiredFieldValidator4"
        ctrl.ErrorMessage = "Mesage"
        ctrl.Font.Italic = True
        ctrl.ControlToValidate = "MessageText"
        ctrl.Width = New Unit(88.0R, UnitType.Pixel)
        Return ctrl
    End Function

    ''' <summary>
    ''' "Send" button; no click handler is attached here, and with SupportAutoEvents False any
    ''' handler must be wired explicitly.
    ''' </summary>
    Private Function __BuildControlButton1() As Button
        Dim ctrl As Button = New Button()
        Me.Button1 = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "Button1"
        ctrl.Text = "Send"
        Return ctrl
    End Function

    ''' <summary>
    ''' "Clear Form" button. It is an ordinary Button, so clicking it posts back and runs validation
    ''' like Send unless its properties are changed elsewhere.
    ''' </summary>
    Private Function __BuildControlButton2() As Button
        Dim ctrl As Button = New Button()
        Me.Button2 = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "Button2"
        ctrl.Text = "Clear Form"
        Return ctrl
    End Function

    ''' <summary>
    ''' Main field panel, 544 px wide. It interleaves literal table markup with the label,
    ''' drop-down, email box and validators, telephone box, message box and validator, and the two
    ''' buttons, so each control lands in its own table cell.
    ''' </summary>
    Private Function __BuildControltem_content() As Panel
        Dim ctrl As Panel = New Panel()
        Me.tem_content = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "tem_content"
        ctrl.Height = New Unit(50.0R, UnitType.Pixel)
        ctrl.Width = New Unit(544.0R, UnitType.Pixel)
        Dim parser As IParserAccessor = ctrl
        ' Opens the table and the first cell, which spans both columns and holds Label1.
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "        " & vbCrLf & "        <table style=""width: 100%; height: 1px"" class=""bodytext"">" & vbCrLf & "            <tr>" & vbCrLf & "                <td colspan=""2"" valign=""top"">" & vbCrLf & "                    "))
        Dim label As Label = Me.__BuildControlLabel1()
        parser.AddParsedSubObject(label)
        ' The literal text must close the previous cell and open the next one exactly, because the
        ' controls are inserted between these string fragments.
        parser.AddParsedSubObject(New LiteralControl("</td>" & vbCrLf & "            </tr>" & vbCrLf & "            <tr>" & vbCrLf & "                <td valign=""top"" style=""width: 27%;"">" & vbCrLf & "                    <strong>Option: </strong>" & vbCrLf & "                </td>" & vbCrLf & "                <td valign=""top"" style=""width: 100%;"">" & vbCrLf & "                    &nbsp;"))
        Dim optionList As DropDownList = Me.__BuildControlSubject_Option()
        parser.AddParsedSubObject(optionList)
        parser.AddParsedSubObject(New LiteralControl("</td>" & vbCrLf & "            </tr>" & vbCrLf & "            <tr>" & vbCrLf & "                <td valign=""top"" style=""width: 27%;"">" & vbCrLf & "                    <strong>" & vbCrLf & "                    Email:</strong></td>" & vbCrLf & "                <td valign=""top"" style=""width: 100%;"">" & vbCrLf & "                    "))
        Dim emailBox As TextBox = Me.__BuildControlEmailText()
        parser.AddParsedSubObject(emailBox)
        parser.AddParsedSubObject(New LiteralControl("<br />" & vbCrLf & "                    "))
        Dim emailRequired As RequiredFieldValidator = Me.__BuildControlRequiredFieldValidator2()
        parser.AddParsedSubObject(emailRequired)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                    "))
        Dim emailFormat As RegularExpressionValidator = Me.__BuildControlRegularExpressionValidator1()
        parser.AddParsedSubObject(emailFormat)
        parser.AddParsedSubObject(New LiteralControl("</td>" & vbCrLf & "            </tr>" & vbCrLf & "            <tr>" & vbCrLf & "                <td valign=""top"" style=""width: 27%"">" & vbCrLf & "                    <strong>" & vbCrLf & "                    Telephone:</strong></td>" & vbCrLf & "                <td valign=""top"" style=""width: 100%"">" & vbCrLf & "                    "))
        Dim telephoneBox As TextBox = Me.__BuildControlTelephoneText()
        parser.AddParsedSubObject(telephoneBox)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                    </td>" & vbCrLf & "            </tr>" & vbCrLf & "            <tr>" & vbCrLf & "                <td style=""width: 27%;"" valign=""top"">" & vbCrLf & "                    </td>" & vbCrLf & "                <td style=""width: 100%;"" valign=""top"">" & vbCrLf & "                    "))
        Dim messageBox As TextBox = Me.__BuildControlMessageText()
        parser.AddParsedSubObject(messageBox)
        parser.AddParsedSubObject(New LiteralControl("<br />" & vbCrLf & "                    &nbsp;"))
        Dim messageRequired As RequiredFieldValidator = Me.__BuildControlRequiredFieldValidator4()
        parser.AddParsedSubObject(messageRequired)
        parser.AddParsedSubObject(New LiteralControl("</td>" & vbCrLf & "            </tr>" & vbCrLf & "            <tr>" & vbCrLf & "                <td valign=""top"" style=""width: 27%"">" & vbCrLf & "                </td>" & vbCrLf & "                <td align=""right"" valign=""top"" style=""width: 100%"">" & vbCrLf & "                    "))
        Dim sendButton As Button = Me.__BuildControlButton1()
        parser.AddParsedSubObject(sendButton)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                    "))
        Dim clearButton As Button = Me.__BuildControlButton2()
        parser.AddParsedSubObject(clearButton)
        parser.AddParsedSubObject(New LiteralControl("</td>" & vbCrLf & "            </tr>" & vbCrLf & "        </table>" & vbCrLf & "            <br />" & vbCrLf & "        "))
        Return ctrl
    End Function

    ''' <summary>
    ''' Creates the menu control and keeps it in TwoColorsMenu1; it is given no items or settings
    ''' here.
    ''' </summary>
    Private Function __BuildControlTwoColorsMenu1() As OboutInc.TwoColorsMenu.TwoColorsMenu
        Dim ctrl As OboutInc.TwoColorsMenu.TwoColorsMenu = New OboutInc.TwoColorsMenu.TwoColorsMenu()
        Me.TwoColorsMenu1 = ctrl
        ctrl.ID = "TwoColorsMenu1"
        Return ctrl
    End Function

    ''' <summary>
    ''' Navigation panel, 125 px wide, holding only the menu.
    ''' </summary>
    Private Function __BuildControltem_navbar() As Panel
        Dim ctrl As Panel = New Panel()
        Me.tem_navbar = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "tem_navbar"
        ctrl.Height = New Unit(50.0R, UnitType.Pixel)
        ctrl.Width = New Unit(125.0R, UnitType.Pixel)
        Dim parser As IParserAccessor = ctrl
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "            "))
        Dim menu As OboutInc.TwoColorsMenu.TwoColorsMenu = Me.__BuildControlTwoColorsMenu1()
        parser.AddParsedSubObject(menu)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "        "))
        Return ctrl
    End Function

    ''' <summary>
    ''' Title label; its text is empty until other code of the page sets lblTitle.
    ''' </summary>
    Private Function __BuildControllblTitle() As Label
        Dim ctrl As Label = New Label()
        Me.lblTitle = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "lblTitle"
        Return ctrl
    End Function

    ''' <summary>
    ''' Title panel wrapping lblTitle; unlike the content panels below, it stays visible.
    ''' </summary>
    Private Function __BuildControltem_title() As Panel
        Dim ctrl As Panel = New Panel()
        Me.tem_title = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "tem_title"
        ctrl.Height = New Unit(50.0R, UnitType.Pixel)
        ctrl.Width = New Unit(125.0R, UnitType.Pixel)
        Dim parser As IParserAccessor = ctrl
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "            "))
        Dim label As Label = Me.__BuildControllblTitle()
        parser.AddParsedSubObject(label)
        Return ctrl
    End Function

    Private Function __BuildControllblContent1() As Label
        Dim ctrl As Label = New Label()
        Me.lblContent1 = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "lblContent1"
        Return ctrl
    End Function

    ''' <summary>
    ''' Panel for lblContent1, built with Visible False, so it and its label are in the tree but not
    ''' rendered until other code sets Visible True. tem_content2 and tem_content3 follow the same
    ''' pattern.
    ''' </summary>
    Private Function __BuildControltem_content1() As Panel
        Dim ctrl As Panel = New Panel()
        Me.tem_content1 = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "tem_content1"
        ctrl.Height = New Unit(50.0R, UnitType.Pixel)
        ctrl.Visible = False
        ctrl.Width = New Unit(125.0R, UnitType.Pixel)
        Dim parser As IParserAccessor = ctrl
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "            "))
        Dim label As Label = Me.__BuildControllblContent1()
        parser.AddParsedSubObject(label)
        Return ctrl
    End Function

    Private Function __BuildControllblContent2() As Label
        Dim ctrl As Label = New Label()
        Me.lblContent2 = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "lblContent2"
        Return ctrl
    End Function

    ''' <summary>
    ''' Second hidden panel, for lblContent2.
    ''' </summary>
    Private Function __BuildControltem_content2() As Panel
        Dim ctrl As Panel = New Panel()
        Me.tem_content2 = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "tem_content2"
        ctrl.Height = New Unit(50.0R, UnitType.Pixel)
        ctrl.Visible = False
        ctrl.Width = New Unit(125.0R, UnitType.Pixel)
        Dim parser As IParserAccessor = ctrl
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "            "))
        Dim label As Label = Me.__BuildControllblContent2()
        parser.AddParsedSubObject(label)
        Return ctrl
    End Function

    Private Function __BuildControllblContent3() As Label
        Dim ctrl As Label = New Label()
        Me.lblContent3 = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "lblContent3"
        Return ctrl
    End Function

    ''' <summary>
    ''' Third hidden panel, for lblContent3.
    ''' </summary>
    Private Function __BuildControltem_content3() As Panel
        Dim ctrl As Panel = New Panel()
        Me.tem_content3 = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "tem_content3"
        ctrl.Height = New Unit(50.0R, UnitType.Pixel)
        ctrl.Visible = False
        ctrl.Width = New Unit(125.0R, UnitType.Pixel)
        Dim parser As IParserAccessor = ctrl
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "            "))
        Dim label As Label = Me.__BuildControllblContent3()
        parser.AddParsedSubObject(label)
        Return ctrl
    End Function

    ''' <summary>
    ''' The single server form holds every input. The template, the field panel, the nav, title and
    ''' content panels are appended inside a div in this order, so postback data for all fields
    ''' comes back through this form.
    ''' </summary>
    Private Function __BuildControlform1() As HtmlForm
        Dim ctrl As HtmlForm = New HtmlForm()
        Me.form1 = ctrl
        ctrl.ID = "form1"
        Dim parser As IParserAccessor = ctrl
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "    <div title=""Contact Us"">" & vbCrLf & "        " & vbCrLf & "            "))
        Dim template As Jalmera.Net.Template = Me.__BuildControlTemplate1()
        parser.AddParsedSubObject(template)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "            " & vbCrLf & "        "))
        Dim contentPanel As Panel = Me.__BuildControltem_content()
        parser.AddParsedSubObject(contentPanel)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "        "))
        Dim navbarPanel As Panel = Me.__BuildControltem_navbar()
        parser.AddParsedSubObject(navbarPanel)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "        "))
        Dim titlePanel As Panel = Me.__BuildControltem_title()
        parser.AddParsedSubObject(titlePanel)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "        "))
        Dim content1Panel As Panel = Me.__BuildControltem_content1()
        parser.AddParsedSubObject(content1Panel)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "        "))
        Dim content2Panel As Panel = Me.__BuildControltem_content2()
        parser.AddParsedSubObject(content2Panel)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "        "))
        Dim content3Panel As Panel = Me.__BuildControltem_content3()
        parser.AddParsedSubObject(content3Panel)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "    " & vbCrLf & "    </div>" & vbCrLf & "    "))
        Return ctrl
    End Function

    ''' <summary>
    ''' Root of the build. It writes the doctype and html tag, then the head, then the body with the
    ''' form, and closes the document; every control created above hangs under this one call.
    ''' </summary>
    Private Sub __BuildControlTree(ByVal __ctrl As subscribe_aspx)
        ' InitializeCulture runs before any control is created, so culture settings are in place
        ' for everything built below.
        Me.InitializeCulture()
        Dim parser As IParserAccessor = __ctrl
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbCrLf & "<!DOCTYPE html PUBLIC ""-//W3C//DTD XHTML 1.0 Transitional//EN"" ""http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd"">" & vbCrLf & vbCrLf & "<html xmlns=""http://www.w3.org/1999/xhtml"" >" & vbCrLf & vbCrLf))
        Dim head As HtmlHead = Me.__BuildControl__control2()
        parser.AddParsedSubObject(head)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "<body>" & vbCrLf & "    "))
        Dim form As HtmlForm = Me.__BuildControlform1()
        parser.AddParsedSubObject(form)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "</body>" & vbCrLf & vbCrLf & "</html>" & vbCrLf))
    End Sub

    ''' <summary>
    ''' Order matters here. The base setup runs first, then the string resource is linked before the
    ''' tree is built, then file dependencies are attached to this instance.
    ''' </summary>
    Protected Overrides Sub FrameworkInitialize()
        MyBase.FrameworkInitialize()
        Me.SetStringResourcePointer(__stringResource, 0)
        Me.__BuildControlTree(Me)
        Me.AddWrappedFileDependencies(__fileDependencies)
        ' Turns on request validation, so later reads of the form, query string or cookies are
        ' checked and a dangerous-looking value raises an exception when it is accessed.
        Me.Request.ValidateInput()
    End Sub

    ''' <summary>
    ''' Returns the same fixed number for every instance, so the framework sees one stable identity
    ''' for this page type across requests.
    ''' </summary>
    Public Overrides Function GetTypeHashCode() As Integer
        Return -1578397611
    End Function

    ''' <summary>
    ''' Passes the whole request to the base page processing with nothing added.
    ''' </summary>
    Public Overrides Sub ProcessRequest(ByVal context As HttpContext)
        MyBase.ProcessRequest(context)
    End Sub

End Class
End Namespace
