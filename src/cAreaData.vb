' Reads one catch-sampling worksheet through Excel interop and turns it into per-season
' cSeasonData records, along with header values such as country, species, fleet and year. LoadData
' does the reading. It takes fixed header cells, finds the plus-group marker in column A and reads
' the season headings on row 8. It then builds one record per heading from that season's
' three-column block. CountryCode and SpeciesCode map the free-text country and species that
' LoadData stored to short codes. The 1-based default Season property hands out the built records,
' and NumSeasons says how many are valid.
Imports Microsoft.Office.Interop
Public Class cAreaData
#Region "Private Members"
    Private mstrCountryName As String
    Private mstrFleet As String
    Private mstrAreaType As String
    Private mstrArea As String
    Private mstrSpecies As String
    Private mstrCatchCategory As String
    Private mstrReportingCategory As String
    Private mstrUnitCaton As String
    Private mstrCatonSource As String
    Private mintYear As Integer
    ''' <summary>
    ''' Plus-group row minus 12, because class rows start at row 12; copied to each sampled season
    ''' as PlusGroup.
    ''' </summary>
    Private mintPlusGroup As Integer
    ''' <summary>
    ''' Row in column A where the plus-group marker was found; the Sampled flag and the per-class
    ''' loop are both positioned from it.
    ''' </summary>
    Private mintPlusGroupRow As Integer
    Private mstrUnitMeanLgt As String
    Private mstrUnitCanum As String
    Private mstrUnitMeanWgt As String
    Private mstrSex As String
    Private mblnEmpty As Boolean
    ''' <summary>
    ''' Set to Q only when a heading starting with QUARTER is read; other headings leave it
    ''' unchanged.
    ''' </summary>
    Private mchrSeasonType As Char
    ''' <summary>
    ''' Count of headings read before ALL YEAR or a blank cell, so 0 to 15 given the column loop's
    ''' cap.
    ''' </summary>
    Private mintNumSeasons As Integer
    ''' <summary>
    ''' Worksheet name, kept for SheetName and used to choose between the landings and discards
    ''' category.
    ''' </summary>
    Private mstrSheetName As String
    Private mCanumType As CanumType
    ''' <summary>
    ''' 51 slots indexed from 0; LoadData fills 0 to NumSeasons-1 with new records, and any higher
    ''' slots keep whatever they held before (Nothing on a fresh instance).
    ''' </summary>
    Private mSeasons(50) As cSeasonData

#End Region

