Imports System.IO
Imports System.Web
Imports System.Web.SessionState
Imports System.Web.UI
Imports Telerik.Web.UI

Public Class GridDirectionTests
    Private Class GridPage
        Inherits WebForm1

        Public Sub New()
            ' RadGrid1 is built by hand so that the grid can be rendered straight away. The static
            ' ClientIDMode keeps its client ID as plain "RadGrid1", which the table id is built
            ' from.
            RadGrid1 = New RadGrid With {.ID = "RadGrid1", .ClientIDMode = ClientIDMode.Static}
        End Sub

        Public Function RenderGrid() As String
            Dim text As New StringWriter
            RadGrid1.RenderControl(New HtmlTextWriter(text))
            Return text.ToString()
        End Function
    End Class

    ''' <summary>
    ''' When no RTL entry is in the session, the grid must fall back to "ltr". The stub's Render
    ''' writes Dir in lower case, and LTR is the enum's default.
    ''' </summary>
    <Theory, InlineData(True, "dir=""rtl"""), InlineData(Nothing, "dir=""ltr""")>
    Public Sub SessionRtlSetsTheGridDirection(rtl As Object, expected As String)
        Dim page As New GridPage
        Dim context As New HttpContext(New HttpRequest("WebForm1.aspx", "http://127.0.0.1/WebForm1.aspx", ""), New HttpResponse(TextWriter.Null))
        SessionStateUtility.AddHttpSessionStateToContext(context, New HttpSessionStateContainer("test", New SessionStateItemCollection,
            New HttpStaticObjectsCollection, 20, True, HttpCookieMode.UseCookies, SessionStateMode.InProc, False))
        If rtl IsNot Nothing Then context.Session("RTL") = rtl
        ' HttpContext.Current points at the context built here before SetGridProperties runs, so
        ' the session filled above is the one the page reads.
        HttpContext.Current = context
        page.SetGridProperties()
        Assert.Contains(expected, page.RenderGrid())
    End Sub
End Class
