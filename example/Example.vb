' A host program's part: opens catch sheets through the Excel stand-in, loads each with
' cAreaData.LoadData, prints what it read, then shows the first sampled season's details.
Module Example

    ''' <summary>
    ''' The first argument is the year passed to every LoadData call; each later argument is a CSV
    ''' sheet path. Fewer than two arguments return 1.
    ''' </summary>
    Function Main(ByVal args() As String) As Integer
        If args.Length < 2 Then
            Console.WriteLine("usage: Example YEAR SHEET.csv [SHEET.csv ...]")
            Return 1
        End If
        ' Keeps the first sampled season across all sheets, in argument order; only that one is
        ' shown.
        Dim firstSampled As cSeasonData = Nothing
        For Each path As String In args.Skip(1)
            Dim area As New cAreaData
            area.LoadData(New Worksheet(path), args(0))
            Console.WriteLine(area.SheetName & ": country " & area.CountryCode & ", species " & area.SpeciesCode &
                              ", " & area.NumSeasons & " seasons")
            ' Seasons are numbered from 1 through NumSeasons, through cAreaData's default indexer.
            For i As Integer = 1 To area.NumSeasons
                Dim s As cSeasonData = area(i)
                Console.WriteLine("  " & s.SeasonTypeAbbrev & s.ReportSeasonNumber & " " & s.ReportYear & " " & s.Area &
                                  " (" & s.AreaType & ") " & s.DisplayCatchCategory & ": official " & s.ReportOfficialCatch &
                                  " t, WG " & s.ReportWGCatch & " t, plus group " & s.ReportPlusGroup &
                                  ", last class " & s.LastClassDisplay & " " & s.CanumTypeDisplay &
                                  ", effort " & s.ReportEffort & " " & s.UnitEffortUnitName & ", samples " & s.ReportSamples)
                If firstSampled Is Nothing AndAlso s.Sampled Then firstSampled = s
            Next
        Next
        ' If no sheet has a sampled season, no form opens and the program returns 0 after
        ' printing.
        If firstSampled IsNot Nothing Then
            Dim form As New frmDetail
            form.Populate(firstSampled)
            ' Application.Run blocks until the form closes, so Main returns only afterwards.
            Application.Run(form)
        End If
        Return 0
    End Function

End Module
