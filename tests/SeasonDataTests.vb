''' <summary>
''' Checks the text forms of cSeasonData: the Report members give numbers as plain strings, the
''' Display members give labels that depend on whether the season is sampled, and the enum-based
''' names fall back to fixed marker texts when a value is unset. Loaded seasons come from the
''' Landings.csv fixture; the other cases use a new cSeasonData with fields set by hand.
''' ContainsData is checked to depend on the six catch figures alone.
''' </summary>
Public Class SeasonDataTests

    <Fact>
    Public Sub ReportAndDisplayFormsOfLoadedSeasons()
        Dim area As cAreaData = Loaded(Landings())
        Dim q1 As cSeasonData = area(1)
        Assert.Equal({"1", "4", "4", "3", "12", "800", "300", "1500"},
                     {q1.ReportSeasonNumber, q1.ReportPlusGroup, q1.PlusGroupDisplay, q1.LastClassDisplay,
                      q1.ReportSamples, q1.ReportMSamples, q1.ReportASamples, q1.ReportEffort})
        Assert.Equal({"120", "2", "1", "10", "100", "123"},
                     {q1.ReportOfficialCatch, q1.ReportUnallocated, q1.ReportAreaMisreported, q1.ReportDiscards,
                      q1.ReportSampledCatch, q1.ReportWGCatch})
        Assert.Equal({"Q", "Quarter", "Landings", "kwd"},
                     {q1.SeasonTypeAbbrev, q1.SeasonTypeName, q1.DisplayCatchCategory, q1.UnitEffortUnitName})
        Assert.Equal({"age/year", "age", "year", "year"},
                     {q1.CanumTypeDisplay, q1.CanumTypeName, q1.CanumTypeUnitName, q1.ReportUnitAgeOrLength})
        Assert.Equal({"k", "kg", "cm", "F"}, {q1.UnitCanumDisplay, q1.UnitMeanWgtDisplay, q1.UnitMeanLgtDisplay, q1.SexDisplay})
        ' The default indexer gives the class number as text: class 2 holds 300.
        Assert.Equal("300", q1(2))
        Assert.Equal("3", q1.ReportAgeLength(3))
        ' Commas, colons and semicolons become spaces, so "Otter trawl, 100mm" leaves two spaces
        ' between the words.
        Assert.Equal("Otter trawl  100mm", q1.ReportInfoFleet)
        Assert.Equal("checked  ok", q1.ReportInfoStockCoordinator)
        Assert.Equal("none  see notes", q1.ReportInfoGeneral)
        Assert.True(q1.ContainsData)

        Dim q2 As cSeasonData = area(2)
        ' For the unsampled season ReportPlusGroup is "-9" although PlusGroup holds 999, and the
        ' display forms read "None" or "<NA>".
        Assert.Equal({"-9", "None", "<NA>", "<NA>", "-9"},
                     {q2.ReportPlusGroup, q2.PlusGroupDisplay, q2.LastClassDisplay, q2.CanumTypeDisplay, q2.ReportEffort})
        Assert.Equal({"<NA>", "<NA>", "<NA>", "<NA>"}, {q2.UnitCanumDisplay, q2.UnitMeanWgtDisplay, q2.UnitMeanLgtDisplay, q2.SexDisplay})
        Assert.Equal("", q2.ReportInfoFleet)
    End Sub

    <Fact>
    Public Sub LengthTypesAndUnsetValuesHaveTheirOwnTexts()
        ' A season with no type set gets the marker texts, yet ReportUnitAgeOrLength still reads
        ' "year".
        Dim season As New cSeasonData
        Assert.Equal({"X", "XUnknownSeasonTypeX", "xxxUnitEffortUnitNamexxx"},
                     {season.SeasonTypeAbbrev, season.SeasonTypeName, season.UnitEffortUnitName})
        Assert.Equal({"xxxCanumTypeNamexxx", "xxxCanumTypeUnitNamexxx", "year"},
                     {season.CanumTypeName, season.CanumTypeUnitName, season.ReportUnitAgeOrLength})
        ' The CanumTypeDisplay marker shows only once the season is sampled; an unsampled one
        ' reads "<NA>" instead.
        season.Sampled = True
        Assert.Equal("xxxCanumTypeDisplayxxx", season.CanumTypeDisplay)
        season.CanumType = CanumType.LengthInMillimeters
        Assert.Equal({"lngt/mm", "lngt", "mm", "mm"},
                     {season.CanumTypeDisplay, season.CanumTypeName, season.CanumTypeUnitName, season.ReportUnitAgeOrLength})
        season.CanumType = CanumType.AgeInWinterRings
        Assert.Equal({"age/wr", "wr"}, {season.CanumTypeDisplay, season.CanumTypeUnitName})
        season.UnitEffort = UnitEffort.NotApplicable
        Assert.Equal("NA", season.UnitEffortUnitName)
        season.CatchCategory = "C"
        Assert.Equal("Catch", season.DisplayCatchCategory)
        ' An unknown category code such as "R" is shown as it stands.
        season.CatchCategory = "R"
        Assert.Equal("R", season.DisplayCatchCategory)
    End Sub

    <Fact>
    Public Sub OnlyTheSixCatchFiguresCountAsData()
        Dim season As New cSeasonData
        ' Effort, sample counts and class numbers do not count as data; a non-zero catch figure
        ' does, even a negative one.
        season.Effort = 5
        season.Samples = 3
        season.Number(0) = 10
        Assert.False(season.ContainsData)
        season.AreaMisreported = -1
        Assert.True(season.ContainsData)
    End Sub

End Class
