''' <summary>
''' Checks cAreaData.LoadData and its lookups against the Landings.csv fixture and against copies of
''' it with single cells changed through Sheets.Edited, which rewrites the sheet under a new file
''' name so the sheet name can differ too. Each test loads through Sheets.Loaded, which always
''' passes the year "2024", and reads seasons back through the 1-based default indexer. Cell
''' positions in edits are 1-based row and column, matching Worksheet.Cells. Country, species and
''' FindExcelRow are also checked directly, without loading; the file checks need Landings.csv in
''' the working folder.
''' </summary>
Public Class AreaDataTests

    <Fact>
    Public Sub LoadDataReadsASampledAndAnUnsampledQuarter()
        ' The fixture holds two quarter seasons: the first sampled with full class rows, the
        ' second unsampled.
        Dim area As cAreaData = Loaded(Landings())
        Assert.Equal(2, area.NumSeasons)
        Assert.Equal("Landings", area.SheetName)
        Assert.Equal("Denmark", area.Country)
        Assert.Equal(2024, area.Year)
        ' Year comes back as the integer 2024, while ReportYear keeps the string given to
        ' LoadData.
        Assert.Equal("2024", area.ReportYear)
        Assert.Equal("Gadus morhua", area.Species)

        Dim q1 As cSeasonData = area(1)
        Assert.Equal(SeasonType.Quarter, q1.SeasonType)
        Assert.Equal(1, q1.SeasonNumber)
        Assert.Equal("L", q1.CatchCategory)
        Assert.Equal("IVb", q1.Area)
        Assert.Equal("Div", q1.AreaType)
        Assert.Equal("Trawl", q1.Fleet)
        Assert.Equal("F", q1.Sex)
        Assert.Equal(CanumType.AgeInYears, q1.CanumType)
        Assert.Equal(UnitEffort.KiloWattDays, q1.UnitEffort)
        Assert.Equal(1500.0, q1.Effort)
        Assert.Equal({120.0, 2, 1, 10, 100, 123}, {q1.OfficialCatch, q1.Unallocated, q1.AreaMisreported, q1.Discards, q1.SampledCatch, q1.WGCatch})
        Assert.Equal({12, 800, 300}, {q1.Samples, q1.MSamples, q1.ASamples})
        Assert.True(q1.Sampled)
        Assert.Equal(4, q1.PlusGroup)
        Assert.Equal(3, q1.LastClass)
        Assert.Equal({"k", "kg", "cm"}, {q1.UnitCanum, q1.UnitMeanWgt, q1.UnitMeanLgt})
        ' Index 4 is the plus group class: its length and weight are read, but its number is 0.
        Assert.Equal({4.0, 0, 60, 1.6}, {q1.AgeLength(4), q1.Number(4), q1.Length(4), q1.Weight(4)})
        Assert.Equal(150.5, q1.Number(1))
        Assert.Equal("Otter trawl, 100mm", q1.InfoFleet)
        Assert.Equal("checked: ok", q1.InfoStockCoordinator)
        Assert.Equal("none; see notes", q1.InfoGeneral)

        Dim q2 As cSeasonData = area(2)
        Assert.Equal(2, q2.SeasonNumber)
        Assert.False(q2.Sampled)
        ' An unsampled season keeps -9 for effort, 999 for plus group and last class, and "na" for
        ' every unit and the sex.
        Assert.Equal(-9.0, q2.Effort)
        Assert.Equal(80.0, q2.WGCatch)
        Assert.Equal(0, q2.Samples)
        Assert.Equal({999, 999}, {q2.PlusGroup, q2.LastClass})
        Assert.Equal({"na", "na", "na", "na"}, {q2.UnitCanum, q2.UnitMeanWgt, q2.UnitMeanLgt, q2.Sex})
        Assert.Equal(0.0, q2.Number(1))
    End Sub

    <Fact>
    Public Sub SheetNameAndClassLabelSetCategoryAndCanumType()
        ' Edited's name argument becomes the sheet name; "NS_Discards" gives category "D".
        Assert.Equal("D", Loaded(Edited("NS_Discards"))(1).CatchCategory)
        ' Row 11, column 2 holds the class label: " length " (padded, lower case) gives
        ' centimetres, "Len" gives millimetres.
        Assert.Equal(CanumType.LengthInCentimeters, Loaded(Edited("Landings", 11, 2, " length "))(1).CanumType)
        Assert.Equal(CanumType.LengthInMillimeters, Loaded(Edited("Landings", 11, 2, "Len"))(1).CanumType)
    End Sub

    <Fact>
    Public Sub SeasonHeadersGiveTheirTypeAndTheScanStopsAtABlank()
        ' Season headers sit on row 8 at columns 3, 6 and 9; "Week 1" still builds a season, with
        ' the unknown-type texts.
        Dim area As cAreaData = Loaded(Edited("Landings", 8, 3, "Year", 8, 6, "Week 1"))
        Assert.Equal(SeasonType.Year, area(1).SeasonType)
        Assert.Equal("X", area(2).SeasonTypeAbbrev)
        Assert.Equal("XUnknownSeasonTypeX", area(2).SeasonTypeName)
        Assert.Equal(3, Loaded(Edited("Landings", 8, 9, "Quarter 3")).NumSeasons)
        ' "All year" in the first header leaves no season at all.
        Assert.Equal(0, Loaded(Edited("Landings", 8, 3, "All year")).NumSeasons)
    End Sub

    <Fact>
    Public Sub EffortUnitIsAnExactLowerCaseCode()
        ' The unit code in row 7, column 16 is matched exactly, so upper-case "KWD" falls to
        ' NotApplicable.
        Dim codes As New Dictionary(Of String, UnitEffort) From {
            {"kh", UnitEffort.KilosPerHour}, {"th", UnitEffort.TonsPerHour}, {"fd", UnitEffort.FishingDays},
            {"hf", UnitEffort.HoursFished}, {"KWD", UnitEffort.NotApplicable}}
        For Each code As KeyValuePair(Of String, UnitEffort) In codes
            Assert.Equal(code.Value, Loaded(Edited("Landings", 7, 16, code.Key))(1).UnitEffort)
        Next
        Dim season As cSeasonData = Loaded(Edited("Landings", 7, 3, "n/a"))(1)
        Assert.Equal(-9.0, season.Effort)
    End Sub

    <Fact>
    Public Sub SampledFlagTwoRowsAboveOfficialCatchOverridesTheRowBelowThePlusGroup()
        ' Row 23 is two rows above the "Official Catch (t)" label at row 25; a 0 there unsamples
        ' season 1 and sets its plus group to 999.
        Dim season As cSeasonData = Loaded(Edited("Landings", 23, 4, 0))(1)
        Assert.False(season.Sampled)
        Assert.Equal(999, season.PlusGroup)
        Assert.True(Loaded(Edited("Landings", 23, 7, 2))(2).Sampled)
        ' With the row 25 label renamed, official catch reads 0, the season stays sampled and
        ' Unallocated still reads 2.
        season = Loaded(Edited("Landings", 25, 1, "Catch"))(1)
        Assert.True(season.Sampled)
        Assert.Equal({0.0, 2}, {season.OfficialCatch, season.Unallocated})
    End Sub

    <Fact>
    Public Sub PlusGroupMarkerIsExactAndWithoutItOrAnAreaNoSeasonsAreBuilt()
        Assert.Equal(4, Loaded(Edited("Landings", 16, 1, "Plus-group"))(1).PlusGroup)
        ' The "Plus-group" label must match in case; "plus-group" yields no seasons.
        Assert.Equal(0, Loaded(Edited("Landings", 16, 1, "plus-group")).NumSeasons)
        Dim blankArea As cAreaData = Loaded(Edited("Landings", 4, 9, Nothing))
        Assert.Equal(0, blankArea.NumSeasons)
        Assert.Null(blankArea.Country)
    End Sub

    <Fact>
    Public Sub AreaTextIsPackedBeforeItsLookup()
        ' "VIIa - North" packs to "VIIaN", a SubDiv; an unknown area gives the XX texts.
        Dim season As cSeasonData = Loaded(Edited("Landings", 4, 9, "VIIa - North"))(1)
        Assert.Equal("VIIaN", season.Area)
        Assert.Equal("SubDiv", season.AreaType)
        Assert.Equal("SubDiv", Loaded(Edited("Landings", 4, 9, "IIa1"))(1).AreaType)
        season = Loaded(Edited("Landings", 4, 9, "Atlantis"))(1)
        Assert.Equal("XXAreaXX", season.Area)
        Assert.Equal("XXAreaTypeXX", season.AreaType)
    End Sub

    <Fact>
    Public Sub FindExcelRowMatchesPrefixesFromTheStartRowThenWholeLabelsAbove()
        Dim sht As Worksheet = Landings()
        ' From row 1 "official" finds row 25 by prefix; from row 26 only a whole label finds a row
        ' above, so "Official" gives 0.
        Assert.Equal(25, Lookups.FindExcelRow("official", sht, 1))
        Assert.Equal(26, Lookups.FindExcelRow("Unallocated (t)", sht, 26))
        Assert.Equal(25, Lookups.FindExcelRow("Official Catch (t)", sht, 26))
        Assert.Equal(0, Lookups.FindExcelRow("Official", sht, 26))
        Assert.Equal(0, Lookups.FindExcelRow("Sampled Catch t)", sht, 30))
    End Sub

    <Fact>
    Public Sub CountryAndSpeciesCodesOfALoadedSheet()
        Dim area As cAreaData = Loaded(Landings())
        Assert.Equal("DK", area.CountryCode)
        Assert.Equal("COD", area.SpeciesCode)
    End Sub

    <Fact>
    Public Sub CountryNamesAreTrimmedButSpeciesNamesAreNot()
        Dim area As New cAreaData
        ' Country names are trimmed and case-folded; an unknown one gives "XX".
        Dim countries As New Dictionary(Of String, String) From {
            {" the netherlands ", "NL"}, {"UK(Scotland)", "UKS"}, {"Great Britian", "UK"}, {"Atlantis", "XX"}}
        For Each country As KeyValuePair(Of String, String) In countries
            area.Country = country.Key
            Assert.Equal(country.Value, area.CountryCode)
        Next
        Dim species As New Dictionary(Of String, String) From {
            {"haddock", "HAD"}, {"Solea solea", "SOL"}, {"Sepiidae,Sepiolidae", "CTL"}, {"Loliginidae, Ommastrephidae", "SQU"},
            {"COD ", "XXSpeciesXX"}, {"Kraken", "XXSpeciesXX"}}
        For Each name As KeyValuePair(Of String, String) In species
            area.Species = name.Key
            Assert.Equal(name.Value, area.SpeciesCode)
            Assert.Equal(name.Value, Lookups.FindSpeciesCode(name.Key))
        Next
    End Sub

    <Fact>
    Public Sub FileAndFolderChecksTellFilesFromFolders()
        Dim area As New cAreaData
        Dim folder As String = IO.Path.GetFullPath(".")
        Dim file As String = IO.Path.GetFullPath("Landings.csv")
        ' FileExists is false for a folder, and FolderExists is false for a file.
        Assert.True(area.FileExists(file))
        Assert.False(area.FileExists(folder))
        Assert.False(area.FileExists(file & ".missing"))
        Assert.True(area.FolderExists(folder))
        Assert.False(area.FolderExists(file))
    End Sub

End Class
