Option Strict On
Option Explicit On

Imports System.Web.UI
Imports System.Web.UI.HtmlControls

Namespace ASP
    <System.Runtime.CompilerServices.CompilerGlobalScope()> Public Class control_ctrltintuckh_ascx
        Inherits store_solredex1_ctrlTinTucKH

        Private Shared __initialized As Boolean

        <DebuggerNonUserCode()> Public Sub New()
            Me.AppRelativeVirtualPath = "~/control/ctrlTinTucKH.ascx"
            If Not __initialized Then
                __initialized = True
            End If
        End Sub

        Protected ReadOnly Property Profile() As System.Web.Profile.DefaultProfile
            Get
                Return CType(Me.Context.Profile, System.Web.Profile.DefaultProfile)
            End Get
        End Property

        Protected Overrides ReadOnly Property SupportAutoEvents() As Boolean
            Get
                Return False
            End Get
        End Property

        Protected ReadOnly Property ApplicationInstance() As System.Web.HttpApplication
            Get
                Return Me.Context.ApplicationInstance
            End Get
        End Property

        <DebuggerNonUserCode()> Private Function __BuildControlaNews() As HtmlAnchor
            Dim anchor As HtmlAnchor = New HtmlAnchor()
            aNews = anchor
            anchor.ID = "aNews"
            Dim parser As IParserAccessor = anchor
            parser.AddParsedSubObject(New LiteralControl("Tin tức"))
            Return anchor
        End Function

        <DebuggerNonUserCode()> Private Function __BuildControlTinTuc() As HtmlGenericControl
            Dim div As HtmlGenericControl = New HtmlGenericControl("div")
            TinTuc = div
            DirectCast(div, IAttributeAccessor).SetAttribute("class", "intro-cont")
            div.ID = "TinTuc"
            Dim parser As IParserAccessor = div
            parser.AddParsedSubObject(New LiteralControl(" " & vbCrLf & "            fasdfd<br />fasdfd<br />fasdfd<br />fasdfd<br />fasdfd<br />" & vbCrLf & "             " & vbCrLf & "        "))
            Return div
        End Function

        <DebuggerNonUserCode()> Private Function __BuildControlDIV4() As HtmlGenericControl
            Dim div As HtmlGenericControl = New HtmlGenericControl("div")
            DIV4 = div
            DirectCast(div, IAttributeAccessor).SetAttribute("class", "page-number")
            div.ID = "DIV4"
            Dim parser As IParserAccessor = div
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "        Trang &nbsp; <a href=""#""><b>1</b></a> | <a href=""#"">2</a> | <a href=""#"">3</a> | &nbsp; <a href=""#"">Trang tiếp theo</a> " & vbCrLf & "        "))
            Return div
        End Function

        <DebuggerNonUserCode()> Private Sub __BuildControlTree(ByVal __ctrl As control_ctrltintuckh_ascx)
            Dim anchor As HtmlAnchor
            Dim newsDiv, pageDiv As HtmlGenericControl
            Dim parser As IParserAccessor = __ctrl
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "<div id='col2'>" & vbCrLf & "   " & vbLf & "    " & vbCrLf & "    <div class='intro' >" & vbCrLf & "        <div class='intro-title1'>" & vbCrLf & "            <div class='intro-title'>" & vbCrLf & "            "))
            anchor = __BuildControlaNews()
            parser.AddParsedSubObject(anchor)
            parser.AddParsedSubObject(New LiteralControl("</div>" & vbCrLf & "        </div>" & vbCrLf & "    " & vbCrLf & "    " & vbTab))
            newsDiv = __BuildControlTinTuc()
            parser.AddParsedSubObject(newsDiv)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "        <div style='clear:both'></div>" & vbCrLf & "        "))
            pageDiv = __BuildControlDIV4()
            parser.AddParsedSubObject(pageDiv)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "    </div>" & vbCrLf & vbCrLf & "</div>"))
        End Sub

        <DebuggerNonUserCode()> Protected Overrides Sub FrameworkInitialize()
            MyBase.FrameworkInitialize()
            __BuildControlTree(Me)
        End Sub
    End Class
End Namespace
