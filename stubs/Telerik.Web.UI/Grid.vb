' Stand-in for the grid of Telerik UI for ASP.NET AJAX, which no package registry serves. It
' renders the bound data as a plain HTML table and keeps the client settings: see README.md.
Imports System.Data

Public Enum GridTableTextDirection
    LTR
    RTL
End Enum

Public Class GridNeedDataSourceEventArgs
    Inherits EventArgs
End Class

Public Class GridColumn
    Public Property UniqueName As String
    Public Property Display As Boolean = True
End Class

Public Class GridScrolling
    Public Property UseStaticHeaders As Boolean
End Class

Public Class GridClientSettings
    Public ReadOnly Property Scrolling As New GridScrolling
    Public Property EnableRowHoverStyle As Boolean
    Public Property AllowColumnsReorder As Boolean
    Public Property ReorderColumnsOnClient As Boolean
End Class

Public Class RadGrid
    Inherits WebControl

    Private bound As Boolean

    Public Event NeedDataSource(sender As Object, e As GridNeedDataSourceEventArgs)
    Public Property DataSource As Object
    Public Property AllowSorting As Boolean
    Public Property AllowFilteringByColumn As Boolean
    Public ReadOnly Property ClientSettings As New GridClientSettings
    Public ReadOnly Property MasterTableView As GridTableView

    Public Sub New()
        MyBase.New(HtmlTextWriterTag.Div)
        MasterTableView = New GridTableView(Me)
    End Sub

    ''' <summary>Asks for the data again through NeedDataSource and binds it.</summary>
    Public Sub Rebind()
        RaiseEvent NeedDataSource(Me, New GridNeedDataSourceEventArgs)
        MasterTableView.Bind(DataSource)
        bound = True
    End Sub

    Protected Overrides Sub OnPreRender(e As EventArgs)
        If Not bound Then Rebind()
        MyBase.OnPreRender(e)
    End Sub

    Protected Overrides Sub RenderContents(writer As HtmlTextWriter)
        MasterTableView.Render(writer)
    End Sub

    ''' <summary>The structure the page gives the grid stays in force on postbacks.</summary>
    Protected Overrides Function SaveViewState() As Object
        Return New Object() {MyBase.SaveViewState(), MasterTableView.SaveState(), AllowSorting, AllowFilteringByColumn,
            ClientSettings.Scrolling.UseStaticHeaders, ClientSettings.EnableRowHoverStyle, ClientSettings.AllowColumnsReorder, ClientSettings.ReorderColumnsOnClient}
    End Function

    Protected Overrides Sub LoadViewState(savedState As Object)
        Dim state = CType(savedState, Object())
        MyBase.LoadViewState(state(0))
        MasterTableView.LoadState(state(1))
        AllowSorting = state(2)
        AllowFilteringByColumn = state(3)
        ClientSettings.Scrolling.UseStaticHeaders = state(4)
        ClientSettings.EnableRowHoverStyle = state(5)
        ClientSettings.AllowColumnsReorder = state(6)
        ClientSettings.ReorderColumnsOnClient = state(7)
    End Sub
End Class

