Public Class RecordsetTests
    <Fact>
    Public Sub OpensMovesFindsFiltersAndWritesBack()
        UI.Run(Sub() Exit Sub)
        Dim rs As New ObrezaRecordset(obrezaConstring, "SELECT * FROM [Month] order by [ID]")
        Assert.True(rs.IsLoadingFinnished)
        Assert.Equal(36L, rs.RecordsCount)
        rs.MoveLast()
        Assert.Equal("December", rs("Month"))
        rs.MoveNext()
        Assert.True(rs.EOF)

        rs.FindFirst("Month", "March")
        Assert.False(rs.NoMatch)
        Assert.Equal(3L, rs.RecordsFound)
        Assert.Equal(2019, CInt(rs("Year")))
        rs.FindNext("Month", "March")
        Assert.Equal(2020, CInt(rs("Year")))
        rs.FindFirst("Month", "Smarch")
        Assert.True(rs.NoMatch)
        Assert.Equal(0L, rs.RecordsFound)

        rs.Filter("[Year] = 2020")
        Assert.Equal(12L, rs.RecordsCount)
        Assert.Equal("January", rs("Month"))
        Assert.Equal(rs("ID"), rs(0))
        rs.Filter("")
        Assert.Equal(36L, rs.RecordsCount)

        Dim countries As New ObrezaRecordset(obrezaConstring, "SELECT * FROM [Country]")
        countries.AddNew()
        countries("ID") = 900
        countries("Country") = "Narnia"
        countries.Update()
        Assert.Equal("Narnia", Db("Obreza.accdb", "select [Country] from [Country] where [ID] = 900").Rows(0)(0))
    End Sub
End Class
