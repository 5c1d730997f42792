Public Class RuleTests

    <Fact>
    Public Sub TableNames_AreLowerCaseWithUnderscoresForDashes()
        Assert.Equal("log_pm3p_pm_001_daily", MyFunction.ConvertToDatabaseTableName("log_PM3P_PM-001_daily"))
    End Sub

    ' FormMain2 lays out cards of 420 wide with a margin of 8 in a panel less 20 for its scroll bar.
    <Theory>
    <InlineData(10, 420)>   ' too narrow to compute: the default width
    <InlineData(300, 272)>  ' narrower than one card: one card shrunk to the width
    <InlineData(500, 472)>  ' one card stretched over the width
    <InlineData(798, 381)>  ' a remainder of 0.8 of a card or more makes room for one more
    <InlineData(876, 420)>  ' an exact fit of two
    Public Sub CardWidth_FitsWholeCardsIntoThePanel(panel As Integer, width As Integer)
        Assert.Equal(width, MyFunction.CalculateWidthOfItemInParent(panel, 0, 420, 8))
    End Sub
End Class
