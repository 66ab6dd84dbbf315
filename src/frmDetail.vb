''' <summary>
''' Shows one cSeasonData's per-class numbers, weights and lengths in a list view. Populate rebuilds
''' the columns and rows from the season passed in, and the Close button closes the form.
''' </summary>
Public Class frmDetail

    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

    Private Sub btnClose_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub

    Public Sub Populate(ByVal SeasonData As cSeasonData)
        Dim lvItem As ListViewItem
        Dim i As Integer

        ' Clear drops both columns and items, so repeated Populate calls rebuild the headers
        ' instead of stacking them.
        lvDetails.Clear()

        With lvDetails.Columns
            ' The first column's header depends on whether the season is age-based or
            ' length-based.
            If (SeasonData.CanumType = CanumType.AgeInWinterRings) Or _
               (SeasonData.CanumType = CanumType.AgeInYears) Then
                .Add("Age", 50, HorizontalAlignment.Left)
            ElseIf (SeasonData.CanumType = CanumType.LengthInCentimeters) Or _
               (SeasonData.CanumType = CanumType.LengthInMillimeters) Then
                .Add("Len", 50, HorizontalAlignment.Left)
            Else
                .Add("xxx", 50, HorizontalAlignment.Left)
            End If
            .Add("Num (" & LTrim(RTrim(SeasonData.UnitCanumDisplay)) & ")", 75, HorizontalAlignment.Left)
            .Add("Wgt (" & LTrim(RTrim(SeasonData.UnitMeanWgtDisplay)) & ")", 75, HorizontalAlignment.Left)
            .Add("Len (" & LTrim(RTrim(SeasonData.UnitMeanLgtDisplay)) & ")", 75, HorizontalAlignment.Left)
        End With

        ' Rows cover indices 0 through PlusGroup, so PlusGroup 10 gives 11 rows and a negative
        ' PlusGroup gives none. Each row's first cell shows the AgeLength value, not the index.
        For i = 1 To (SeasonData.PlusGroup + 1)
            lvItem = New ListViewItem("")
            With lvItem
                .Text = SeasonData.AgeLength(i - 1).ToString()
                With .SubItems
                    .Add(SeasonData.Number(i - 1).ToString())
                    .Add(SeasonData.Weight(i - 1).ToString())
                    .Add(SeasonData.Length(i - 1).ToString())
                End With
            End With
            lvDetails.Items.Add(lvItem)
        Next

    End Sub

End Class
