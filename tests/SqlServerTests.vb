''' <summary>
''' The SQL Server stand-in as the program's own ClassSQL meets it: text queries, a procedure's
''' return value, row counts, PRINT text and an error.
''' </summary>
Public Class SqlServerTests

    Public Sub New()
        Db.Fresh()
    End Sub

    <Fact>
    Public Sub ClassSqlGetsRowsReturnValuesCountsMessagesAndErrors()
        Dim sql As New ClassSQL
        Assert.Equal("Demo Company Ltd", sql.GetSQLString("CompanyName"))
        Assert.True(sql.WriteListBuilder(SQLAction.InsertGroup, -1, "New Folder") > 0)
        Assert.True(sql.WriteOrderRoutes(SQLAction.UpdateCriteria, 1, "ORDER_NUMBER > ''", "ORDER_NUMBER"))
        Assert.False(sql.WriteOrderRoutes(SQLAction.UpdateCriteria, 999, "ORDER_NUMBER > ''", "ORDER_NUMBER"))

        SQL_Print_Messages = ""
        sql.GetSQLTable_DataTable("PRINT 'printed'", CommandType.Text)
        Assert.Equal("printed", SQL_Print_Messages)
        Assert.Equal(0, sql.GetSQLTable_DataTable("SELECT * FROM NoSuchTable", CommandType.Text).Columns.Count)
    End Sub

End Class
