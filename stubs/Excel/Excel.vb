' Stand-in for Excel's interop types: Excel cannot run here and its interop package is not
' served. It holds only what the library calls, plus a way to open a sheet: a CSV file read the
' way Excel opens one.

Namespace Microsoft.Office.Interop.Excel

    Public Class Worksheet
        Private ReadOnly mRows As New List(Of Object())
        Private ReadOnly mstrName As String

        ''' <summary>
        ''' Opens a CSV file: a field that parses as a number becomes a Double, an empty field
        ''' Nothing, other text a String. The sheet's name is the file's name without its extension.
        ''' A blank line is an empty row, as in Excel (TextFieldParser alone would skip it).
        ''' </summary>
        Public Sub New(ByVal path As String)
            mstrName = IO.Path.GetFileNameWithoutExtension(path)
            Dim text As String = Regex.Replace(IO.File.ReadAllText(path), "^\r?$", ",", RegexOptions.Multiline)
            Using parser As New TextFieldParser(New IO.StringReader(text))
                parser.SetDelimiters(",")
                parser.TrimWhiteSpace = False
                Do While Not parser.EndOfData
                    Dim fields As String() = parser.ReadFields()
                    Dim cells(fields.Length - 1) As Object
                    For i As Integer = 0 To fields.Length - 1
                        Dim dbl As Double
                        If fields(i) = "" Then
                            cells(i) = Nothing
                        ElseIf Double.TryParse(fields(i), NumberStyles.Float, CultureInfo.InvariantCulture, dbl) Then
                            cells(i) = dbl
                        Else
                            cells(i) = fields(i)
                        End If
                    Next
                    mRows.Add(cells)
                Loop
            End Using
        End Sub

        Public ReadOnly Property Name As String
            Get
                Return mstrName
            End Get
        End Property

        ''' <summary>
        ''' 1-based, as in Excel. A cell past the data is empty; a row or column below 1 throws.
        ''' </summary>
        Public ReadOnly Property Cells(ByVal row As Integer, ByVal column As Integer) As Range
            Get
                If row < 1 OrElse column < 1 Then
                    Throw New ArgumentOutOfRangeException(If(row < 1, "row", "column"))
                End If
                Dim cell As New Range
                If row <= mRows.Count AndAlso column <= mRows(row - 1).Length Then
                    cell.Value = mRows(row - 1)(column - 1)
                End If
                Return cell
            End Get
        End Property
    End Class

    Public Class Range
        Public Property Value As Object
    End Class

End Namespace
