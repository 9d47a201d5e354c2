Imports System.Collections.Specialized
Imports System.Net
Imports System.Text
Imports System.Text.RegularExpressions

''' <summary>Runs against the site as host/start serves it, at SITE_URL.</summary>
Public Class PageTests
    ''' <summary>
    ''' When SITE_URL is not set, the tests expect the site on the local loopback at port 8080.
    ''' </summary>
    Private Shared ReadOnly Url As String = If(Environment.GetEnvironmentVariable("SITE_URL"), "http://127.0.0.1:8080/WebForm1.aspx")

    Private Shared Function Hidden(page As String, name As String) As String
        ' The pattern needs id to come right before value, as in the hidden fields the tests read.
        ' If the field is missing, the empty first group gives an empty string.
        Return Regex.Match(page, "id=""" & name & """ value=""([^""]*)""").Groups(1).Value
    End Function

    ''' <summary>Opens the page, then posts the button as the browser's AJAX script does.</summary>
    Private Shared Function PostButton(button As String, value As String) As String
        Using client As New WebClient With {.Encoding = Encoding.UTF8}
            Dim page = client.DownloadString(Url)
            ' These fields copy an ASP.NET AJAX async postback. The script manager's field is
            ' "update panel|source control", and Panel1Panel is the name Wrap gives the
            ' UpdatePanel around a control with ID Panel1. The button's own name=value pair marks
            ' it as clicked. View state and event validation come from the GET above so the
            ' postback is accepted.
            Dim form As New NameValueCollection From {
                {"RadScriptManager1", "Panel1Panel|" & button}, {"__ASYNCPOST", "true"}, {button, value},
                {"__VIEWSTATE", Hidden(page, "__VIEWSTATE")}, {"__EVENTVALIDATION", Hidden(page, "__EVENTVALIDATION")}}
            ' This header asks for the delta response, a run of length|type|id|content| segments,
            ' instead of a whole page.
            client.Headers("X-MicrosoftAjax") = "Delta=true"
            Dim answer = Encoding.UTF8.GetString(client.UploadValues(Url, form))
            Assert.Contains("|updatePanel|Panel1Panel|", answer)
            Return answer
        End Using
    End Function

    <Fact>
    Public Sub PageOpens()
        Using client As New WebClient With {.Encoding = Encoding.UTF8}
            Dim page = client.DownloadString(Url)
            For Each id In {"form1", "btn_Grid", "btn_Chart", "Label1"}
                Assert.Contains("id=""" & id & """", page)
            Next
            Assert.Contains("WindowResize();", page)
        End Using
    End Sub

    <Fact>
    Public Sub GridButtonShowsTheDataByAjax()
        Dim answer = PostButton("btn_Grid", "Grid")
        Dim names = {"ID", "Japanese", "Arabic", "Cyrillic"}.Concat(Enumerable.Range(1, 26).Select(Function(i) "Hebrew" & i))
        ' The header cells must match DataTable1's columns in order. The following count only
        ' takes rows that open with a plain <td>, so the header row and a colspan "No records" row
        ' are both left out.
        Assert.Equal(names, Regex.Matches(answer, "<th[^>]*>([^<]*)</th>").Cast(Of Match).Select(Function(m) m.Groups(1).Value))
        Assert.Equal(110, Regex.Matches(answer, "<tr>\s*<td>").Count)
        Assert.Contains("<td> Български 109</td>", answer)
        Assert.Contains("<td>אָלֶף-בֵּית עִבְרִי 109</td>", answer)
        Assert.DoesNotContain("RadHtmlChart1", answer)
        ' Columns adds the expand column only while there are detail tables, so its absence shows
        ' the grid was bound without any.
        Assert.DoesNotContain("rgExpandCol", answer)
        ' The resize call must come back in a scriptStartupBlock segment, so the browser runs it
        ' after the partial update.
        Assert.Matches("\|scriptStartupBlock\|[^|]*\|[^|]*WindowResize\(", answer)
        ' The choice stays with the page that made it: a page opened afterwards binds no data.
        Using client As New WebClient With {.Encoding = Encoding.UTF8}
            Assert.Contains("No records to display", client.DownloadString(Url))
        End Using
    End Sub

    <Fact>
    Public Sub ChartButtonShowsThePieByAjax()
        Dim answer = PostButton("btn_Chart", "Chart")
        ' The string is checked exactly as it stands.
        Assert.Contains("Somthing", answer)
        Dim tooltips = Regex.Matches(answer, "<title>([^<]*)</title>").Cast(Of Match).Select(Function(m) m.Groups(1).Value).ToList()
        ' Each slice path holds exactly one title, so the tooltip count must equal the slice
        ' count.
        Assert.Equal(Regex.Matches(answer, "<path class=""slice""").Count, tooltips.Count)
        Assert.InRange(tooltips.Count, 0, 100)
        ' Each tooltip must read a space, a whole number and " p", with the number from 0 to 49.
        ' That is the range DummyDataTests checks for Pass_Count.
        Assert.All(tooltips, Sub(t) Assert.InRange(CInt(Regex.Match(t, "^ (\d+) p$").Groups(1).Value), 0, 49))
        Assert.DoesNotContain("RadGrid1", answer)
    End Sub
End Class
