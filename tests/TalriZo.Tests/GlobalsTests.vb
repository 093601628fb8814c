''' <summary>
''' Checks two Globals helpers by their effects: UpdateRows changes the [Rows] value read back from
''' [AppSettings] in Obreza.accdb, and GetRegion turns a count into an OR clause.
''' </summary>
Public Class GlobalsTests
    ''' <summary>UpdateRows stores the row count in [AppSettings].</summary>
    <Fact>
    Public Sub UpdateRowsStoresTheRowCount()
        Dim before = CInt(Db("Obreza.accdb", "select [Rows] from [AppSettings]").Rows(0)(0))
        Try
            UI.Run(Sub() Globals.UpdateRows(before + 7))
            Assert.Equal(before + 7, CInt(Db("Obreza.accdb", "select [Rows] from [AppSettings]").Rows(0)(0)))
        Finally
            ' Puts the original count back even when the assertion above fails, so later tests
            ' read the same setting.
            UI.Run(Sub() Globals.UpdateRows(before))
        End Try
    End Sub

    ''' <summary>GetRegion names one region per term.</summary>
    <Fact>
    Public Sub GetRegionNamesEachRegion()
        Assert.Equal("(ERegion = '0' OR ERegion = '1')", Globals.GetRegion(2))
    End Sub
End Class
