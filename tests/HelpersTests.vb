' The helpers of PublicModule every job goes through, on a base made from the shipped schema.
<Collection("forms")>
Public Class HelpersTests

    <Fact>
    Public Sub QueryDTGivesTheDeclaredTypes()
        UseNewBase()
        ' The flags are given as the text 'True' and 'False'; QueryDT must still hand them back as
        ' Boolean columns.
        Assert.True(QueryEdit("INSERT INTO Art VALUES ('A-1', 'm', 'Board', 'pcs', 2.5, '$', 0, 'True', 'False', 0, 0)", True))
        Assert.True(QueryEdit("INSERT INTO Customer ([ID_Def], [ID_Year], [_Date], [_InWork]) VALUES (7, 2026, '" & DateSQL(New Date(2026, 3, 5)) & "', 'True')", True))
        Dim art = Rows("SELECT * FROM Art")
        Assert.Equal(GetType(Boolean), art.Columns("_Ctrl").DataType)
        Assert.Equal(GetType(Double), art.Columns("_PriceV").DataType)
        Assert.Equal(GetType(Integer), art.Columns("ID_Grp").DataType)
        Assert.Equal({True, False}, {CBool(art.Rows(0)("_Ctrl")), CBool(art.Rows(0)("_Round"))})
        Assert.Equal(2.5, art.Rows(0)("_PriceV"))
        ' A date written through DateSQL comes back as a DateTime equal to the one written.
        Dim customer = Rows("SELECT [_Date], [_InWork] FROM Customer WHERE [_InWork]='True'")
        Assert.Equal(GetType(DateTime), customer.Columns("_Date").DataType)
        Assert.Equal(New Date(2026, 3, 5), customer.Rows(0)("_Date"))
    End Sub

    <Fact>
    Public Sub QueryEditFailureShowsTheMessageAndReturnsFalse()
        UseNewBase()
        Using dlg As New Dialogs()
            ' A failing statement shows one message box and returns False instead of throwing.
            Assert.False(QueryEdit("INSERT INTO NoSuchTable VALUES (1)", True))
            Assert.Single(dlg.Messages)
        End Using
        ' After the failure the connection still takes statements.
        Assert.True(QueryEdit("INSERT INTO Lim VALUES (1, 'Transport')", True))
    End Sub

    <Fact>
    Public Sub QuerySclrValOfAnEmptySumIsZero()
        UseNewBase()
        ' SUM over no rows is NULL in SQL, and QuerySclrVal turns it into 0.0. Two rows at 1.5 and
        ' 2 then give 3.5.
        Assert.Equal(0.0, QuerySclrVal("SELECT SUM([_Price]) FROM Art", True))
        Assert.True(QueryEdit("INSERT INTO Art ([ID_Art], [_Price]) VALUES ('A-1', 1.5), ('A-2', 2)", True))
        Assert.Equal(3.5, QuerySclrVal("SELECT SUM([_Price]) FROM Art", True))
    End Sub

    <Fact>
    Public Sub NewIDIsTheSmallestFreeNumber()
        UseNewBase()
        Assert.Equal("1", NewID(Rows("SELECT [ID_Grp] FROM Grp"), "ID_Grp"))
        Assert.True(QueryEdit("INSERT INTO Lim VALUES (1, 'a'), (2, 'b'), (4, 'd')", True))
        ' With IDs 1, 2 and 4 taken, the smallest free one is 3, not 5.
        Assert.Equal("3", NewID(Rows("SELECT [ID_Lim] FROM Lim"), "ID_Lim"))
        Assert.Equal("1", NewID(Rows("SELECT [ID_Param] FROM Param"), "ID_Param"))
    End Sub

    <Fact>
    Public Sub ExistArtLooksAtArticlesAndKitsIgnoringCase()
        UseNewBase()
        Assert.True(QueryEdit("INSERT INTO Art ([ID_Art]) VALUES ('ABC')", True))
        Assert.True(QueryEdit("INSERT INTO Kit ([ID_Kit]) VALUES ('Kit-9')", True))
        ' Case is ignored, and the Kit table counts as well as Art, so "KIT-9" finds Kit-9.
        Assert.True(ExistArt("abc"))
        Assert.True(ExistArt("KIT-9"))
        Assert.False(ExistArt("abd"))
        CN.Close()
    End Sub

End Class
