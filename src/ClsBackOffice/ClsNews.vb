Namespace ClsBackOffice
    Public Class ClsNews

        Public Shared Function GetSection(ByVal objDB As POSMySQL.POSControl.CDBUtil, ByVal objCnn As MySqlConnection, ByVal SectionID As Integer) As DataTable
            ' The table has no rows when no section has this ID.
            Return objDB.List("SELECT SectionID, SectionTitle FROM NewsSection WHERE SectionID = @p0", objCnn, SectionID)
        End Function

        Public Shared Function GetMaxCategory(ByVal objDB As POSMySQL.POSControl.CDBUtil, ByVal objCnn As MySqlConnection) As Integer
            ' IFNULL makes an empty table give 1, and categories up to ID 4 give 5. The maximum is
            ' taken over every section, and the single aggregate cell is converted implicitly to
            ' Integer.
            Return objDB.List("SELECT IFNULL(MAX(CategoryID), 0) + 1 FROM NewsCategory", objCnn).Rows(0).Item(0)
        End Function

        ' CategoryID -1 lists every category of the section.
        Public Shared Function GetCategoryList(ByVal objDB As POSMySQL.POSControl.CDBUtil, ByVal objCnn As MySqlConnection, ByVal CategoryID As Integer, ByVal SectionID As Integer) As DataTable
            ' CategoryID is passed first, so it binds @p0 and SectionID binds @p1. With -1 and
            ' section 3, all of section 3's categories come back by ID; with 5 and section 3, only
            ' category 5 comes back, and only if it belongs to section 3.
            Return objDB.List("SELECT CategoryID, CategoryTitle, CategoryDescription FROM NewsCategory WHERE SectionID = @p1 AND (@p0 = -1 OR CategoryID = @p0) ORDER BY CategoryID", objCnn, CategoryID, SectionID)
        End Function

        Public Shared Sub InsertCategory(ByVal objDB As POSMySQL.POSControl.CDBUtil, ByVal objCnn As MySqlConnection, ByVal CategoryID As Integer, ByVal CategoryTitle As String, ByVal CategoryDescription As String, ByVal SectionID As Integer)
            ' The ID is not generated here; GetMaxCategory gives one past the highest. A refused
            ' row surfaces as the MySqlException thrown by ExecuteNonQuery.
            objDB.sqlExecute("INSERT INTO NewsCategory (CategoryID, CategoryTitle, CategoryDescription, SectionID) VALUES (@p0, @p1, @p2, @p3)", objCnn, CategoryID, CategoryTitle, CategoryDescription, SectionID)
        End Sub

        Public Shared Sub UpdateCategory(ByVal objDB As POSMySQL.POSControl.CDBUtil, ByVal objCnn As MySqlConnection, ByVal CategoryID As Integer, ByVal CategoryTitle As String, ByVal CategoryDescription As String, ByVal SectionID As Integer)
            ' The row must match both ID and section, so an ID from another section changes
            ' nothing; SectionID itself is never rewritten.
            objDB.sqlExecute("UPDATE NewsCategory SET CategoryTitle = @p1, CategoryDescription = @p2 WHERE CategoryID = @p0 AND SectionID = @p3", objCnn, CategoryID, CategoryTitle, CategoryDescription, SectionID)
        End Sub

        Public Shared Sub DeleteCategory(ByVal objDB As POSMySQL.POSControl.CDBUtil, ByVal objCnn As MySqlConnection, ByVal CategoryID As Integer)
            ' Matches on CategoryID alone, whatever section the row is in.
            objDB.sqlExecute("DELETE FROM NewsCategory WHERE CategoryID = @p0", objCnn, CategoryID)
        End Sub
    End Class
End Namespace
