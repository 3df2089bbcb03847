Imports ETR

''' <summary>The preferences are written to ETRPreferences.txt and read back.</summary>
Public Class PreferencesTests

    <Fact>
    Public Sub WriteThenReadGivesTheSameSettings()
        ' A new name on each run, so no file left from an earlier run can supply the values that
        ' are read back.
        Dim strFile As String = Path.Combine(Path.GetTempPath(), "ETRPreferences_" & Guid.NewGuid.ToString("N") & ".txt")
        Dim PrefOut As New clsPref
        PrefOut.InitKeyWords()
        PrefOut.PreferencesFile = strFile
        PrefOut.DefSFDir = "/data/etd"
        PrefOut.DefDBDir = "/data/db"
        PrefOut.DefExDir = "/data/excel"
        PrefOut.DefMDADir = "/data/mda"
        PrefOut.MDAccessDir = "/opt/mdaccess"
        PrefOut.DefSqlServerServer = "127.0.0.1"
        PrefOut.DefSqlServerDatabase = "Sales"
        PrefOut.DefSqlServerMDADatabase = "SalesMDA"
        PrefOut.Write()

        Dim PrefIn As New clsPref
        PrefIn.InitKeyWords()
        PrefIn.PreferencesFile = strFile
        ' Read fills this second, separate object only from the file the first one wrote, so each
        ' match below proves a round trip.
        PrefIn.Read()
        ' The file is deleted before the asserts, so it is removed even when one of them fails.
        File.Delete(strFile)

        Assert.Equal("/data/etd", PrefIn.DefSFDir)
        Assert.Equal("/data/db", PrefIn.DefDBDir)
        Assert.Equal("/data/excel", PrefIn.DefExDir)
        Assert.Equal("/data/mda", PrefIn.DefMDADir)
        Assert.Equal("/opt/mdaccess", PrefIn.MDAccessDir)
        Assert.Equal("127.0.0.1", PrefIn.DefSqlServerServer)
        Assert.Equal("Sales", PrefIn.DefSqlServerDatabase)
        Assert.Equal("SalesMDA", PrefIn.DefSqlServerMDADatabase)
        ' bPOD was never set on PrefOut, so this checks what an unset flag reads back as.
        Assert.False(PrefIn.bPOD)
    End Sub

End Class
