''' <summary>
''' Exercises ObrezaRecordset against Obreza.accdb: opening a query, moving past the end, finding by
''' column value, filtering and clearing, adding and updating rows, requerying, disposing and
''' reporting a failed update. The write-back checks read the database again through Db, not through
''' the recordset, so they test what was actually saved.
''' </summary>
Public Class RecordsetTests
    <Fact>
    Public Sub OpensMovesFindsFiltersAndWritesBack()
        UI.Run(Sub() Exit Sub)
        Dim rs As New ObrezaRecordset(obrezaConstring, "SELECT * FROM [Month] order by [ID]")
        Assert.True(rs.IsLoadingFinnished)
        ' The Month table holds 36 rows ordered by ID, so MoveLast lands on December.
        Assert.Equal(36L, rs.RecordsCount)
        rs.MoveLast()
        Assert.Equal("December", rs("Month"))
        rs.MoveNext()
        ' Moving past the last row sets EOF instead of raising.
        Assert.True(rs.EOF)

        rs.FindFirst("Month", "March")
        Assert.False(rs.NoMatch)
        ' RecordsFound counts every matching row, not just the first: March is found 3 times, and
        ' FindNext moves from the 2019 match to the 2020 one.
        Assert.Equal(3L, rs.RecordsFound)
        Assert.Equal(2019, CInt(rs("Year")))
        rs.FindNext("Month", "March")
        Assert.Equal(2020, CInt(rs("Year")))
        rs.FindFirst("Month", "Smarch")
        Assert.True(rs.NoMatch)
        ' A value with no match sets NoMatch and resets RecordsFound to 0.
        Assert.Equal(0L, rs.RecordsFound)

        rs.Filter("[Year] = 2020")
        Assert.Equal(12L, rs.RecordsCount)
        Assert.Equal("January", rs("Month"))
        ' Reading by name and by ordinal gives the same current row; under the filter that row is
        ' January 2020.
        Assert.Equal(rs("ID"), rs(0))
        rs.Filter("")
        Assert.Equal(36L, rs.RecordsCount)

        Dim countries As New ObrezaRecordset(obrezaConstring, "SELECT * FROM [Country]")
        countries.AddNew()
        countries("ID") = 900
        countries("Country") = "Narnia"
        countries.Update()
        Assert.Equal("Narnia", Db("Obreza.accdb", "select [Country] from [Country] where [ID] = 900").Rows(0)(0))

        ' Under a filter the setters write the filtered row, and Update saves it there.
        Dim first = Db("Obreza.accdb", "select [Country] from [Country] order by [ID]").Rows(0)(0)
        countries.Requery("SELECT * FROM [Country] order by [ID]")
        countries.Filter("[ID] = 900")
        countries("Country") = "Narnia2"
        ' Ordinal 1 is the Country column, so this overwrites "Narnia2"; only the last write
        ' reaches the database.
        countries(1) = "Narnia3"
        countries.Update()
        Assert.Equal("Narnia3", Db("Obreza.accdb", "select [Country] from [Country] where [ID] = 900").Rows(0)(0))
        ' The first row by ID is unchanged, so the setters wrote the filtered row and not the row
        ' at the start of the table.
        Assert.Equal(first, Db("Obreza.accdb", "select [Country] from [Country] order by [ID]").Rows(0)(0))
    End Sub

    ''' <summary>A criteria of 0 is a value, not Nothing; Requery ends a filter; Dispose closes; a failed Update says so.</summary>
    <Fact>
    Public Sub FindRequeryDisposeAndUpdateErrors()
        UI.Run(Sub() Exit Sub)
        Dim rs As New ObrezaRecordset(obrezaConstring, "SELECT [ID], [Year] - [Year] as [Z] FROM [Month]")
        ' Z is Year minus Year, so it is 0 in every row, and all 36 rows match.
        rs.FindFirst("Z", 0)
        Assert.False(rs.NoMatch)
        Assert.Equal(36L, rs.RecordsFound)
        rs.Filter("[ID] < 3")
        ' The new query drops the [ID] < 3 filter, so clearing it afterwards shows the 12 rows of
        ' 2019.
        rs.Requery("SELECT * FROM [Month] where [Year] = 2019")
        rs.Filter("")
        Assert.Equal(12L, rs.RecordsCount)

        Dim opened As New ObrezaRecordset()
        opened.Connection(obrezaConstring)
        opened.Dispose()
        ' The private conn field is read by reflection to see that Dispose closed the connection
        ' opened by Connection.
        Assert.Equal(ConnectionState.Closed, GetType(ObrezaRecordset).GetField("conn", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(opened).State)

        Shown.Clear()
        UI.Run(Sub()
                   Dim countries As New ObrezaRecordset(obrezaConstring, "SELECT * FROM [Country]")
                   countries.AddNew()
                   ' ID 1 already exists in Country, so Update fails, and the failure must come
                   ' back as a shown message.
                   countries("ID") = 1
                   countries("Country") = "Atlantis"
                   countries.Update()
               End Sub)
        Assert.Contains(Shown, Function(m) m.StartsWith("ADO.NET RecordSet Library Error"))
    End Sub
End Class
