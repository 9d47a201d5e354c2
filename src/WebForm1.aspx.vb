' Switches a page between a Telerik grid and a pie chart held in Panel1. The first request sets up
' the grid's layout, and every request registers Panel1 to update itself through AJAX with a
' loading panel. The grid button sets view-state flags, swaps which control is shown and rebinds
' the grid. NeedDataSource gives the grid data only while the grid flag is set. The chart button
' hides the grid, adds a pie series and binds filtered generated data to the chart.
Imports Telerik.Web
Imports System.Data
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports Telerik.Web.UI
Imports Telerik.Web.UI.HtmlChart

Public Class WebForm1
    Inherits System.Web.UI.Page
    Private dd As New DummyData
    ''' <summary>
    ''' Kept in the page's view state, so each user's page holds its own value across postbacks.
    ''' </summary>
    Private Property isGrid As Boolean
        Get
            ' Before the first set this view-state entry is Nothing, which converts to False.
            Return ViewState("isGrid")
        End Get
        Set(value As Boolean)
            ViewState("isGrid") = value
        End Set
    End Property
    Private Property isChart As Boolean
        Get
            Return ViewState("isChart")
        End Get
        Set(value As Boolean)
            ViewState("isChart") = value
        End Set
    End Property
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        If IsPostBack = False Then
            Call SetGridProperties()
        End If
        ' Added on every load, postbacks included, so Panel1 stays its own AJAX target with
        ' RadAjaxLoadingPanel1 shown.
        RadAjaxManager1.AjaxSettings.AddAjaxSetting(Panel1, Panel1, RadAjaxLoadingPanel1)
        Page.ClientScript.RegisterStartupScript(Me.GetType(), "WindowResize", "WindowResize();", True)
    End Sub

    Private Sub RadGrid1_NeedDataSource(ByVal sender As Object, ByVal e As Telerik.Web.UI.GridNeedDataSourceEventArgs) Handles RadGrid1.NeedDataSource
        ' On the first load isGrid is False, so the grid stays empty until the grid button is
        ' clicked.
        If (isGrid) Then
            RadGrid1.DataSource = dd.GenerateDataTable1
        End If

    End Sub

    Public Sub SetGridProperties()
        ' A missing session value converts to False, so the grid falls back to left-to-right.
        If (Session("RTL")) Then
            RadGrid1.MasterTableView.Dir = GridTableTextDirection.RTL 'Check the Session variable for asigning RTL setting 


        Else
            RadGrid1.MasterTableView.Dir = GridTableTextDirection.LTR 'Check the Session variable for asigning RTL setting 
        End If
        RadGrid1.MasterTableView.AllowPaging = False
        ' The detail table gives the master table an expand column, which the grid button hides
        ' later.
        Dim detailTable As GridTableView = New GridTableView(RadGrid1)
        RadGrid1.MasterTableView.DetailTables.Add(detailTable)
        detailTable.AllowPaging = True


        detailTable.PageSize = 10
        RadGrid1.AllowSorting = True
        RadGrid1.ClientSettings.Scrolling.UseStaticHeaders = True

        RadGrid1.AllowFilteringByColumn = True
        RadGrid1.MasterTableView.HeaderStyle.Width = Unit.Pixel(200)
        RadGrid1.ClientSettings.EnableRowHoverStyle = True
        detailTable.AllowSorting = True
        detailTable.AllowNaturalSort = False
        RadGrid1.MasterTableView.Name = "MasterTableView"
        RadGrid1.ClientSettings.AllowColumnsReorder = True
        RadGrid1.ClientSettings.ReorderColumnsOnClient = True

    End Sub


    ''' <summary>
    ''' Each call adds one more pie series to the chart before binding.
    ''' </summary>
    Public Sub setChartProp() ' Init all prop chart
        RadHtmlChart1.PlotArea.Series.Add(genPieSeries("Time", "Pass_Count"))
        RadHtmlChart1.PlotArea.Appearance.FillStyle.BackgroundColor = Drawing.Color.White
        RadHtmlChart1.PlotArea.XAxis.LabelsAppearance.DataFormatString = "dd{0}"
        RadHtmlChart1.PlotArea.XAxis.TitleAppearance.Text = "Buttom Title"
        RadHtmlChart1.PlotArea.XAxis.Color = Drawing.Color.Black
        RadHtmlChart1.PlotArea.XAxis.MajorTickType = TickType.Outside
        Dim dt As DataTable = dd.GenPieDat3_EL(5)
        dt.DefaultView.RowFilter = "Line = 346 AND Dic = 1"
        RadHtmlChart1.ChartTitle.Text = "Somthing"
        RadHtmlChart1.DataSource = dt.DefaultView
        RadHtmlChart1.DataBind()
    End Sub

    Protected Sub btn_Grid_Click(sender As Object, e As EventArgs) Handles btn_Grid.Click
        isGrid = True
        isChart = False
        RadHtmlChart1.Enabled = False
        RadHtmlChart1.Visible = False
        RadGrid1.Enabled = True
        RadGrid1.Visible = True
        RadGrid1.MasterTableView.GetColumn("ExpandColumn").Display = False ' Hide Expend column

        ' Raises NeedDataSource again, which now supplies data because isGrid was just set.
        RadGrid1.Rebind()

        'Artificial action to rearrange grid. 
        Dim ScriptGrid As String = "function f(){WindowResize(); Sys.Application.remove_load(f);}Sys.Application.add_load(f);"
        ' The handler runs WindowResize once after the AJAX update loads and then detaches, so
        ' later loads don't repeat it.
        ScriptManager.RegisterStartupScript(Page, Page.GetType(), "key", ScriptGrid, True)

        ' -------------------- End of Artificial action
    End Sub

    ''' <summary>
    ''' The pie series reads slice labels from LabelsDataField and slice sizes from DataFieldY, and
    ''' tooltips show the value followed by " p".
    ''' </summary>
    Private Function genPieSeries(LabelsDataField As String, DataFieldY As String) As Telerik.Web.UI.SeriesBase
        Dim series As New PieSeries
        series.LabelsAppearance.DataField = LabelsDataField
        series.DataFieldY = DataFieldY
        series.TooltipsAppearance.DataFormatString = " {0} p"
        series.LabelsAppearance.DataFormatString = "{0}"
        Return series
    End Function

    Protected Sub btn_Chart_Click(sender As Object, e As EventArgs) Handles btn_Chart.Click
        isGrid = False
        isChart = True
        RadHtmlChart1.Enabled = True
        RadHtmlChart1.Visible = True
        RadGrid1.Enabled = False
        RadGrid1.Visible = False
        setChartProp()
    End Sub
End Class
