Imports System.Data

Public Class DummyDataTests
    Private ReadOnly data As New DummyData

    <Fact>
    Public Sub GeneratorsFollowTheirRules()
        Dim table1 As DataTable = data.GenerateDataTable1()
        ' The expected layout is ID, three script columns and Hebrew1 to Hebrew26, which makes 30
        ' columns in this order.
        Dim names = {"ID", "Japanese", "Arabic", "Cyrillic"}.Concat(Enumerable.Range(1, 26).Select(Function(i) "Hebrew" & i))
        Assert.Equal(names, table1.Columns.Cast(Of DataColumn).Select(Function(c) c.ColumnName))
        Assert.Equal(110, table1.Rows.Count)

        Dim pie As DataTable = data.GenPieDat3_EL(5)
        Assert.Equal(100, pie.Rows.Count)
        For Each row As DataRow In pie.Rows
            Assert.InRange(CInt(row("Line")), 345, 348)
            Assert.InRange(CInt(row("Dic")), 0, 1)
            Assert.InRange(CInt(row("Pass_Count")), 0, 49)
        Next

        ' getDS(1) must give the same 30-column width as GenerateDataTable1. For getDS(2), only
        ' the name of the fifth column is checked.
        Assert.Equal(30, data.getDS(1).Columns.Count)
        Assert.Equal("Random", data.getDS(2).Columns(4).ColumnName)
        Assert.Null(data.getDS(3))

        Dim random = data.GetRandomString(50)
        Assert.Equal(50, random.Length)
        ' Codes 32 to 125 run from the space to the closing brace, so every character must be
        ' printable ASCII.
        Assert.All(random, Sub(c) Assert.InRange(AscW(c), 32, 125))
        Dim upper = data.GenerateRandomString(20, True)
        Assert.Equal(20, upper.Length)
        ' With the upper-case flag set, ToUpperInvariant must leave the string unchanged, so it
        ' may hold no lower-case letter.
        Assert.Equal(upper.ToUpperInvariant(), upper)
    End Sub

    <Fact>
    Public Sub ChartFilterKeepsLine346WithDic1()
        Dim pie As DataTable = data.GenPieDat3_EL(5)
        pie.DefaultView.RowFilter = "Line = 346 AND Dic = 1"
        ' The expected rows are picked by comparing the fields as text, apart from the DataView
        ' expression engine. The Equal below also requires the view to keep the table's row order.
        Dim expected = pie.Rows.Cast(Of DataRow).Where(Function(r) CStr(r("Line")) = "346" AndAlso CStr(r("Dic")) = "1").ToList()
        Assert.Equal(expected, pie.DefaultView.Cast(Of DataRowView).Select(Function(v) v.Row))
    End Sub
End Class
