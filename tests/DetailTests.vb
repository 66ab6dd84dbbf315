''' <summary>
''' Checks that frmDetail fills its list view from a loaded season, whether through Populate or
''' through cSeasonData.DisplayData, and that its close button disposes it. Cell texts are compared
''' with numbers formatted in the current culture.
''' </summary>
Public Class DetailTests

    ''' <summary>
    ''' Flattens a row's subitem texts so a whole row can be compared as an array.
    ''' </summary>
    Private Shared Function Texts(ByVal item As ListViewItem) As String()
        Return item.SubItems.Cast(Of ListViewItem.ListViewSubItem)().Select(Function(s) s.Text).ToArray()
    End Function

    <Fact>
    Public Sub PopulateListsClassesUpToThePlusGroupAndCloseClosesIt()
        Dim form As New frmDetail
        form.Populate(Loaded(Landings())(1))
        Assert.Equal({"Age", "Num (k)", "Wgt (kg)", "Len (cm)"},
                     form.lvDetails.Columns.Cast(Of ColumnHeader)().Select(Function(c) c.Text).ToArray())
        ' Five rows cover classes 0 through 4, the plus group included; row 2 is age 2 with 300
        ' thousand fish.
        Assert.Equal(5, form.lvDetails.Items.Count)
        Assert.Equal({"2", "300", 0.5.ToString(), "38"}, Texts(form.lvDetails.Items(2)))
        form.Show()
        form.btnClose.PerformClick()
        Assert.True(form.IsDisposed)
    End Sub

    <Fact>
    Public Sub DisplayDataOpensTheDialogFilledWithThatSeason()
        ' DisplayData returns while its dialog is still open, so the form can be found in
        ' Application.OpenForms.
        Loaded(Landings())(1).DisplayData()
        Dim form As frmDetail = Application.OpenForms.OfType(Of frmDetail)().Single()
        Assert.Equal(5, form.lvDetails.Items.Count)
        Assert.Equal({"1", 150.5.ToString(), 0.15.ToString(), "25"}, Texts(form.lvDetails.Items(1)))
        form.Close()
        Assert.Empty(Application.OpenForms.OfType(Of frmDetail)())
    End Sub

    <Fact>
    Public Sub PopulateOnALengthSheetHeadsTheClassesLenAndDoesNotStackRows()
        Dim form As New frmDetail
        Dim season As cSeasonData = Loaded(Edited("Landings", 11, 2, "Length"))(1)
        form.Populate(season)
        ' A second Populate replaces the rows and columns instead of adding to them: still 4
        ' columns and 5 rows.
        form.Populate(season)
        Assert.Equal("Len", form.lvDetails.Columns(0).Text)
        Assert.Equal(4, form.lvDetails.Columns.Count)
        Assert.Equal(5, form.lvDetails.Items.Count)
        form.Dispose()
    End Sub

End Class