#Region "Methods"
    ''' <summary>
    ''' Fills this instance from sht; strYear is appended to any season name whose year cell, two
    ''' columns right of its heading, is blank. An empty area cell at row 4, column 9 stops the load
    ''' before anything but the defaults is set. No seasons are built unless a plus-group marker
    ''' appears in column A within the first 500 rows. In both cases NumSeasons keeps its previous
    ''' value.
    ''' </summary>
    Public Sub LoadData(ByVal sht As Excel.Worksheet, ByVal strYear As String)
        Dim rng As Excel.Range
        Dim blnLastFound As Boolean
        Dim blnFound As Boolean
        Dim lngRow As Integer
        Dim lngOfficialCatchRow As Integer
        Dim lngCol As Integer
        Dim lngClassRow As Integer
        Dim strAreaCode As String
        Dim strSeasonType As String
        Dim strFleetName As String
        ' Starts with one slot; ReDim Preserve grows it as headings are found, so index k holds
        ' the name built from heading k+1.
        Dim SeasonNames(0) As String
        mstrSheetName = sht.Name
        'Assume Landings data unless discard is in the sheet name
        If UCase(mstrSheetName).IndexOf("DIS") > -1 Then
            mstrCatchCategory = "D"
        Else
            mstrCatchCategory = "L"
        End If
        ' Fixed codes and units that every season receives; the three unit fields for mean weight,
        ' numbers and mean length are later replaced by "na" on unsampled seasons.
        mstrReportingCategory = "R"
        mstrUnitCaton = "t"
        mstrCatonSource = "WG"
        mstrUnitMeanWgt = "kg"
        mstrUnitCanum = "k"
        mstrUnitMeanLgt = "cm"
        'AreaType
        rng = sht.Cells(4, 9)
        If Not IsNothing(rng.Value) Then
            ' Normalises the area text before lookup: spaces and hyphens are removed, compass
            ' words shrink to one letter and DISCARDS is dropped. For example, "Central - North"
            ' becomes CENTRALNORTH, then CNORTH, then CN.
            strAreaCode = CStr(rng.Value).ToUpper.Replace(" ", "")
            strAreaCode = strAreaCode.Replace("-", "")
            strAreaCode = strAreaCode.Replace("CENTRAL", "C")
            strAreaCode = strAreaCode.Replace("NORTH", "N")
            strAreaCode = strAreaCode.Replace("SOUTH", "S")
            strAreaCode = strAreaCode.Replace("WEST", "W")
            strAreaCode = strAreaCode.Replace("EAST", "E")
            strAreaCode = strAreaCode.Replace("DISCARDS", "")
            ' Both lookups receive the same normalised code, which is already upper case at this
            ' point.
            mstrAreaType = Lookups.FindAreaType(strAreaCode.ToUpper)
            mstrArea = Lookups.FindArea(strAreaCode.ToUpper)
            'Species
            rng = sht.Cells(5, 3)
            mstrSpecies = rng.Value
            ' Fleet
            rng = sht.Cells(5, 9)
            ' Held only in a local and copied to each season's Fleet; the class's own Fleet
            ' property is not set here.
            strFleetName = rng.Value
            'Country
            rng = sht.Cells(4, 3)
            mstrCountryName = rng.Value
            ' Column B of row 11 decides how class values are read: AGE gives ages, LENGTH gives
            ' centimetres, and any other text gives millimetres.
            rng = sht.Cells(11, 2)
            If LTrim(RTrim(CStr(rng.Value).ToUpper)) = "AGE" Then
                mCanumType = CanumType.AgeInYears
            Else

                If LTrim(RTrim(CStr(rng.Value).ToUpper)) = "LENGTH" Then
                    mCanumType = CanumType.LengthInCentimeters
                Else
                    mCanumType = CanumType.LengthInMillimeters
                End If
            End If
            'Year
            rng = sht.Cells(6, 3)
            ' Implicit conversion of the cell to Integer; an empty cell gives 0.
            mintYear = rng.Value
            'Plus Group
            blnFound = False
            ' Scans column A from row 1 for either marker text and stops at the first match or
            ' after row 500. Because class rows start at 12, a marker on row 20 gives PlusGroup 8
            ' and class indexes 0 to 8.
            lngRow = 1
            Do While Not blnFound And lngRow <= 500
                rng = sht.Cells(lngRow, 1)
                If CStr(rng.Value) = "+group-->" Or CStr(rng.Value) = "Plus-group" Then
                    blnFound = True
                    mintPlusGroupRow = lngRow
                    mintPlusGroup = mintPlusGroupRow - 12
                End If
                lngRow = lngRow + 1
            Loop
            ' Sex
            mstrSex = "N"
            ' Row 6, column 14 holds the sex. Anything other than M or F after trimming, for
            ' example "m" or "Both", becomes N.
            rng = sht.Cells(6, 14)
            If Not IsNothing(rng) Then
                mstrSex = rng.Value
                mstrSex = LTrim(RTrim(mstrSex))
                If Not (mstrSex = "M" Or mstrSex = "F") Then
                    mstrSex = "N"
                End If
            End If
            ' Reads season headings along row 8 in columns 3, 6, 9 and on up to column 45. It
            ' stops at ALL YEAR or an empty cell, and each heading becomes a name such as a season
            ' code followed by a year.
            If blnFound Then
                blnLastFound = False
                lngCol = 1
                ' lngCol is 1-based here, so heading k sits in column 3k and its year cell in
                ' column 3k+2.
                Do While Not blnLastFound And lngCol <= 15
                    rng = sht.Cells(8, 3 * lngCol)
                    If UCase(CStr(rng.Value)) = "ALL YEAR" Or CStr(rng.Value) = "" Then
                        blnLastFound = True
                    Else
                        ReDim Preserve SeasonNames(lngCol - 1)
                        If Left(UCase(CStr(rng.Value)), 7) = "QUARTER" Then
                            ' "Quarter 2" upper-cases to QUARTER 2; the text from index 8 onward
                            ' is "2", giving Q2.
                            strSeasonType = "Q" & UCase(CStr(rng.Value)).Substring(8)
                            mchrSeasonType = "Q"
                        Else
                            strSeasonType = UCase(CStr(rng.Value))
                        End If
                        rng = sht.Cells(8, 3 * lngCol + 2)
                        If CStr(rng.Value) = "" Then
                            SeasonNames(lngCol - 1) = strSeasonType & " " & strYear
                        Else
                            SeasonNames(lngCol - 1) = strSeasonType & " " & CStr(rng.Value)
                        End If
                        lngCol = lngCol + 1
                    End If
                Loop
                ' lngCol ends one past the last heading read, so this is the heading count; zero
                ' headings make the loop below do nothing.
                mintNumSeasons = lngCol - 1
                ' From here lngCol is 0-based: season k owns columns 3k+3 to 3k+5 (numbers, middle
                ' column, weights), so for example k=1 uses columns 6, 7 and 8.
                For lngCol = 0 To mintNumSeasons - 1
                    mSeasons(lngCol) = New cSeasonData
                    mSeasons(lngCol).Country = mstrCountryName
                    mSeasons(lngCol).Year = mintYear
                    mSeasons(lngCol).AreaType = mstrAreaType
                    mSeasons(lngCol).Area = mstrArea
                    mSeasons(lngCol).Species = mstrSpecies
                    ' These zero defaults remain when a label row is not found or its cell is not
                    ' numeric.
                    mSeasons(lngCol).OfficialCatch = 0
                    mSeasons(lngCol).Unallocated = 0
                    mSeasons(lngCol).AreaMisreported = 0
                    mSeasons(lngCol).Discards = 0
                    mSeasons(lngCol).SampledCatch = 0
                    mSeasons(lngCol).WGCatch = 0
                    mSeasons(lngCol).Samples = 0
                    mSeasons(lngCol).MSamples = 0
                    mSeasons(lngCol).ASamples = 0
                    mSeasons(lngCol).Sampled = False
                    mSeasons(lngCol).AreaType = mstrAreaType
                    mSeasons(lngCol).Area = mstrArea
                    mSeasons(lngCol).CatchCategory = mstrCatchCategory
                    mSeasons(lngCol).ReportingCategory = mstrReportingCategory
                    mSeasons(lngCol).UnitCaton = mstrUnitCaton
                    mSeasons(lngCol).CatonSource = mstrCatonSource
                    mSeasons(lngCol).Fleet = strFleetName
                    mSeasons(lngCol).Sex = mstrSex
                    mSeasons(lngCol).CanumType = mCanumType
                    ' Effort keeps -9 and UnitEffort keeps NotApplicable unless the row-7 cells
                    ' read below supply values.
                    mSeasons(lngCol).Effort = -9
                    mSeasons(lngCol).UnitEffort = UnitEffort.NotApplicable
                    ' The first letter of the built name picks the season type; headings starting
                    ' with any other letter leave SeasonType as the new record had it.
                    Select Case SeasonNames(lngCol).Substring(0, 1)
                        Case "Q"
                            mSeasons(lngCol).SeasonType = SeasonType.Quarter
                            ' The second character of a name like Q2 becomes the quarter number.
                            mSeasons(lngCol).SeasonNumber = SeasonNames(lngCol).Substring(1, 1)
                        Case "M"
                            mSeasons(lngCol).SeasonType = SeasonType.Month
                        Case "Y"
                            mSeasons(lngCol).SeasonType = SeasonType.Year
                    End Select
                    ' Row 7, column 16 holds one effort-unit code shared by all seasons, reread
                    ' for each season; a code matching none of the five listed keeps
                    ' NotApplicable.
                    rng = sht.Cells(7, 16)
                    If Not IsNothing(rng) Then
                        If rng.Value = "kwd" Then
                            mSeasons(lngCol).UnitEffort = UnitEffort.KiloWattDays
                        End If
                        If rng.Value = "kh" Then
                            mSeasons(lngCol).UnitEffort = UnitEffort.KilosPerHour
                        End If

                        If rng.Value = "th" Then
                            mSeasons(lngCol).UnitEffort = UnitEffort.TonsPerHour
                        End If

                        If rng.Value = "fd" Then
                            mSeasons(lngCol).UnitEffort = UnitEffort.FishingDays
                        End If

                        If rng.Value = "hf" Then
                            mSeasons(lngCol).UnitEffort = UnitEffort.HoursFished
                        End If
                        Dim rng2 As Excel.Range
                        ' Effort for season k sits on row 7 in that season's first column, 3k+3,
                        ' and is only taken when numeric.
                        rng2 = sht.Cells(7, 3 * lngCol + 3)
                        If Not IsNothing(rng2) AndAlso IsNumeric(rng2.Value) Then
                            mSeasons(lngCol).Effort = rng2.Value
                        End If
                    End If
                    ' Catch labels are searched one after another, each search passed the row
                    ' after the previous result, so the labels are expected in this order. The
                    ' first search is passed 25 as its start argument. A result of 0 is treated as
                    ' not found, and the following search then starts at row 1.
                    lngRow = 0
                    lngRow = Lookups.FindExcelRow("Official Catch (t)", sht, 25)
                    ' Kept because the Sampled check below reads the row two above it.
                    lngOfficialCatchRow = lngRow
                    If lngRow > 0 Then
                        ' Catch totals for season k come from the middle column 3k+4 of the found
                        ' row, for example column 4 for the first season.
                        rng = sht.Cells(lngRow, (3 * lngCol + 4))
                        If Not IsNothing(rng) AndAlso IsNumeric(rng.Value) Then
                            mSeasons(lngCol).OfficialCatch = rng.Value
                        End If
                    End If
                    lngRow = Lookups.FindExcelRow("Unallocated (t)", sht, lngRow + 1)
                    If lngRow > 0 Then
                        rng = sht.Cells(lngRow, 3 * lngCol + 4)
                        If Not IsNothing(rng) AndAlso IsNumeric(rng.Value) Then
                            mSeasons(lngCol).Unallocated = rng.Value
                        End If
                    End If
                    lngRow = Lookups.FindExcelRow("Area-Misreported (t)", sht, lngRow + 1)
                    If lngRow > 0 Then
                        rng = sht.Cells(lngRow, 3 * lngCol + 4)
                        If Not IsNothing(rng) AndAlso IsNumeric(rng.Value) Then
                            mSeasons(lngCol).AreaMisreported = rng.Value
                        End If
                    End If
                    lngRow = Lookups.FindExcelRow("Discards (t)", sht, lngRow + 1)
                    If lngRow > 0 Then
                        rng = sht.Cells(lngRow, 3 * lngCol + 4)
                        If Not IsNothing(rng) AndAlso IsNumeric(rng.Value) Then
                            mSeasons(lngCol).Discards = rng.Value
                        End If
                    End If
                    ' Two spellings of the label are tried; the second search is passed row 1
                    ' because lngRow is 0 at that point.
                    lngRow = Lookups.FindExcelRow("Sampled Catch t)", sht, lngRow + 1)
                    If lngRow = 0 Then
                        lngRow = Lookups.FindExcelRow("Sampled Catch (t)", sht, lngRow + 1)
                    End If
                    If lngRow > 0 Then
                        rng = sht.Cells(lngRow, 3 * lngCol + 4)
                        If Not IsNothing(rng) AndAlso IsNumeric(rng.Value) Then
                            mSeasons(lngCol).SampledCatch = rng.Value
                        End If
                    End If
                    lngRow = Lookups.FindExcelRow("WG Catch (t)", sht, lngRow + 1)
                    If lngRow > 0 Then
                        rng = sht.Cells(lngRow, 3 * lngCol + 4)
                        If Not IsNothing(rng) AndAlso IsNumeric(rng.Value) Then
                            mSeasons(lngCol).WGCatch = rng.Value
                        End If
                    End If
                    ' A season counts as sampled when the cell in its middle column just below the
                    ' plus-group row is numeric and above zero; a non-numeric cell leaves Sampled
                    ' False.
                    rng = sht.Cells(mintPlusGroupRow + 1, 3 * lngCol + 4)
                    If Not IsNothing(rng) AndAlso IsNumeric(rng.Value) Then
                        mSeasons(lngCol).Sampled = rng.Value > 0
                    End If
                    ' This check runs after the plus-group check, so when this cell is numeric its
                    ' result replaces the one taken from below the plus group. Without an Official
                    ' Catch row there is no such cell, and the plus-group result stands.
                    If lngOfficialCatchRow > 2 Then
                        rng = sht.Cells(lngOfficialCatchRow - 2, 3 * lngCol + 4)
                        If Not IsNothing(rng) AndAlso IsNumeric(rng.Value) Then
                            mSeasons(lngCol).Sampled = rng.Value > 0
                        End If
                    End If
                    ' Only sampled seasons read sample counts and per-class data. These searches
                    ' continue from the WG Catch result, or from row 1 if that label was not
                    ' found.
                    If mSeasons(lngCol).Sampled Then
                        lngRow = Lookups.FindExcelRow("No. Samples", sht, lngRow + 1)
                        If lngRow > 0 Then
                            rng = sht.Cells(lngRow, 3 * lngCol + 4)
                            If Not IsNothing(rng) AndAlso IsNumeric(rng.Value) Then
                                mSeasons(lngCol).Samples = rng.Value
                            End If
                        End If
                        lngRow = Lookups.FindExcelRow("No. Measured", sht, lngRow + 1)
                        If lngRow > 0 Then
                            rng = sht.Cells(lngRow, 3 * lngCol + 4)
                            If Not IsNothing(rng) AndAlso IsNumeric(rng.Value) Then
                                mSeasons(lngCol).MSamples = rng.Value
                            End If
                        End If
                        lngRow = Lookups.FindExcelRow("No. Aged", sht, lngRow + 1)
                        If lngRow > 0 Then
                            rng = sht.Cells(lngRow, 3 * lngCol + 4)
                            If Not IsNothing(rng) AndAlso IsNumeric(rng.Value) Then
                                mSeasons(lngCol).ASamples = rng.Value
                            End If
                        End If
                        'Find Last Class with Count not zero
                        lngClassRow = mintPlusGroupRow
                        blnLastFound = False
                        Do While Not blnLastFound And lngClassRow > 11
                            rng = sht.Cells(lngClassRow, 3 * lngCol + 3)
                            If Not IsNothing(rng) AndAlso rng.Value > 0 Then
                                blnLastFound = True
                                Dim rng2 As Excel.Range
                                rng2 = sht.Cells(lngClassRow, 2)
                                mSeasons(lngCol).LastClass = rng2.Value
                            End If
                            lngClassRow = lngClassRow - 1
                        Loop

                        mSeasons(lngCol).UnitMeanWgt = mstrUnitMeanWgt
                        mSeasons(lngCol).UnitCanum = mstrUnitCanum
                        mSeasons(lngCol).UnitMeanLgt = mstrUnitMeanLgt
                        mSeasons(lngCol).PlusGroup = mintPlusGroup
                        ' Fills indexes 0 to PlusGroup, one per sheet row from 12 to the
                        ' plus-group row. Val reads the leading number of each cell, so text
                        ' without one gives 0.
                        For lngClassRow = 0 To mintPlusGroupRow - 12
                            rng = sht.Cells(lngClassRow + 12, 2)
                            mSeasons(lngCol).AgeLength(lngClassRow) = Val(rng.Value)
                            rng = sht.Cells(lngClassRow + 12, 3 * lngCol + 3)
                            mSeasons(lngCol).Number(lngClassRow) = Val(rng.Value)
                            rng = sht.Cells(lngClassRow + 12, 3 * lngCol + 4)
                            mSeasons(lngCol).Length(lngClassRow) = Val(rng.Value)
                            rng = sht.Cells(lngClassRow + 12, 3 * lngCol + 5)
                            mSeasons(lngCol).Weight(lngClassRow) = Val(rng.Value)
                        Next
                    Else
                        ' Unsampled seasons get "na" units and sex, 999 for LastClass and
                        ' PlusGroup, and no per-class data.
                        mSeasons(lngCol).UnitMeanWgt = "na"
                        mSeasons(lngCol).UnitCanum = "na"
                        mSeasons(lngCol).UnitMeanLgt = "na"
                        mSeasons(lngCol).Sex = "na"
                        mSeasons(lngCol).LastClass = 999
                        mSeasons(lngCol).PlusGroup = 999
                    End If
                    'Info Fields here
                    lngRow = Lookups.FindExcelRow("infoFleet", sht, lngRow + 1)
                    If lngRow > 0 Then
                        rng = sht.Cells(lngRow, 3 * lngCol + 4)
                        If Not IsNothing(rng) Then
                            mSeasons(lngCol).InfoFleet = rng.Value
                        End If
                    End If
                    lngRow = Lookups.FindExcelRow("infoStockCoordinator", sht, lngRow + 1)
                    If lngRow > 0 Then
                        rng = sht.Cells(lngRow, 3 * lngCol + 4)
                        If Not IsNothing(rng) Then
                            mSeasons(lngCol).InfoStockCoordinator = rng.Value
                        End If
                    End If
                    lngRow = Lookups.FindExcelRow("infoGeneral", sht, lngRow + 1)
                    If lngRow > 0 Then
                        rng = sht.Cells(lngRow, 3 * lngCol + 4)
                        If Not IsNothing(rng) Then
                            mSeasons(lngCol).InfoGeneral = rng.Value
                        End If
                    End If
                Next
            End If
        End If
    End Sub

#End Region
    ''' <summary>
    ''' Returns only what was assigned through this setter; LoadData writes the fleet name to each
    ''' season instead.
    ''' </summary>
    Public Property Fleet() As String
        Get
            Fleet = mstrFleet
        End Get
        Set(ByVal value As String)
            mstrFleet = value
        End Set
    End Property
    Public ReadOnly Property ReportYear() As String
        Get
            ' Year as text; 0 until a year is loaded or set.
            ReportYear = mintYear.ToString
        End Get
    End Property
    Public Property Year() As Integer
        Get
            Year = mintYear
        End Get
        Set(ByVal value As Integer)
            mintYear = value
        End Set
    End Property
    Public Property Country() As String
        Get
            Country = mstrCountryName
        End Get
        Set(ByVal value As String)
            mstrCountryName = value
        End Set
    End Property
    ''' <summary>
    ''' Trims and upper-cases the stored country name, then maps full names and code forms to one
    ''' code. For example " uk(scotland) " gives UKS, Jersey gives JE, and unmatched text gives XX.
    ''' A country must have been set, because ToUpper on Nothing throws NullReferenceException.
    ''' </summary>
    Public ReadOnly Property CountryCode() As String
        Get
            Dim strInput As String = mstrCountryName.ToUpper.Trim
            Select Case strInput
                Case "BELGIUM", "BE"
                    CountryCode = "BE"
                Case "CANADA", "CA"
                    CountryCode = "CA"
                Case "GERMANY", "DE"
                    CountryCode = "DE"
                Case "DENMARK", "DK"
                    CountryCode = "DK"
                Case "ESTONIA", "EE"
                    CountryCode = "EE"
                Case "SPAIN", "ES"
                    CountryCode = "ES"
                Case "FINLAND", "FI"
                    CountryCode = "FI"
                Case "FAROE ISLANDS", "FAROES", "FO"
                    CountryCode = "FO"
                Case "FRANCE", "FR"
                    CountryCode = "FR"
                Case "GREENLAND", "GL"
                    CountryCode = "GL"
                Case "IRELAND", "IE", "IRL"
                    CountryCode = "IE"
                Case "ICELAND", "IS"
                    CountryCode = "IS"
                Case "ITALY", "IT"
                    CountryCode = "IT"
                Case "LITHUANIA", "LT"
                    CountryCode = "LT"
                Case "LATVIA", "LV"
                    CountryCode = "LV"
                Case "THE NETHERLANDS", "NETHERLANDS", "NL"
                    CountryCode = "NL"
                Case "NORWAY", "NO"
                    CountryCode = "NO"
                Case "POLAND", "PL"
                    CountryCode = "PL"
                Case "PORTUGAL", "PT"
                    CountryCode = "PT"
                Case "RUSSIA", "RU"
                    CountryCode = "RU"
                Case "SWEDEN", "SE"
                    CountryCode = "SE"
                Case "UNITED KINGDOM", "UK", "GB", "BRITIAN", "GREAT BRITIAN"
                    CountryCode = "UK"
                Case "ENGLAND & WALES", "ENGLAND + WALES", "UK (ENGLAND)", "ENGLAND", "UNITED KINGDOM (ENGLAND)", "UKE", "UK(ENGLAND)"
                    CountryCode = "UKE"
                Case "NORTHERN IRELAND", "UK (NORTHERN IRELAND)", "UNITED KINGDOM (NORTHERN IRELAND)", "UKN", "UK(NORTHERN IRELAND)"
                    CountryCode = "UKN"
                Case "SCOTLAND", "UK (SCOTLAND)", "UNITED KINGDOM (SCOTLAND)", "UKS", "UK(SCOTLAND)"
                    CountryCode = "UKS"
                Case "JERSEY", "JY", "CHJ"
                    CountryCode = "JE"
                Case "GUERNSEY", "GY", "CHG"
                    CountryCode = "GG"
                Case "ISLE OF MAN"
                    CountryCode = "IM"
                Case Else
                    CountryCode = "XX"
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Upper-cases the species text and matches it exactly against codes, scientific names and
    ''' common names; for example "Gadus morhua" gives COD, and anything unmatched gives
    ''' XXSpeciesXX. Unlike CountryCode the text is not trimmed, so surrounding spaces lead to the
    ''' fallback, and a Nothing species throws on ToUpper.
    ''' </summary>
    Public ReadOnly Property SpeciesCode() As String
        Get
            Dim strInput As String = mstrSpecies.ToUpper
            Select Case strInput
                Case "AAS", "ASTACUS ASTACUS", "NOBLE CRAYFISH"
                    Return "AAS"
                Case "ALF", "BERYX SPP", "ALFONSINO"
                    Return "ALF"
                Case "ANE", "ENGRAULIS ENCRASICOLUS", "ANCHOVY"
                    Return "ANE"
                Case "ANF", "LOPHIIDAE"
                    Return "ANF"
                Case "ANK", "LOPHIUS BUDEGASSA", "ANGLER BLACK-BELLIED"
                    Return "ANK"
                Case "ARU", "ARGENTINA SILUS", "GREATER ARGENTINE"
                    Return "ARU"
                Case "BLI", "MOLVA DYPTERYGIA"
                    Return "BLI"
                Case "BLL", "SCOPHTHALMUS RHOMBUS", "BRILL"
                    Return "BLL"
                Case "BRF", "HELICOLENUS DACTYLOPTERUS", "BLACKBELLY ROSEFISH"
                    Return "BRF"
                Case "BSF", "APHANOPUS CARBO", "BLACK SCABBARD"
                    Return "BSF"
                Case "BSK", "CETORHINUS MAXIMUS", "BASKING SHARK"
                    Return "BSK"
                Case "BSS", "DICENTRARCHUS LABRAX", "SEA BASS"
                    Return "BSS"
                Case "CAP", "MALLOTUS VILLOSUS"
                    Return "CAP"
                Case "CMO", "CHIMAERA MONSTROSA", "RABBIT FISH"
                    Return "CMO"
                Case "COD", "GADUS MORHUA"
                    Return "COD"
                Case "CTC", "SEPIA OFFICINALIS", "COMMON CUTTLEFISH"
                    Return "CTC"
                ' The combined family text with its comma, and each family name alone, all map to
                ' the same code.
                Case "CTL", "SEPIIDAE,SEPIOLIDAE", "SEPIIDAE", "SEPIOLIDAE"
                    Return "CTL"
                Case "CYO", "CENTROSCYMNUS COELOLEPIS", "PORTUGUESE DOGFISH"
                    Return "CYO"
                Case "DAB", "LIMANDA LIMANDA"
                    Return "DAB"
                Case "DGS", "SQUALUS ACANTHIAS", "SPURDOG"
                    Return "DGS"
                Case "ELE", "ANGUILLA ANGUILLA", "EEL"
                    Return "ELE"
                Case "EPI", "EPIGONUS TELESCOPUS", "BLACK CARDINAL FISH"
                    Return "EPI"
                Case "FLE", "PLATICHTHYS FLESUS", "FLOUNDER"
                    Return "FLE"
                Case "GFB", "PHYCIS BLENNOIDES", "GREATER FORKBEARD"
                    Return "GFB"
                Case "GHL", "REINHARDTIUS HIPPOGLOSSOIDES", "GREENLAND HALIBUT"
                    Return "GHL"
                Case "GUQ", "CENTROPHORUS SQUAMOSUS", "LEAFSCALE GULPER SHARK"
                    Return "GUQ"
                Case "HAD", "MELANOGRAMMUS AEGLEFINUS", "HADDOCK"
                    Return "HAD"
                Case "HER", "CLUPEA HARENGUS", "HERRING"
                    Return "HER"
                Case "HKE", "MERLUCCIUS MERLUCCIUS", "HAKE"
                    Return "HKE"
                Case "HOM", "TRACHURUS TRACHURUS", "HORSE MACKEREL"
                    Return "HOM"
                Case "KEF", "CHACEON AFFINIS"
                    Return "KEF"
                Case "LDB", "LEPIDORHOMBUS BOSCII", "FOUR-SPOT MEGRIM"
                    Return "LDB"
                Case "LEZ", "LEPIDORHOMBUS SPP"
                    Return "LEZ"
                Case "LIN", "MOLVA MOLVA", "LING"
                    Return "LIN"
                Case "MAC", "SCOMBER SCOMBRUS", "MACKEREL"
                    Return "MAC"
                Case "MEG", "LEPIDORHOMBUS WHIFFIAGONIS", "MEGRIM"
                    Return "MEG"
                Case "MNZ", "LOPHIUS SPP"
                    Return "MNZ"
                Case "MON", "LOPHIUS PISCATORIUS", "ANGLER WHITE-BELLIED"
                    Return "MON"
                Case "MOR", "MORIDAE"
                    Return "MOR"
                Case "NEP", "NEPHROPS NORVEGICUS", "NEPHROPS"
                    Return "NEP"
                Case "NOP", "TRISOPTERUS ESMARKII", "NORWAY POUT"
                    Return "NOP"
                Case "OCT", "OCTOPODIDAE"
                    Return "OCT"
                Case "ORY", "HOPLOSTETHUS ATLANTICUS", "ORANGE ROUGHY"
                    Return "ORY"
                Case "PAN", "PANDALUS SPP"
                    Return "PAN"
                Case "PIL", "SARDINA PILCHARDUS", "PILCHARD", "SARDINE"
                    Return "PIL"
                Case "PLE", "PLEURONECTES PLATESSA", "PLAICE"
                    Return "PLE"
                Case "POK", "POLLACHIUS VIRENS", "SAITHE"
                    Return "POK"
                Case "POR", "LAMNA NASUS", "PORBEAGLE SHARK"
                    Return "POR"
                Case "PRA", "PANDALUS BOREALIS", "NORTHERN DEEPWATER PRAWN"
                    Return "PRA"
                Case "REB", "SEBASTES MENTELLA", "DEEPSEA REDFISH"
                    Return "REB"
                Case "RED", "SEBASTES SPP"
                    Return "RED"
                Case "REG", "SEBASTES MARINUS", "GOLDEN REDFISH"
                    Return "REG"
                Case "RHG", "MACROURUS BERGLAX", "ROUGHHEAD GRENADIER"
                    Return "RHG"
                Case "RNG", "CORYPHAENOIDES RUPESTRIS", "GRENADIER ROUNDNOSE"
                    Return "RNG"
                Case "SAL", "SALMO SALAR", "ATLANTIC SALMON"
                    Return "SAL"
                Case "SAN", "AMMODYTES SPP"
                    Return "SAN"
                Case "SBR", "PAGELLUS BOGARAVEO", "RED SEABREAM"
                    Return "SBR"
                Case "SCK", "DALATIAS LICHA", "KITEFIN SHARK"
                    Return "SCK"
                Case "SFS", "LEPIDOPUS CAUDATUS", "SILVER SCABBARDFISH"
                    Return "SFS"
                Case "SKX", "ELASMOBRANCHII"
                    Return "SKX"
                Case "SOL", "SOLEA SOLEA", "BLACK SOLE"
                    Return "SOL"
                Case "SPR", "SPRATTUS SPRATTUS", "SPRAT"
                    Return "SPR"
                Case "SQC", "LOLIGO SPP"
                    Return "SQC"
                Case "SQE", "TODARODES SAGITTATUS", "EUROPEAN FLYING"
                    Return "SQE"
                Case "SQI", "ILLEX ILLECEBROSUS"
                    Return "SQI"
                ' As with CTL, the combined text and each family name alone give the same code.
                Case "SQU", "LOLIGINIDAE, OMMASTREPHIDAE", "LOLIGINIDAE", "OMMASTREPHIDAE"
                    Return "SQU"
                Case "TRS", "SALMO TRUTTA", "BROWN TROUT"
                    Return "TRS"
                Case "TUR", "PSETTA MAXIMA", "TURBOT"
                    Return "TUR"
                Case "USK", "BROSME BROSME", "TUSK"
                    Return "USK"
                Case "WHB", "MICROMESISTIUS POUTASSOU", "BLUE WHITING"
                    Return "WHB"
                Case "WHG", "MERLANGIUS MERLANGUS", "WHITING"
                    Return "WHG"
                Case "WRF", "POLYPRION AMERICANUS", "WRECKFISH"
                    Return "WRF"
                Case Else
                    Return "XXSpeciesXX"
            End Select
        End Get
    End Property
    Public Property Species() As String
        Get
            Species = mstrSpecies
        End Get
        Set(ByVal value As String)
            mstrSpecies = value

        End Set
    End Property
    ''' <summary>
    ''' Hands this instance to a new detail form and shows it; each call opens another form.
    ''' </summary>
    Public Sub DisplayData()
        Dim docform As New frmDetail
        docform.Populate(Me)
        docform.Show()

    End Sub
    Public Function FileExists(ByVal FileFullPath As String) As Boolean
        ' FileInfo.Exists is False for a missing file or a directory path; an empty or Nothing
        ' path makes the constructor throw rather than return False.
        Dim fi As New System.IO.FileInfo(FileFullPath)
        Return fi.Exists
    End Function
    Public Function FolderExists(ByVal FolderPath As String) As Boolean
        ' Same check for folders via DirectoryInfo, which is False for a file path.
        Dim fol As New System.IO.DirectoryInfo(FolderPath)
        Return fol.Exists
    End Function
    Public ReadOnly Property SheetName As String
        Get
            SheetName = mstrSheetName
        End Get
    End Property
    ''' <summary>
    ''' Number of seasons the last successful LoadData built, from 0 to 15; Season indexes above it
    ''' return Nothing or records left from earlier loads.
    ''' </summary>
    Public ReadOnly Property NumSeasons As Integer
        Get
            NumSeasons = mintNumSeasons
        End Get
    End Property
    Public ReadOnly Property Empty As Boolean
        Get
            Empty = mblnEmpty
        End Get
    End Property
    ''' <summary>
    ''' Default property with a 1-based index, so Season(1) returns slot 0; an index below 1 or
    ''' above 51 throws IndexOutOfRangeException.
    ''' </summary>
    Default Public ReadOnly Property Season(ByVal i As Integer) As cSeasonData
        Get
            Season = mSeasons(i - 1)
        End Get
    End Property

End Class
