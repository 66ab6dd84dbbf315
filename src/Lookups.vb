''' <summary>
''' Turns free-text species and area names into standard short codes, and finds rows in an Excel
''' worksheet by the text in its first column. The lookups ignore case and hold no state between
''' calls, so the functions can be called in any order. When no match is found, the code lookups
''' return placeholder strings wrapped in "XX" and the row search returns 0. FindAreaType and
''' FindArea accept the same set of area codes. FindAreaType gives the level of an area code, and
''' FindArea gives its mixed-case spelling.
''' </summary>
Module Lookups

    ''' <summary>
    ''' Uppercases the input and matches it against each code's list of three-letter code,
    ''' scientific name and common name, returning the code; for example "gadus morhua" becomes
    ''' "GADUS MORHUA" and returns "COD". The input is not trimmed, so " cod" falls to Case Else. A
    ''' Nothing argument throws when ToUpper is called.
    ''' </summary>
    Public Function FindSpeciesCode(ByVal strSpecies As String) As String

        Select Case strSpecies.ToUpper()
            Case "AAS", "ASTACUS ASTACUS", "NOBLE CRAYFISH"
                FindSpeciesCode = "AAS"
            Case "ALF", "BERYX SPP", "ALFONSINO"
                FindSpeciesCode = "ALF"
            Case "ANE", "ENGRAULIS ENCRASICOLUS", "ANCHOVY"
                FindSpeciesCode = "ANE"
            Case "ANF", "LOPHIIDAE"
                FindSpeciesCode = "ANF"
            Case "ANK", "LOPHIUS BUDEGASSA", "ANGLER BLACK-BELLIED"
                FindSpeciesCode = "ANK"
            Case "ARU", "ARGENTINA SILUS", "GREATER ARGENTINE"
                FindSpeciesCode = "ARU"
            Case "BLI", "MOLVA DYPTERYGIA"
                FindSpeciesCode = "BLI"
            Case "BLL", "SCOPHTHALMUS RHOMBUS", "BRILL"
                FindSpeciesCode = "BLL"
            Case "BRF", "HELICOLENUS DACTYLOPTERUS", "BLACKBELLY ROSEFISH"
                FindSpeciesCode = "BRF"
            Case "BSF", "APHANOPUS CARBO", "BLACK SCABBARD"
                FindSpeciesCode = "BSF"
            Case "BSK", "CETORHINUS MAXIMUS", "BASKING SHARK"
                FindSpeciesCode = "BSK"
            Case "BSS", "DICENTRARCHUS LABRAX", "SEA BASS"
                FindSpeciesCode = "BSS"
            Case "CAP", "MALLOTUS VILLOSUS"
                FindSpeciesCode = "CAP"
            Case "CMO", "CHIMAERA MONSTROSA", "RABBIT FISH"
                FindSpeciesCode = "CMO"
            Case "COD", "GADUS MORHUA"
                FindSpeciesCode = "COD"
            Case "CTC", "SEPIA OFFICINALIS", "COMMON CUTTLEFISH"
                FindSpeciesCode = "CTC"
            ' The joined family name only matches when the text is exactly "SEPIIDAE,SEPIOLIDAE"
            ' with no space after the comma, while the SQU entry below expects a comma followed by
            ' a space.
            Case "CTL", "SEPIIDAE,SEPIOLIDAE", "SEPIIDAE", "SEPIOLIDAE"
                FindSpeciesCode = "CTL"
            Case "CYO", "CENTROSCYMNUS COELOLEPIS", "PORTUGUESE DOGFISH"
                FindSpeciesCode = "CYO"
            Case "DAB", "LIMANDA LIMANDA"
                FindSpeciesCode = "DAB"
            Case "DGS", "SQUALUS ACANTHIAS", "SPURDOG"
                FindSpeciesCode = "DGS"
            Case "ELE", "ANGUILLA ANGUILLA", "EEL"
                FindSpeciesCode = "ELE"
            Case "EPI", "EPIGONUS TELESCOPUS", "BLACK CARDINAL FISH"
                FindSpeciesCode = "EPI"
            Case "FLE", "PLATICHTHYS FLESUS", "FLOUNDER"
                FindSpeciesCode = "FLE"
            Case "GFB", "PHYCIS BLENNOIDES", "GREATER FORKBEARD"
                FindSpeciesCode = "GFB"
            Case "GHL", "REINHARDTIUS HIPPOGLOSSOIDES", "GREENLAND HALIBUT"
                FindSpeciesCode = "GHL"
            Case "GUQ", "CENTROPHORUS SQUAMOSUS", "LEAFSCALE GULPER SHARK"
                FindSpeciesCode = "GUQ"
            Case "HAD", "MELANOGRAMMUS AEGLEFINUS", "HADDOCK"
                FindSpeciesCode = "HAD"
            Case "HER", "CLUPEA HARENGUS", "HERRING"
                FindSpeciesCode = "HER"
            Case "HKE", "MERLUCCIUS MERLUCCIUS", "HAKE"
                FindSpeciesCode = "HKE"
            Case "HOM", "TRACHURUS TRACHURUS", "HORSE MACKEREL"
                FindSpeciesCode = "HOM"
            Case "KEF", "CHACEON AFFINIS"
                FindSpeciesCode = "KEF"
            Case "LDB", "LEPIDORHOMBUS BOSCII", "FOUR-SPOT MEGRIM"
                FindSpeciesCode = "LDB"
            Case "LEZ", "LEPIDORHOMBUS SPP"
                FindSpeciesCode = "LEZ"
            Case "LIN", "MOLVA MOLVA", "LING"
                FindSpeciesCode = "LIN"
            Case "MAC", "SCOMBER SCOMBRUS", "MACKEREL"
                FindSpeciesCode = "MAC"
            Case "MEG", "LEPIDORHOMBUS WHIFFIAGONIS", "MEGRIM"
                FindSpeciesCode = "MEG"
            Case "MNZ", "LOPHIUS SPP"
                FindSpeciesCode = "MNZ"
            Case "MON", "LOPHIUS PISCATORIUS", "ANGLER WHITE-BELLIED"
                FindSpeciesCode = "MON"
            Case "MOR", "MORIDAE"
                FindSpeciesCode = "MOR"
            Case "NEP", "NEPHROPS NORVEGICUS", "NEPHROPS"
                FindSpeciesCode = "NEP"
            Case "NOP", "TRISOPTERUS ESMARKII", "NORWAY POUT"
                FindSpeciesCode = "NOP"
            Case "OCT", "OCTOPODIDAE"
                FindSpeciesCode = "OCT"
            Case "ORY", "HOPLOSTETHUS ATLANTICUS", "ORANGE ROUGHY"
                FindSpeciesCode = "ORY"
            Case "PAN", "PANDALUS SPP"
                FindSpeciesCode = "PAN"
            Case "PIL", "SARDINA PILCHARDUS", "PILCHARD", "SARDINE"
                FindSpeciesCode = "PIL"
            Case "PLE", "PLEURONECTES PLATESSA", "PLAICE"
                FindSpeciesCode = "PLE"
            Case "POK", "POLLACHIUS VIRENS", "SAITHE"
                FindSpeciesCode = "POK"
            Case "POR", "LAMNA NASUS", "PORBEAGLE SHARK"
                FindSpeciesCode = "POR"
            Case "PRA", "PANDALUS BOREALIS", "NORTHERN DEEPWATER PRAWN"
                FindSpeciesCode = "PRA"
            Case "REB", "SEBASTES MENTELLA", "DEEPSEA REDFISH"
                FindSpeciesCode = "REB"
            Case "RED", "SEBASTES SPP"
                FindSpeciesCode = "RED"
            Case "REG", "SEBASTES MARINUS", "GOLDEN REDFISH"
                FindSpeciesCode = "REG"
            Case "RHG", "MACROURUS BERGLAX", "ROUGHHEAD GRENADIER"
                FindSpeciesCode = "RHG"
            Case "RNG", "CORYPHAENOIDES RUPESTRIS", "GRENADIER ROUNDNOSE"
                FindSpeciesCode = "RNG"
            Case "SAL", "SALMO SALAR", "ATLANTIC SALMON"
                FindSpeciesCode = "SAL"
            Case "SAN", "AMMODYTES SPP"
                FindSpeciesCode = "SAN"
            Case "SBR", "PAGELLUS BOGARAVEO", "RED SEABREAM"
                FindSpeciesCode = "SBR"
            Case "SCK", "DALATIAS LICHA", "KITEFIN SHARK"
                FindSpeciesCode = "SCK"
            Case "SFS", "LEPIDOPUS CAUDATUS", "SILVER SCABBARDFISH"
                FindSpeciesCode = "SFS"
            Case "SKX", "ELASMOBRANCHII"
                FindSpeciesCode = "SKX"
            Case "SOL", "SOLEA SOLEA", "BLACK SOLE"
                FindSpeciesCode = "SOL"
            Case "SPR", "SPRATTUS SPRATTUS", "SPRAT"
                FindSpeciesCode = "SPR"
            Case "SQC", "LOLIGO SPP"
                FindSpeciesCode = "SQC"
            Case "SQE", "TODARODES SAGITTATUS", "EUROPEAN FLYING"
                FindSpeciesCode = "SQE"
            Case "SQI", "ILLEX ILLECEBROSUS"
                FindSpeciesCode = "SQI"
            Case "SQU", "LOLIGINIDAE, OMMASTREPHIDAE", "LOLIGINIDAE", "OMMASTREPHIDAE"
                FindSpeciesCode = "SQU"
            Case "TRS", "SALMO TRUTTA", "BROWN TROUT"
                FindSpeciesCode = "TRS"
            Case "TUR", "PSETTA MAXIMA", "TURBOT"
                FindSpeciesCode = "TUR"
            Case "USK", "BROSME BROSME", "TUSK"
                FindSpeciesCode = "USK"
            Case "WHB", "MICROMESISTIUS POUTASSOU", "BLUE WHITING"
                FindSpeciesCode = "WHB"
            Case "WHG", "MERLANGIUS MERLANGUS", "WHITING"
                FindSpeciesCode = "WHG"
            Case "WRF", "POLYPRION AMERICANUS", "WRECKFISH"
                FindSpeciesCode = "WRF"
            ' Any unmatched name gives this marker instead of raising an error, so callers must
            ' compare against it to detect an unknown species.
            Case Else
                FindSpeciesCode = "XXSpeciesXX"
        End Select

    End Function

    ''' <summary>
    ''' Classifies an area code by its level: the top area, a Roman-numeral subarea, a division
    ''' (numeral plus letter) or a subdivision (further suffixes, Baltic and NAFO codes). For
    ''' example "viia" uppercases to "VIIA" and returns "Div", while "VIIaN" becomes "VIIAN" and
    ''' returns "SubDiv".
    ''' </summary>
    Public Function FindAreaType(ByVal strSource As String) As String

        Select Case strSource.ToUpper()
            Case "FAO27"
                FindAreaType = "AreaTop"
            ' Only these numerals count as subareas; "XI" or "XIII", for instance, reach Case
            ' Else.
            Case "I", "II", "III", "IV", "V", "VI", "VII", "VIII", "IX", "X", "XII", "XIV"
                FindAreaType = "SubArea"
            Case "IB", "IIA", "IIB", "IIIA", "IIIB", "IIIC", "IIID", _
        "IVA", "IVB", "IVC", "VA", "VB", "VIA", "VIB", "VIIA", "VIIB", "VIIC", _
        "VIID", "VIIE", "VIIF", "VIIG", "VIIH", "VIIJ", "VIIK", "VIIIA", "VIIIB", _
        "VIIIC", "VIIID", "VIIIE", "IXA", "IXB", "XIVA", "XIVB"
                FindAreaType = "Div"
            Case "BAL22", "BAL23", "BAL24", "BAL25", "BAL26", "BAL27", "BAL28", "BAL28-2", _
        "BAL28.1", "BAL28.2", "BAL29", "BAL30", "BAL31", "BAL32", "NAFO1", _
        "NAFO2", "IIA1", "IIAX", "IIIAE", "IIIAK", "IIIAN", "IIIAS", "IVAE", _
        "IVAW", "IVBE", "IVBW", "VB1", "VB2", "VIAN", "VIAS", "VIIAN", _
        "VIIAS", "VIIICE", "VIIICW", "IXACN", "IXACS", "IXAN", "IXAS", "IXASA", "IXASC"
                FindAreaType = "SubDiv"
            ' Unrecognised codes return this marker string rather than failing.
            Case Else
                FindAreaType = "XXAreaTypeXX"
        End Select
    End Function

    ''' <summary>
    ''' Returns the canonical mixed-case spelling of an area code, whatever case the caller used;
    ''' "viian" returns "VIIaN". The list must hold the same codes as FindAreaType for the two
    ''' functions to agree.
    ''' </summary>
    Public Function FindArea(ByVal strSource As String) As String

        Dim strAreaCode() As String = {"FAO27", "I", "II", "III", "IV", "V", _
        "VI", "VII", "VIII", "IX", "X", "XII", "XIV", "Ib", "IIa", "IIb", _
        "IIIa", "IIIb", "IIIc", "IIId", "IVa", "IVb", "IVc", "Va", "Vb", _
        "VIa", "VIb", "VIIa", "VIIb", "VIIc", "VIId", "VIIe", "VIIf", "VIIg", _
        "VIIh", "VIIj", "VIIk", "VIIIa", "VIIIb", "VIIIc", "VIIId", "VIIIe", _
        "IXa", "IXb", "XIVa", "XIVb", "BAL22", "BAL23", "BAL24", "BAL25", _
        "BAL26", "BAL27", "BAL28", "BAL28-2", "BAL28.1", "BAL28.2", "BAL29", _
        "BAL30", "BAL31", "BAL32", "NAFO1", "NAFO2", "IIa1", "IIaX", _
        "IIIaE", "IIIaK", "IIIaN", "IIIaS", "IVaE", "IVaW", "IVbE", "IVaW", _
        "IVbE", "IVbW", "Vb1", "Vb2", "VIaN", "VIaS", "VIIaN", "VIIaS", _
        "VIIIcE", "VIIIcW", "IXaCN", "IXaCS", "IXaN", "IXaS", "IXaSa", _
        "IXaSc"}

        ' An uppercase copy is searched so that the match ignores case, and the original array is
        ' then read at the same position to keep the canonical spelling.
        Dim strSearch() As String
        ' Sizing the copy to the same upper bound keeps each index in step with strAreaCode.
        ReDim strSearch(strAreaCode.GetUpperBound(0))
        For i As Integer = 0 To strAreaCode.GetUpperBound(0)
            strSearch(i) = strAreaCode(i).ToUpper()
        Next
        ' IndexOf returns -1 when the code is absent. When an entry appears twice, as "IVaW" and
        ' "IVbE" do, the first position is used, which has the same spelling.
        If Array.IndexOf(strSearch, strSource.ToUpper()) > -1 Then
            FindArea = strAreaCode(Array.IndexOf(strSearch, strSource.ToUpper()))
        Else
            FindArea = "XXAreaXX"
        End If
    End Function

    ''' <summary>
    ''' Searches column 1 of the sheet for a row, first from intStartRow through row 500 by prefix
    ''' match, then from row 1 up to intStartRow - 1 by exact match. Example: with start 10 and
    ''' search "h006", a row 12 holding "H006 extra" returns 12; if only row 3 holds "H006", the
    ''' second pass returns 3.
    ''' </summary>
    Public Function FindExcelRow(ByVal strSearch As String, _
         ByVal xlSht As Microsoft.Office.Interop.Excel.Worksheet, _
     ByVal intStartRow As Integer) As Integer

        Dim boolFound As Boolean = False
        Dim x As Integer = intStartRow
        ' Excel rows are 1-based, so 0 marks "not found" to callers.
        FindExcelRow = 0

        ' The loop stops at the first match because boolFound is tested each pass. If intStartRow
        ' is above 500 this pass does not run and only rows before the start are checked.
        Do While (Not boolFound) And (x <= 500)
            Dim aCell As Microsoft.Office.Interop.Excel.Range = xlSht.Cells(x, 1)
            If Not IsNothing(aCell.Value) Then
                ' CStr converts numeric cell values to text, and the trimming and uppercasing make
                ' the comparison ignore spacing at the ends and letter case.
                Dim cellValue As String = LTrim(RTrim(CStr(aCell.Value).ToUpper()))
                Dim strValue As String = LTrim(RTrim(strSearch.ToUpper()))
                ' Matches when the cell text starts with the search text. An empty search string
                ' therefore matches the first non-empty cell.
                If Left(cellValue, Len(strValue)) = strValue Then ' sometimes there's an H006 as data.
                    boolFound = True
                    FindExcelRow = x
                End If
            End If
            x = x + 1
        Loop

        ' Wraps around to the top of the sheet so that rows above the start are still searched
        ' when the forward pass finds nothing.
        x = 1
        Do While (Not boolFound) And (x <= (intStartRow - 1))
            Dim aCell As Microsoft.Office.Interop.Excel.Range = xlSht.Cells(x, 1)
            If Not IsNothing(aCell.Value) Then
                'IC text is sometimes left aligned, and sometimes right
                'just do them all in uppercase
                Dim cellValue As String = LTrim(RTrim(CStr(aCell.Value).ToUpper()))
                Dim strValue As String = LTrim(RTrim(strSearch.ToUpper()))
                ' Unlike the forward pass, this needs the whole cell to equal the search text, so
                ' "H006X" in an earlier row is not matched.
                If cellValue = strValue Then
                    boolFound = True
                    FindExcelRow = x
                End If
            End If
            x = x + 1
        Loop
    End Function

End Module