Public Class GridTableView
    Private ReadOnly owner As RadGrid
    Private ReadOnly expandColumn As New GridColumn With {.UniqueName = "ExpandColumn"}
    Private dataColumns As New List(Of GridColumn)
    Private rows As DataView

    Public Property Dir As GridTableTextDirection
    Public Property AllowPaging As Boolean
    Public Property PageSize As Integer = 10
    Public Property AllowSorting As Boolean
    Public Property AllowNaturalSort As Boolean = True
    Public Property Name As String
    Public ReadOnly Property HeaderStyle As New TableItemStyle
    Public ReadOnly Property DetailTables As New List(Of GridTableView)

    Public Sub New(ownerGrid As RadGrid)
        owner = ownerGrid
        CType(HeaderStyle, IStateManager).TrackViewState()
    End Sub

    ''' <summary>The data columns, after the expand column while there are detail tables.</summary>
    Private ReadOnly Property Columns As IEnumerable(Of GridColumn)
        Get
            Return If(DetailTables.Count > 0, {expandColumn}, New GridColumn() {}).Concat(dataColumns)
        End Get
    End Property

    Public Function GetColumn(uniqueName As String) As GridColumn
        Dim column = Columns.FirstOrDefault(Function(c) c.UniqueName = uniqueName)
        If column Is Nothing Then Throw New ArgumentException("No column has the unique name " & uniqueName & ".")
        Return column
    End Function

    ''' <summary>Takes a DataTable or a DataView; Nothing binds no rows.</summary>
    Friend Sub Bind(data As Object)
        rows = If(TryCast(data, DataView), TryCast(data, DataTable)?.DefaultView)
        dataColumns = New List(Of GridColumn)
        If rows Is Nothing Then Return
        For Each column As DataColumn In rows.Table.Columns
            dataColumns.Add(New GridColumn With {.UniqueName = column.ColumnName})
        Next
    End Sub

    Friend Sub Render(writer As HtmlTextWriter)
        Dim shown = Columns.Where(Function(c) c.Display).ToList()
        writer.AddAttribute(HtmlTextWriterAttribute.Id, owner.ClientID & "_" & Name)
        writer.AddAttribute(HtmlTextWriterAttribute.Dir, Dir.ToString().ToLowerInvariant())
        writer.RenderBeginTag(HtmlTextWriterTag.Table)
        writer.RenderBeginTag(HtmlTextWriterTag.Tr)
        For Each column In shown
            HeaderStyle.AddAttributesToRender(writer)
            writer.RenderBeginTag(HtmlTextWriterTag.Th)
            If column IsNot expandColumn Then writer.WriteEncodedText(column.UniqueName)
            writer.RenderEndTag()
        Next
        writer.RenderEndTag()
        If rows Is Nothing OrElse rows.Count = 0 Then
            writer.RenderBeginTag(HtmlTextWriterTag.Tr)
            writer.AddAttribute(HtmlTextWriterAttribute.Colspan, Math.Max(shown.Count, 1).ToString())
            writer.RenderBeginTag(HtmlTextWriterTag.Td)
            writer.Write("No records to display.")
            writer.RenderEndTag()
            writer.RenderEndTag()
        Else
            ' Every row of the view is written, in the view's order. AllowPaging, PageSize and
            ' AllowSorting are only stored and carried through view state. Telerik's grid instead
            ' shows PageSize rows per page when AllowPaging is set, and turns the headers into
            ' sort links when AllowSorting is set.
            For Each row As DataRowView In rows
                writer.RenderBeginTag(HtmlTextWriterTag.Tr)
                For Each column In shown
                    If column Is expandColumn Then writer.AddAttribute(HtmlTextWriterAttribute.Class, "rgExpandCol")
                    writer.RenderBeginTag(HtmlTextWriterTag.Td)
                    If column IsNot expandColumn Then writer.WriteEncodedText(Convert.ToString(row(column.UniqueName)))
                    writer.RenderEndTag()
                Next
                writer.RenderEndTag()
            Next
        End If
        writer.RenderEndTag()
    End Sub

    Friend Function SaveState() As Object
        Return New Object() {CInt(Dir), AllowPaging, PageSize, AllowSorting, AllowNaturalSort, Name,
            CType(HeaderStyle, IStateManager).SaveViewState(), DetailTables.Select(Function(t) t.SaveState()).ToArray()}
    End Function

    Friend Sub LoadState(savedState As Object)
        Dim state = CType(savedState, Object())
        Dir = state(0)
        AllowPaging = state(1)
        PageSize = state(2)
        AllowSorting = state(3)
        AllowNaturalSort = state(4)
        Name = state(5)
        CType(HeaderStyle, IStateManager).LoadViewState(state(6))
        For Each detailState In CType(state(7), Object())
            Dim detail As New GridTableView(owner)
            detail.LoadState(detailState)
            DetailTables.Add(detail)
        Next
    End Sub
End Class
