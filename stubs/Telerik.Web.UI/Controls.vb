' Stand-in for the Telerik UI library, which no registry here serves: only the controls and members
' that the pages use, handing on to ASP.NET's own ScriptManager and UpdatePanel.

Public Class RadCodeBlock
    Inherits Control
End Class

Public Class RadScriptManager
    Inherits ScriptManager
End Class

Public Class RadAjaxManager
    Inherits Control

    Public Property AsyncPostBackTimeout As Integer

    Protected Overrides Sub OnInit(e As EventArgs)
        MyBase.OnInit(e)
        ScriptManager.GetCurrent(Page).AsyncPostBackTimeout = AsyncPostBackTimeout
    End Sub
End Class

''' <summary>A partial-postback panel: its markup children stand directly in it.</summary>
<ParseChildren(False)>
Public Class RadAjaxPanel
    Inherits UpdatePanel

    Public Property CssClass As String
    Public Property Width As Unit
    Public Property Height As Unit

    Protected Overrides Sub AddParsedSubObject(obj As Object)
        ContentTemplateContainer.Controls.Add(CType(obj, Control))
    End Sub

    Protected Overrides Sub Render(writer As HtmlTextWriter)
        writer.AddAttribute(HtmlTextWriterAttribute.Class, CssClass)
        writer.AddStyleAttribute(HtmlTextWriterStyle.Width, Width.ToString())
        writer.AddStyleAttribute(HtmlTextWriterStyle.Height, Height.ToString())
        MyBase.Render(writer)
    End Sub
End Class

''' <summary>A dialog: an iframe of NavigateUrl whose element carries radWindow.close(), which hides it.</summary>
Public Class RadWindow
    Inherits WebControl

    Public Property NavigateUrl As String

    Public Sub New()
        MyBase.New(HtmlTextWriterTag.Iframe)
    End Sub

    Protected Overrides Sub AddAttributesToRender(writer As HtmlTextWriter)
        MyBase.AddAttributesToRender(writer)
        writer.AddAttribute(HtmlTextWriterAttribute.Src, ResolveUrl(NavigateUrl))
    End Sub

    Protected Overrides Sub Render(writer As HtmlTextWriter)
        MyBase.Render(writer)
        writer.Write("<script type=""text/javascript"">(function (f) { f.radWindow = { close: function () { f.style.display = 'none'; } }; })(document.getElementById('" & ClientID & "'));</script>")
    End Sub
End Class
