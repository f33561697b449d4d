''' <summary>
''' Exercises the SelbeDor table classes and tools directly, without a form: the inside test of
''' operating-limit areas, where Add puts each value, a second GetLanguage call, and the
''' de-duplication of the name lists. Each test builds its own table objects, and only the language
''' test reads from the data folder.
''' </summary>
Public Class LibraryTests

    ''' <summary>
    ''' Area 1 runs from TE -40..0 at TC 20 to TE -30..10 at TC 40, area 2 from TE -50..-42 to TE -48..-40.
    ''' </summary>
    Private Shared Function TwoAreas() As DataRow()
        ' In each Add, the three numbers after the area number and code are TC, TE min and TE max,
        ' as the summary reads them; two rows per area bound its TE range at TC 20 and TC 40.
        Dim limits As New SelbeDor.dbOperatingLimits_cls
        limits.Add("TK10", "R404A", 1, "A", 20, -40, 0, "G1")
        limits.Add("TK10", "R404A", 1, "A", 40, -30, 10, "G1")
        limits.Add("TK10", "R404A", 2, "B", 20, -50, -42, "G1")
        limits.Add("TK10", "R404A", 2, "B", 40, -48, -40, "G1")
        Return limits.locitems.Select()
    End Function

    <Fact>
    Public Sub InsideAreaTellsPointsInsideOutsideOnTheEdgeAndInTheSecondArea()
        Dim tools As New SelbeDor.TalrifenTools_cls
        Dim points As DataRow() = TwoAreas()
        ' The first argument is the area number; at TC 30 area 1 runs from TE (-40 + -30) / 2 =
        ' -35 to (0 + 10) / 2 = 5, so -10 lies inside.
        Assert.True(tools.InsideArea(2, points, -10, 30))
        Assert.False(tools.InsideArea(2, points, 8, 25))
        ' TE max at TC 25 is 2.5; the edge holds within 0.1
        Assert.True(tools.InsideArea(2, points, 2.55, 25))
        Assert.False(tools.InsideArea(2, points, 2.7, 25))
        ' TC 40.05 is past the top row by less than the 0.1 tolerance, while 40.2 is past it by
        ' more.
        Assert.True(tools.InsideArea(2, points, 0, 40.05))
        Assert.False(tools.InsideArea(2, points, 0, 40.2))
        ' only area 2 holds TE -45 at TC 30
        Assert.True(tools.InsideArea(2, points, -45, 30))
        ' Area 1 starts at TE -35 at TC 30, so -45 lies below it.
        Assert.False(tools.InsideArea(1, points, -45, 30))
    End Sub

    <Fact>
    Public Sub AddPutsEachValueInTheColumnTheClassDeclares()
        Dim compressors As New SelbeDor.dbCompressor_cls
        ' The thirty numbers 0 to 29 fill WR0–WR9, WA0–WA9 and PM1–PM10 in that order, so each
        ' value equals its position.
        compressors.Add("TK10", "TK", "R404A", 7, 0, 1, 2, 3, 4, 5, 6, 7, 8, 9, 10, 11, 12, 13, 14, 15, 16, 17, 18, 19, 20, 21, 22, 23, 24, 25, 26, 27, 28, 29)
        compressors.Add("TK15", "TK", "R404A", 8, 0, 1, 2, 3, 4, 5, 6, 7, 8, 9, 10, 11, 12, 13, 14, 15, 16, 17, 18, 19, 20, 21, 22, 23, 24, 25, 26, 27, 28, 29)
        ' GetId(2) finds the second row, so ids are counted from 1, as the first result's id below
        ' also shows.
        Dim row As DataRow = compressors.GetId(2)
        Assert.Equal({"TK15", "TK", "R404A", "8", "0", "9", "10", "19", "20", "29"}, {"CompressorName", "CompressorGroup", "RefrigerantName", "oplimit_id", "WR0", "WR9", "WA0", "WA9", "PM1", "PM10"}.Select(Function(c) CStr(row(c))))

        Dim results As New SelbeDor.dbCalculationResult_cls
        results.Add("TK10", "R404A", 0, 40, True, 20, 0, "0", 4558, 1600, 0.04, 3.9, 6158, 2.84, True, "A", 20, 4558, 4558, 1600, 0.04, 3.9, 6158, 2.84)
        Assert.Equal({"1", "True", "A", "2.84"}, {"id", "OplimitOk", "AreaCode", "COP_st"}.Select(Function(c) CStr(results.Item(0)(c))))

        Dim motors As New SelbeDor.dbMotor_cls
        ' w holds 100 to 2200, so W22 is 2200, and the A columns take 1 to 22.
        Dim w As Double() = Enumerable.Range(1, 22).Select(Function(i) CDbl(i * 100)).ToArray()
        motors.Add("M10", "motor", 22, 400, w(0), w(1), w(2), w(3), w(4), w(5), w(6), w(7), w(8), w(9), w(10), w(11), w(12), w(13), w(14), w(15), w(16), w(17), w(18), w(19), w(20), w(21),
                   1, 2, 3, 4, 5, 6, 7, 8, 9, 10, 11, 12, 13, 14, 15, 16, 17, 18, 19, 20, 21, 22)
        Assert.Equal({"2200", "1", "22"}, {"W22", "A1", "A22"}.Select(Function(c) CStr(motors.Item(0)(c))))

        Dim limits As New SelbeDor.dbOperatingLimitsSpecial_cls
        limits.Add("TK", "R404A", 50, 2, 25, -40, True)
        Assert.Equal({"50", "2", "25", "-40", "True"}, {"LoadPct", "LineId", "TC", "Temin", "Fan"}.Select(Function(c) CStr(limits.Item(0)(c))))
    End Sub

    <Fact>
    Public Sub GetLanguageReadsAnotherLanguageOnALaterCall()
        ' The second call must replace the first language's texts, so field 2 of the CALCULATE row
        ' holds the Italian text.
        Dim file As String = Path.Combine(NewDataFolder(), "language.dcl")
        Dim texts As New SelbeDor.dbLanguageTexts_cls
        texts.GetLanguage("English", file)
        texts.GetLanguage("Italiano", file)
        Assert.Equal("Calcola", texts.GetColumn("textcode", "CALCULATE")(2))
    End Sub

    <Fact>
    Public Sub TheNameListsKeepEachNameOnce()
        Dim refrigerants As New SelbeDor.dbRefrigerantList_cls
        Dim groups As New SelbeDor.dbCompressorGroupList_cls
        Dim names As New SelbeDor.dbCompressorList_cls
        For Each name As String In {"R404A", "R22", "R404A"}
            refrigerants.Add(name)
            groups.Add(name)
            names.Add(name)
        Next
        ' The three lists share the DataBaseTable base; the second R404A is dropped and first-seen
        ' order is kept.
        For Each list As DataBaseTable.DataBaseTable In {CType(refrigerants, DataBaseTable.DataBaseTable), groups, names}
            Assert.Equal({"R404A", "R22"}, list.Item.Cast(Of DataRow).Select(Function(r) CStr(r(0))))
        Next
    End Sub

End Class
