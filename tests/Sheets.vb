''' <summary>
''' Opens the test sheets. Edited writes Landings.csv with some cells changed, under another name
''' in a folder of its own, since a sheet takes its name from its file.
''' </summary>
Friend Module Sheets

    Function Landings() As Worksheet
        Return New Worksheet("Landings.csv")
    End Function

    ''' <param name="edits">row, column, value, then the next cell's three.</param>
    Function Edited(ByVal name As String, ByVal ParamArray edits() As Object) As Worksheet
        Dim original As Worksheet = Landings()
        Dim grid(40, 16) As Object
        For r As Integer = 1 To 40
            For c As Integer = 1 To 16
                grid(r, c) = original.Cells(r, c).Value
            Next
        Next
        For i As Integer = 0 To edits.Length - 1 Step 3
            grid(edits(i), edits(i + 1)) = edits(i + 2)
        Next
        Dim folder As String = IO.Path.Combine(IO.Path.GetTempPath(), IO.Path.GetRandomFileName())
        IO.Directory.CreateDirectory(folder)
        Dim path As String = IO.Path.Combine(folder, name & ".csv")
        Using writer As New IO.StreamWriter(path)
            For r As Integer = 1 To 40
                Dim fields(15) As String
                For c As Integer = 1 To 16
                    fields(c - 1) = """" & Convert.ToString(grid(r, c), Globalization.CultureInfo.InvariantCulture) & """"
                Next
                writer.WriteLine(String.Join(",", fields))
            Next
        End Using
        Return New Worksheet(path)
    End Function

    Function Loaded(ByVal sht As Worksheet) As cAreaData
        Dim area As New cAreaData
        area.LoadData(sht, "2024")
        Return area
    End Function

End Module
