' Builds in-memory DataTables of generated sample data: sequential names and IDs, multilingual
' text columns, customer-style records and randomized timing rows. Each generator first defines
' its columns and then adds rows whose values must follow the same column order. getDS picks one
' of two generators by number. The generators that mix in random text draw from the shared rn
' field through GetRandomString, so their output changes from call to call while the sequential
' columns stay predictable.
Imports System.Web
Imports System.Data
Imports System.Data.DataTable

Public Class DummyData

    ''' <summary>
    ''' Used only to produce RandomStringLen5 when the instance is built.
    ''' </summary>
    Private rdm As New Random
    ''' <summary>
    ''' Next(0, 100000) yields 0 to 99999 and the format pads it to five digits, so 42 becomes
    ''' 00042.
    ''' </summary>
    Private RandomStringLen5 As String = rdm.Next(0, 100000).ToString("00000")
    ''' <summary>
    ''' Computed once at construction from GenerateRandomString, with five characters and no
    ''' uppercasing.
    ''' </summary>
    Private text As String = GenerateRandomString(5, False)
    ''' <summary>
    ''' Shared by GetRandomString and the two multilingual generators, so every call to them
    ''' advances the same sequence.
    ''' </summary>
    Private rn As New Random

    ''' <summary>
    ''' records is untyped and the loop runs 1 To records, so a count of zero or less gives an empty
    ''' table that still has its four columns.
    ''' </summary>
    Function GenTableData2(Optional ByVal records = 30)

        Dim tblData As New Data.DataTable
        tblData.Columns.Add("ID", GetType(System.Int32))
        tblData.Columns.Add("First", GetType(System.String))
        tblData.Columns.Add("Last", GetType(System.String))
        tblData.Columns.Add("Birth", GetType(System.DateTime))

        For x = 1 To records
            ' Birth steps back one day per row from the current time, so row 3 is dated three days
            ' ago at this moment's clock time.
            tblData.Rows.Add(x, "First" & x, "Last" & x, DateTime.Now.AddDays(-x))

        Next


        Return tblData


    End Function

    Function Users()

        Dim dt1 As New DataTable()
        dt1.Columns.Add("User_Name", GetType(System.String))
        dt1.Columns.Add("Contact_ID", GetType(System.Int32))
        ' Ten rows pair Name1 through Name10 with Contact_ID 1 through 10.
        For i = 1 To 10
            dt1.Rows.Add("Name" & i.ToString, i)
        Next
        Return dt1
    End Function

    Function GenerateDataTable1() As DataTable
        Dim dt = New DataTable

        dt.Columns.Add("ID", GetType(System.Int32))
        dt.Columns.Add("Japanese", GetType(System.String))
        dt.Columns.Add("Arabic", GetType(System.String))
        dt.Columns.Add("Cyrillic", GetType(System.String))

        ' With the four fixed columns this makes 30 columns, the last 26 named Hebrew1 through
        ' Hebrew26.
        For i = 1 To 26
            dt.Columns.Add("Hebrew" & i, GetType(System.String))
        Next

        For iRow = 0 To 109
            ' Supplies 30 values in column order: Hebrew2 gets a random string of 1 to 39
            ' characters, because Next excludes its upper bound, and every other Hebrew column
            ' gets the fixed text with the row number; a column added above needs a matching value
            ' added here.
            dt.Rows.Add(iRow,
                             " 日本語  " & iRow,
                             " الْعَرَبيّة " & iRow,
                             " Български " & iRow,
                             "אָלֶף-בֵּית עִבְרִי " & iRow,
                             GetRandomString(rn.Next(1, 40)),
                             "אָלֶף-בֵּית עִבְרִי " & iRow,
                             "אָלֶף-בֵּית עִבְרִי " & iRow,
                             "אָלֶף-בֵּית עִבְרִי " & iRow,
                             "אָלֶף-בֵּית עִבְרִי " & iRow,
                             "אָלֶף-בֵּית עִבְרִי " & iRow,
                             "אָלֶף-בֵּית עִבְרִי " & iRow,
                             "אָלֶף-בֵּית עִבְרִי " & iRow,
                             "אָלֶף-בֵּית עִבְרִי " & iRow,
                             "אָלֶף-בֵּית עִבְרִי " & iRow,
                             "אָלֶף-בֵּית עִבְרִי " & iRow,
                             "אָלֶף-בֵּית עִבְרִי " & iRow,
                             "אָלֶף-בֵּית עִבְרִי " & iRow,
                             "אָלֶף-בֵּית עִבְרִי " & iRow,
                             "אָלֶף-בֵּית עִבְרִי " & iRow,
                             "אָלֶף-בֵּית עִבְרִי " & iRow,
                             "אָלֶף-בֵּית עִבְרִי " & iRow,
                             "אָלֶף-בֵּית עִבְרִי " & iRow,
                             "אָלֶף-בֵּית עִבְרִי " & iRow,
                             "אָלֶף-בֵּית עִבְרִי " & iRow,
                             "אָלֶף-בֵּית עִבְרִי " & iRow,
                             "אָלֶף-בֵּית עִבְרִי " & iRow,
                             "אָלֶף-בֵּית עִבְרִי " & iRow,
                             "אָלֶף-בֵּית עִבְרִי " & iRow,
                             "אָלֶף-בֵּית עִבְרִי " & iRow
                       )
        Next

        Return dt
    End Function


    Public Function GenHebHeader()
        Dim dt1 As New DataTable()

        ' The doubled quote inside the literal puts one quote character into the column name; the
        ' column takes the default String type and the table has no rows.
        dt1.Columns.Add("סה""כ")

        Return dt1
    End Function

    Public Function GenerateCustomData() As DataTable

        Dim dt = New DataTable

        dt.Columns.Add("CustomerID", GetType(System.Int32))
        dt.Columns.Add("CompanyName", GetType(System.String))
        dt.Columns.Add("ContactName", GetType(System.String))
        dt.Columns.Add("ContactTitle", GetType(System.String))
        dt.Columns.Add("Address", GetType(System.String))
        dt.Columns.Add("City", GetType(System.String))
        dt.Columns.Add("Region", GetType(System.String))
        dt.Columns.Add("PostalCode", GetType(System.Int32))
        dt.Columns.Add("Country", GetType(System.String))
        dt.Columns.Add("Phone", GetType(System.String))
        dt.Columns.Add("Fax", GetType(System.String))
        dt.Columns.Add("Bool", GetType(System.Boolean))

        ' Sixty rows in which PostalCode reuses the row number and Bool is True in every row.
        For i = 1 To 60

            dt.Rows.Add(i,
                                "CompanyName" & i,
                                "ContactName" & i,
                                "ContactTitle" & i,
                                "Address" & i,
                                "City" & i,
                                "Region" & i,
                                i,
                                "Country" & i,
                                "Phone" & i,
                                "Fax" & i,
                                True
                            )
        Next

        Return dt
    End Function

    Public Function GenerateDataForGrid() As DataTable
        Dim dt = New DataTable

        dt.Columns.Add("ID_sdfdsf_SDFSDF_SDFSF", GetType(System.Int32))
        dt.Columns.Add("Japanese", GetType(System.String))
        dt.Columns.Add("Arabic", GetType(System.String))
        dt.Columns.Add("Cyrillic", GetType(System.String))
        dt.Columns.Add("Random", GetType(System.String))
        dt.Columns.Add("Hebrew", GetType(System.String))

        For iRow = 0 To 109
            ' The Random column gets 1 to 19 printable characters per row, drawn from the shared
            ' rn sequence.
            dt.Rows.Add(iRow,
                             " 日本語  " & iRow,
                             " الْعَرَبيّة " & iRow,
                             " Български " & iRow,
                             GetRandomString(rn.Next(1, 20)),
                             "אָלֶף-בֵּית עִבְרִי " & iRow
                        )
        Next

        Return dt
    End Function


    Public Function GetRandomString(ByVal iLength As Integer) As String
        Dim sRndString As String = ""
        Dim iRnd As Integer

        For i = 1 To iLength
            ' Next(32, 126) returns 32 to 125, so each character is a printable ASCII code from
            ' space through '}'; a length of zero or less returns an empty string.
            iRnd = rn.Next(32, 126)
            sRndString &= ChrW(iRnd)
        Next

        Return sRndString
    End Function

    Function GenerateRandomString(ByRef len As Integer, ByRef upper As Boolean) As String
        ' A fresh Random for each call, independent of the rn sequence.
        Dim random = New Random()

        Dim chars = "abcdefghijklmnopqrstuvwxyzABCDEFGHIJKLOMNOPQRSTUVWXYZ0123456789".ToCharArray()

        Dim value = String.Empty

        For i = 0 To len - 1
            ' Next(chars.Length) returns an index from 0 to Length - 1, so every pick lands inside
            ' the character set.
            value += chars(random.[Next](chars.Length))

        Next
        ' IIf computes both the uppercased and the original value before choosing one of them.
        Return IIf(upper, value.ToUpper(), value)
    End Function

    Function getDS(ByVal num As Integer)

        ' 1 and 2 select the two multilingual tables; any other number returns Nothing, so callers
        ' must check for it.
        If num = 1 Then
            Return GenerateDataTable1()
        ElseIf num = 2 Then
            Return GenerateDataForGrid()
        End If
        Return Nothing
    End Function

    Function GenPieDat3_EL(Optional ByVal NumOfRows As Integer = 5)
        Dim dt2 As New Data.DataTable
        ' Columns are added without a type, so each one stores its value as a String, including
        ' the dates and numbers.
        dt2.Columns.Add("Sched_Time")
        dt2.Columns.Add("Time")
        dt2.Columns.Add("Line")
        dt2.Columns.Add("Dic")
        dt2.Columns.Add("Pass_Count")
        dt2.Columns.Add("Diff")
        Dim r As New Random
        For i = 1 To 100
            ' Line is 345 to 348, Dic is 0 or 1 and Pass_Count is 0 to 49; Time lies i seconds
            ' past now, and Diff counts the minutes across that gap of at most 100 seconds.
            dt2.Rows.Add(DateTime.Now, DateTime.Now.AddSeconds(i), r.Next(345, 349), r.Next(0, 2), r.Next(0, 50), DateDiff(DateInterval.Minute, DateTime.Now, DateTime.Now.AddSeconds(i)))
        Next
        Return dt2
    End Function
End Class
