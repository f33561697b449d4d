Public Class DataBaseTableTests

    <Fact>
    Public Sub ReadsEditsAndWritesBackADataFileThroughTheJetStandIn()
        Dim file As String = Path.Combine(NewDataFolder(), "opt.dco")
        Dim options As New SelbeDor.dbProgramOptions_cls
        options.ReadFromFile(file, "options")
        Assert.Equal(10, options.Item.Count)
        Assert.Equal("English", options.GetColumn("opt_code", "PROGLANG_S")("opt_value"))
        Assert.Equal("SI", options.GetId(5)("opt_value"))
        ' The file holds ten rows with ids up to 10, and the next id is 11.
        Assert.Equal(11, options.NextId())

        Dim changed As DataRow = options.locitems.NewRow()
        changed.ItemArray = options.GetId(5).ItemArray
        changed("opt_value") = "US"
        options.Update(changed)
        options.Delete(10)
        options.WriteToFile(file.Replace("/", "\"), "options")

        Dim again As New SelbeDor.dbProgramOptions_cls
        again.ReadFromFile(file, "options")
        Assert.Equal(9, again.Item.Count)
        Assert.Equal("US", again.GetId(5)("opt_value"))
        Assert.Null(again.GetId(10))
    End Sub

    <Fact>
    Public Sub AMissingFileIsAnErrorAndStaysMissing()
        Dim file As String = Path.Combine(NewDataFolder(), "none.dco")
        Dim options As New SelbeDor.dbProgramOptions_cls
        ' The connection fails if the file is missing, so reading throws and no empty database is
        ' created.
        Assert.ThrowsAny(Of Exception)(Sub() options.ReadFromFile(file, "options"))
        Assert.False(IO.File.Exists(file))
    End Sub

    <Fact>
    Public Sub AWriteThatFailsPartWayLeavesTheFileAsItWas()
        Dim file As String = Path.Combine(NewDataFolder(), "cplb", "compressor_hfc_hcfc.cdb")
        Dim compressors As New SelbeDor.dbCompressor_cls
        compressors.ReadFromFile(file, "Compressor")
        Dim count As Integer = compressors.Item.Count
        ' the second row's coefficient is no number, so its insert fails after the first row's
        compressors.Item(1)("WR0") = "n/a"
        Assert.ThrowsAny(Of Exception)(Sub() compressors.WriteToFile(file, "Compressor"))

        Dim again As New SelbeDor.dbCompressor_cls
        again.ReadFromFile(file, "Compressor")
        Assert.Equal(count, again.Item.Count)
    End Sub

End Class
