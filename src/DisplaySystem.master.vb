' Builds the server control tree for the TV display-system master page and renders it as one HTML
' document. The constructor loads a shared string resource once per application domain and
' registers two content placeholder names. FrameworkInitialize then attaches that resource and
' calls __BuildControlTree, which creates the head, two content placeholders, the alert and
' toolbar user controls and two hospital labels in a fixed order. Each builder also stores its
' control in a named member so other page code can reach it. Rendering goes through
' __Render__control1, which interleaves literal markup and resource slices with the children by
' index, so the child order must match the indexes used there.
Imports CylazaFx40.Sysatro.CAS.Core.Classes
Imports CylazaFx40.Sysatro.CAS.Options
Imports System.Web.HttpContext
Imports System.Math
Imports System.Web.UI
Imports System.Web.UI.Page
Imports dti.utility
Imports System.Web.HttpServerUtility
Imports dti.tools
Imports System.Web
Imports System.Web.UI.HtmlControls
Imports System.Web.UI.WebControls

Namespace ASP
    Public Class tv_displaysystem_master
        Inherits DisplaySystem_DisplaySystem

        ''' <summary>
        ''' Template a content page supplies for the "head" placeholder. __BuildControlhead reads it
        ''' from ContentTemplates and instantiates it, or falls back to whitespace when it is
        ''' Nothing.
        ''' </summary>
        Private __Template_head As ITemplate
        Private __Template_ContentPlaceHolder1 As ITemplate
        ''' <summary>
        ''' Shared across all instances: the first construction reads the string resource, and later
        ''' constructions reuse __stringResource instead of reading it again.
        ''' </summary>
        Private Shared __initialized As Boolean
        Private Shared __stringResource As Object

        <DebuggerNonUserCode>
        Public Sub New()
            Me.AppRelativeVirtualPath = "~/TV/DisplaySystem.master"
            If Not __initialized Then
                ' The result is attached to each instance in FrameworkInitialize and sliced by the
                ' resource-based literal and write calls.
                __stringResource = Me.ReadStringResource()
                __initialized = True
            End If
            ContentPlaceHolders.Add("head")
            ContentPlaceHolders.Add("contentplaceholder1")
        End Sub

        ''' <summary>
        ''' When ContentTemplates is set, __BuildControlhead overwrites the backing field with the
        ''' lookup result, even if that is Nothing. A value assigned through this property therefore
        ''' only survives when ContentTemplates is Nothing.
        ''' </summary>
        <TemplateInstanceAttribute(TemplateInstance.Single)>
        <TemplateContainer(GetType(MasterPage))>
        Public Overridable Property Template_head As ITemplate
            Get
                Return __Template_head
            End Get
            Set(value As ITemplate)
                __Template_head = value
            End Set
        End Property

        <TemplateInstanceAttribute(TemplateInstance.Single)>
        <TemplateContainer(GetType(MasterPage))>
        Public Overridable Property Template_ContentPlaceHolder1 As ITemplate
            Get
                Return __Template_ContentPlaceHolder1
            End Get
            Set(value As ITemplate)
                __Template_ContentPlaceHolder1 = value
            End Set
        End Property

        ''' <summary>
        ''' The title is stored in titName before it is filled, so code elsewhere can replace the
        ''' default title text on the same instance.
        ''' </summary>
        <DebuggerNonUserCode>
        Private Function __BuildControltitName() As HtmlTitle
            Dim ctrl As New HtmlTitle()
            titName = ctrl
            ctrl.ID = "titName"
            Dim parser As IParserAccessor = ctrl
            parser.AddParsedSubObject(New LiteralControl("Ellíder Display System :: Login Screen"))
            Return ctrl
        End Function

        <DebuggerNonUserCode>
        Private Function __BuildControl__control2() As HtmlMeta
            Dim ctrl As New HtmlMeta()
            CType(ctrl, IAttributeAccessor).SetAttribute("charset", "utf-8")
            Return ctrl
        End Function

        <DebuggerNonUserCode>
        Private Function __BuildControl__control3() As HtmlLink
            Dim ctrl As New HtmlLink()
            CType(ctrl, IAttributeAccessor).SetAttribute("rel", "shortcut icon")
            ctrl.Href = "../img/favicon.ico"
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "image/x-icon")
            Return ctrl
        End Function

        <DebuggerNonUserCode>
        Private Function __BuildControl__control4() As HtmlMeta
            Dim ctrl As New HtmlMeta()
            CType(ctrl, IAttributeAccessor).SetAttribute("http-equiv", "X-UA-Compatible")
            ctrl.Content = "IE=Edge;chrome=1"
            Return ctrl
        End Function

        ''' <summary>
        ''' Second shortcut-icon link, resolved against the page's own folder rather than its parent
        ''' as in __BuildControl__control3. It carries no type attribute.
        ''' </summary>
        <DebuggerNonUserCode>
        Private Function __BuildControl__control5() As HtmlLink
            Dim ctrl As New HtmlLink()
            CType(ctrl, IAttributeAccessor).SetAttribute("rel", "shortcut icon")
            ctrl.Href = "img/favicon.ico"
            Return ctrl
        End Function

        <DebuggerNonUserCode>
        Private Function __BuildControl__control6() As HtmlMeta
            Dim ctrl As New HtmlMeta()
            ctrl.Name = "viewport"
            ctrl.Content = "width=device-width, initial-scale=1"
            Return ctrl
        End Function

        <DebuggerNonUserCode>
        Private Function __BuildControl__control7() As HtmlMeta
            Dim ctrl As New HtmlMeta()
            ctrl.Name = "description"
            ctrl.Content = "Ellíder Patient Portal- Login Screen"
            Return ctrl
        End Function

        <DebuggerNonUserCode>
        Private Function __BuildControl__control8() As HtmlLink
            Dim ctrl As New HtmlLink()
            ctrl.Href = "CSS/Responsive.css"
            CType(ctrl, IAttributeAccessor).SetAttribute("rel", "stylesheet")
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "text/css")
            Return ctrl
        End Function

        <DebuggerNonUserCode>
        Private Function __BuildControl__control9() As HtmlLink
            Dim ctrl As New HtmlLink()
            ctrl.Href = "CSS/liquid-slider.css"
            CType(ctrl, IAttributeAccessor).SetAttribute("rel", "stylesheet")
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "text/css")
            Return ctrl
        End Function

        <DebuggerNonUserCode>
        Private Function __BuildControl__control10() As HtmlLink
            Dim ctrl As New HtmlLink()
            ctrl.Href = "CSS/animate.css"
            CType(ctrl, IAttributeAccessor).SetAttribute("rel", "stylesheet")
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "text/css")
            Return ctrl
        End Function

        <DebuggerNonUserCode>
        Private Function __BuildControl__control11() As HtmlLink
            Dim ctrl As New HtmlLink()
            ctrl.Href = "CSS/inner_css.css"
            CType(ctrl, IAttributeAccessor).SetAttribute("rel", "stylesheet")
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "text/css")
            Return ctrl
        End Function

        <DebuggerNonUserCode>
        Private Function __BuildControl__control12() As HtmlLink
            Dim ctrl As New HtmlLink()
            ctrl.Href = "CSS/buttons.css"
            CType(ctrl, IAttributeAccessor).SetAttribute("rel", "stylesheet")
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "text/css")
            Return ctrl
        End Function

        <DebuggerNonUserCode>
        Private Function __BuildControl__control13() As HtmlLink
            Dim ctrl As New HtmlLink()
            ctrl.Href = "CSS/style.css"
            CType(ctrl, IAttributeAccessor).SetAttribute("rel", "stylesheet")
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "text/css")
            Return ctrl
        End Function

        <DebuggerNonUserCode>
        Private Function __BuildControl__control14() As HtmlLink
            Dim ctrl As New HtmlLink()
            ctrl.Href = "../jqueryui/css/cupertino/jquery-ui-1.10.0.custom.css"
            CType(ctrl, IAttributeAccessor).SetAttribute("rel", "stylesheet")
            Return ctrl
        End Function

        <DebuggerNonUserCode>
        Private Function __BuildControl__control15() As HtmlLink
            Dim ctrl As New HtmlLink()
            ctrl.Href = "../jqueryui/css/ClockStyle.css"
            CType(ctrl, IAttributeAccessor).SetAttribute("rel", "stylesheet")
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "text/css")
            Return ctrl
        End Function

        ''' <summary>
        ''' Children are added in the order they appear in the head. The stylesheets below therefore
        ''' load in this sequence, and later sheets win ties in the CSS cascade. jquery.min.js is
        ''' emitted before the jQuery UI stylesheet and the resource literal that follow it.
        ''' </summary>
        <DebuggerNonUserCode>
        Private Function __BuildControlhead1() As HtmlHead
            Dim ctrl As New HtmlHead("head")
            head1 = ctrl
            ctrl.ID = "head1"
            Dim parser As IParserAccessor = ctrl
            parser.AddParsedSubObject(__BuildControltitName())
            parser.AddParsedSubObject(__BuildControl__control2())
            parser.AddParsedSubObject(__BuildControl__control3())
            parser.AddParsedSubObject(__BuildControl__control4())
            parser.AddParsedSubObject(__BuildControl__control5())
            parser.AddParsedSubObject(__BuildControl__control6())
            parser.AddParsedSubObject(__BuildControl__control7())
            parser.AddParsedSubObject(__BuildControl__control8())
            parser.AddParsedSubObject(__BuildControl__control9())
            parser.AddParsedSubObject(__BuildControl__control10())
            parser.AddParsedSubObject(__BuildControl__control11())
            parser.AddParsedSubObject(__BuildControl__control12())
            parser.AddParsedSubObject(__BuildControl__control13())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "    <script src=""../jqueryui/js/jquery.min.js"" type=""text/javascript""></script>" & vbCrLf & "    "))
            parser.AddParsedSubObject(__BuildControl__control14())
            ' The resource slices are contiguous. This one covers 0 to 443, and the next starts at
            ' 443 (0 + 443) and runs 1252. The render method's first slice therefore starts at
            ' 1695 (443 + 1252).
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(0, 443, True))
            parser.AddParsedSubObject(__BuildControl__control15())
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(443, 1252, True))
            Return ctrl
        End Function

        ''' <summary>
        ''' Placeholder content comes from the content page's "head" template when present;
        ''' otherwise the placeholder renders only a line break and indentation.
        ''' </summary>
        <DebuggerNonUserCode>
        Private Function __BuildControlhead() As ContentPlaceHolder
            Dim ctrl As New ContentPlaceHolder()
            head = ctrl
            ctrl.ID = "head"
            If ContentTemplates IsNot Nothing Then
                __Template_head = CType(ContentTemplates("head"), ITemplate)
            End If
            If __Template_head IsNot Nothing Then
                InstantiateInContentPlaceHolder(ctrl, __Template_head)
            Else
                Dim parser As IParserAccessor = ctrl
                parser.AddParsedSubObject(New LiteralControl(vbCrLf & "    "))
            End If
            Return ctrl
        End Function

        <DebuggerNonUserCode>
        Private Function __BuildControlalert1() As uicomponents_alerts_ascx
            ' The control is attached to the current page before its properties are set. Chat and
            ' the session check are turned off, and it is told it runs in the "TV" module.
            Dim ctrl As New uicomponents_alerts_ascx()
            alert1 = ctrl
            ctrl.InitializeAsUserControl(Me.Page)
            ctrl.ID = "alert1"
            ctrl.CurrentModule = "TV"
            ctrl.DisableChat = True
            ctrl.DisableSessionCheck = True
            Return ctrl
        End Function

        ''' <summary>
        ''' The text "Hospital Name" is only a default. It is shown unless code changes the element
        ''' through lblHospital before render.
        ''' </summary>
        <DebuggerNonUserCode>
        Private Function __BuildControllblHospital() As HtmlGenericControl
            Dim ctrl As New HtmlGenericControl("h1")
            lblHospital = ctrl
            CType(ctrl, IAttributeAccessor).SetAttribute("class", "HospName")
            ctrl.ID = "lblHospital"
            CType(ctrl, IAttributeAccessor).SetAttribute("style", "")
            Dim parser As IParserAccessor = ctrl
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                        Hospital Name"))
            Return ctrl
        End Function

        ''' <summary>
        ''' Visible is True, yet the render method writes this element inside a div styled
        ''' display:none. The address is present in the markup but not shown.
        ''' </summary>
        <DebuggerNonUserCode>
        Private Function __BuildControllblHospitalAddress() As HtmlGenericControl
            Dim ctrl As New HtmlGenericControl("h2")
            lblHospitalAddress = ctrl
            CType(ctrl, IAttributeAccessor).SetAttribute("class", "HospAddress")
            ctrl.ID = "lblHospitalAddress"
            ctrl.Visible = True
            CType(ctrl, IAttributeAccessor).SetAttribute("style", "margin-top: 5px;")
            Dim parser As IParserAccessor = ctrl
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                        Address, City, State." & vbCrLf & "                    "))
            Return ctrl
        End Function

        <DebuggerNonUserCode>
        Private Function __BuildControlToolBar1() As uicomponents_toolbar_ascx
            Dim ctrl As New uicomponents_toolbar_ascx()
            ToolBar1 = ctrl
            ctrl.InitializeAsUserControl(Me.Page)
            ctrl.ID = "ToolBar1"
            ctrl.Autohide = True
            ctrl.ShowCaption = True
            Return ctrl
        End Function

        <DebuggerNonUserCode>
        Private Function __BuildControlContentPlaceHolder1() As ContentPlaceHolder
            Dim ctrl As New ContentPlaceHolder()
            ContentPlaceHolder1 = ctrl
            ctrl.ID = "ContentPlaceHolder1"
            ' The field is replaced whenever ContentTemplates exists, even with Nothing when no
            ' "ContentPlaceHolder1" template is supplied. In that case only whitespace is
            ' rendered.
            If ContentTemplates IsNot Nothing Then
                __Template_ContentPlaceHolder1 = CType(ContentTemplates("ContentPlaceHolder1"), ITemplate)
            End If
            If __Template_ContentPlaceHolder1 IsNot Nothing Then
                InstantiateInContentPlaceHolder(ctrl, __Template_ContentPlaceHolder1)
            Else
                Dim parser As IParserAccessor = ctrl
                parser.AddParsedSubObject(New LiteralControl(vbCrLf & "            "))
            End If
            Return ctrl
        End Function

        ''' <summary>
        ''' The add order fixes each child's index: 0 head1, 1 head, 2 alert1, 3 lblHospital, 4
        ''' lblHospitalAddress, 5 ToolBar1, 6 ContentPlaceHolder1. __Render__control1 renders
        ''' children by these indexes, so inserting or reordering a child here shifts every later
        ''' index and misplaces it in the output.
        ''' </summary>
        <DebuggerNonUserCode>
        Private Sub __BuildControlTree(ctrl As tv_displaysystem_master)
            Dim parser As IParserAccessor = ctrl
            parser.AddParsedSubObject(__BuildControlhead1())
            parser.AddParsedSubObject(__BuildControlhead())
            parser.AddParsedSubObject(__BuildControlalert1())
            parser.AddParsedSubObject(__BuildControllblHospital())
            parser.AddParsedSubObject(__BuildControllblHospitalAddress())
            parser.AddParsedSubObject(__BuildControlToolBar1())
            parser.AddParsedSubObject(__BuildControlContentPlaceHolder1())
            ' With a render delegate set, the children are written only where __Render__control1
            ' calls RenderControl, not by the default loop over Controls.
            ctrl.SetRenderMethodDelegate(New RenderMethod(AddressOf __Render__control1))
        End Sub

        ''' <summary>
        ''' Writes the document skeleton: the doctype and html tag, the head, and a body with
        ''' scrolling disabled. Each child follows at its index, with literal and resource markup
        ''' between them. The resource slices continue the sequence begun in the head: 1695 + 411 =
        ''' 2106, 2106 + 490 = 2596, 2596 + 417 = 3013.
        ''' </summary>
        Private Sub __Render__control1(writer As HtmlTextWriter, parameterContainer As Control)
            writer.Write(vbCrLf & vbCrLf & "<!DOCTYPE html>" & vbCrLf & vbCrLf & "<html xmlns=""http://www.w3.org/1999/xhtml"">" & vbCrLf)
            parameterContainer.Controls(0).RenderControl(writer)
            writer.Write(vbCrLf)
            parameterContainer.Controls(1).RenderControl(writer)
            ' overflow:hidden with !important on body stops the display from scrolling, so content
            ' taller than the screen is clipped.
            writer.Write(vbCrLf & "<body style=""overflow:hidden !important;"">" & vbCrLf & "    ")
            parameterContainer.Controls(2).RenderControl(writer)
            Me.WriteUTF8ResourceString(writer, 1695, 411, True)
            parameterContainer.Controls(3).RenderControl(writer)
            ' Closes a div opened earlier in the markup and opens the hidden div that holds
            ' lblHospitalAddress.
            writer.Write(vbCrLf & "               " & vbCrLf & "                </div>" & vbCrLf & "                <div style=""display:none;"">" & vbCrLf & "                    ")
            parameterContainer.Controls(4).RenderControl(writer)
            ' When both UserRealName and UserName are missing from the session, the written name
            ' is an empty string. HtmlEncode keeps characters such as < or & in a name from being
            ' read as markup.
            Me.WriteUTF8ResourceString(writer, 2106, 490, True)
            ' If UserRealName is missing, blank or only spaces, UserName is shown instead.
            ' ProperCase capitalises each word, so "CHARGE NURSE" or "charge nurse" both become
            ' "Charge Nurse". The name is HTML-encoded after that.
            writer.Write(HttpUtility.HtmlEncode(StrConv(CStr(IIf(Convert.ToString(Me.Session("UserRealName")).Trim().Length > 0, Me.Session("UserRealName"), Me.Session("UserName"))), VbStrConv.ProperCase)))
            Me.WriteUTF8ResourceString(writer, 2596, 417, True)
            parameterContainer.Controls(5).RenderControl(writer)
            writer.Write(vbCrLf & "            ")
            parameterContainer.Controls(6).RenderControl(writer)
            Me.WriteUTF8ResourceString(writer, 3013, 461, True)
        End Sub

        <DebuggerNonUserCode>
        Protected Overrides Sub FrameworkInitialize()
            MyBase.FrameworkInitialize()
            Me.SetStringResourcePointer(__stringResource, 0)
            __BuildControlTree(Me)
        End Sub

    End Class
End Namespace
