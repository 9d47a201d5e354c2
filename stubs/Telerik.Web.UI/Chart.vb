' Stand-in for the HTML chart of Telerik UI for ASP.NET AJAX, which no package registry serves.
' It draws a pie series as inline SVG on the server: see README.md.
Imports System.Drawing
Imports System.Globalization
Imports Telerik.Web.UI.HtmlChart

Namespace HtmlChart
    Public Enum TickType
        Outside
        Inside
        None
    End Enum
End Namespace

Public Class ChartText
    Public Property Text As String
End Class

Public Class ChartFormat
    Public Property DataField As String
    Public Property DataFormatString As String = "{0}"
End Class

Public Class FillStyle
    Public Property BackgroundColor As Color = Color.White
End Class

Public Class PlotAreaAppearance
    Public ReadOnly Property FillStyle As New FillStyle
End Class

''' <summary>Kept and not drawn: a pie has no axes.</summary>
Public Class AxisX
    Public ReadOnly Property LabelsAppearance As New ChartFormat
    Public ReadOnly Property TitleAppearance As New ChartText
    Public Property Color As Color
    Public Property MajorTickType As TickType
End Class

Public Class PlotArea
    Public ReadOnly Property Series As New List(Of SeriesBase)
    Public ReadOnly Property Appearance As New PlotAreaAppearance
    Public ReadOnly Property XAxis As New AxisX
End Class

Public MustInherit Class SeriesBase
    ''' <summary>Reads the series' label and value of each item of the chart's data source.</summary>
    Friend MustOverride Sub Bind(items As IEnumerable)
    Friend MustOverride Sub Render(writer As HtmlTextWriter)
End Class

Public Class PieSeries
    Inherits SeriesBase

    Private Shared ReadOnly Palette As String() = {"#4e79a7", "#f28e2b", "#e15759", "#76b7b2", "#59a14f", "#edc948", "#b07aa1", "#ff9da7"}
    Private ReadOnly labels As New List(Of Object)
    Private ReadOnly values As New List(Of Double)

    Public ReadOnly Property LabelsAppearance As New ChartFormat
    Public ReadOnly Property TooltipsAppearance As New ChartFormat
    Public Property DataFieldY As String

    Friend Overrides Sub Bind(items As IEnumerable)
        labels.Clear()
        values.Clear()
        For Each item In items
            labels.Add(DataBinder.Eval(item, LabelsAppearance.DataField))
            values.Add(Convert.ToDouble(DataBinder.Eval(item, DataFieldY), CultureInfo.InvariantCulture))
        Next
    End Sub

    ''' <summary>One slice per item, sized by its share of the total, on a circle of radius 100.</summary>
    Friend Overrides Sub Render(writer As HtmlTextWriter)
        Dim total = values.Sum()
        Dim start = 0.0
        For i = 0 To values.Count - 1
            Dim sweep = If(total > 0, values(i) / total * 2 * Math.PI, 0)
            Dim middle = start + sweep / 2
            Dim path = If(sweep >= 2 * Math.PI, "M0,-100 A100,100 0 1,1 0,100 A100,100 0 1,1 0,-100 Z",
                String.Format(CultureInfo.InvariantCulture, "M0,0 L{0:0.###},{1:0.###} A100,100 0 {2},1 {3:0.###},{4:0.###} Z",
                    100 * Math.Sin(start), -100 * Math.Cos(start), If(sweep > Math.PI, 1, 0), 100 * Math.Sin(start + sweep), -100 * Math.Cos(start + sweep)))
            writer.Write(String.Format("<path class=""slice"" d=""{0}"" fill=""{1}""><title>", path, Palette(i Mod Palette.Length)))
            writer.WriteEncodedText(String.Format(TooltipsAppearance.DataFormatString, values(i)))
            writer.Write(String.Format(CultureInfo.InvariantCulture, "</title></path><text x=""{0:0.###}"" y=""{1:0.###}"" text-anchor=""middle"" font-size=""8"">",
                70 * Math.Sin(middle), -70 * Math.Cos(middle)))
            writer.WriteEncodedText(String.Format(LabelsAppearance.DataFormatString, labels(i)))
            writer.Write("</text>")
            start += sweep
        Next
    End Sub
End Class

Public Class RadHtmlChart
    Inherits WebControl

    Public ReadOnly Property PlotArea As New PlotArea
    Public ReadOnly Property ChartTitle As New ChartText
    Public Property DataSource As Object

    Public Sub New()
        MyBase.New(HtmlTextWriterTag.Div)
    End Sub

    Public Overrides Sub DataBind()
        MyBase.DataBind()
        For Each series In PlotArea.Series
            series.Bind(CType(DataSource, IEnumerable))
        Next
    End Sub

    ''' <summary>The title, then the plot area with the series drawn in it.</summary>
    Protected Overrides Sub RenderContents(writer As HtmlTextWriter)
        writer.RenderBeginTag(HtmlTextWriterTag.H3)
        writer.WriteEncodedText(ChartTitle.Text)
        writer.RenderEndTag()
        ' The drawing is always 400 by 400 pixels, whatever Width and Height the control is given,
        ' with the radius-100 circle centred in a 220-unit view box; Telerik's RadHtmlChart sizes
        ' the chart to its Width and Height instead.
        writer.Write(String.Format("<svg width=""400"" height=""400"" viewBox=""-110 -110 220 220"" style=""background-color:{0}"">",
            ColorTranslator.ToHtml(PlotArea.Appearance.FillStyle.BackgroundColor)))
        For Each series In PlotArea.Series
            series.Render(writer)
        Next
        writer.Write("</svg>")
    End Sub
End Class
