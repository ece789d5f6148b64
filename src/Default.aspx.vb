Namespace ASP
    ''' <summary>
    ''' ~/TV/Default.aspx, the TV display page: its own content goes into the master's
    ''' ContentPlaceHolder1.
    ''' </summary>
    Public Class tv_default_aspx
        Inherits Page
        Implements IRequiresSessionState

        <DebuggerNonUserCode>
        Public Sub New()
            Me.AppRelativeVirtualPath = "~/TV/Default.aspx"
        End Sub

        <DebuggerNonUserCode>
        Private Sub __BuildControlContent1(ctrl As Control)
            Dim parser As IParserAccessor = ctrl
            ' The page's only content is an empty div with id "display", wrapped in line breaks.
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "    <div id=""display""></div>" & vbCrLf))
        End Sub

        <DebuggerNonUserCode>
        Private Sub __BuildControlTree(ctrl As tv_default_aspx)
            ' Set during FrameworkInitialize, which runs before PreInit, the last point where
            ' ASP.NET accepts a MasterPageFile.
            ctrl.MasterPageFile = "~/TV/DisplaySystem.master"
            ' The key must match a ContentPlaceHolder ID in the master; the template fills that
            ' placeholder when the master builds it.
            Me.AddContentTemplate("ContentPlaceHolder1", New CompiledTemplateBuilder(AddressOf __BuildControlContent1))
        End Sub

        <DebuggerNonUserCode>
        Protected Overrides Sub FrameworkInitialize()
            MyBase.FrameworkInitialize()
            ' The base initialization runs first; then the master and content template are
            ' attached.
            __BuildControlTree(Me)
        End Sub
    End Class
End Namespace
