''' <summary>
''' The database helpers that both programs share, called as the programs call them.
''' </summary>
Public Class DBFunctionTests

    <Fact>
    Public Sub RecordUpdateKeepsTheTableWhenItsNewRowFails()
        MakeDatabase()
        Assert.True(DBOpen(cn1, DatabaseFile, "1"))
        ' Two values for a table of six columns.
        Assert.False(RecordUpdate(cn1, cmd1, dr1, DatabaseFile, "tblUserInfo", "", "", "3, 'sato'", "2"))
        DBClose(cn1, "3")
        Assert.Equal(2L, CLng(Query("SELECT COUNT(*) FROM tblUserInfo")))
    End Sub

    <Fact>
    Public Sub MidBFromBeyondTheEndGivesNothing()
        Assert.Equal("", MidB("abc", 4))
        Assert.Equal("", MidB("abc", 5, 2))
    End Sub

End Class
