Namespace ClsBackOffice
    Public Class ManageBackOffice

        ''' <summary>
        ''' Takes SectionID before CategoryID but passes them to GetCategoryList in that method's
        ''' own order. A CategoryID of -1 lists the whole section.
        ''' </summary>
        Public Shared Function News_ListCategory(ByVal objDB As POSMySQL.POSControl.CDBUtil, ByVal objCnn As MySqlConnection, ByVal SectionID As Integer, ByVal CategoryID As Integer) As List(Of News_CategoryData)
            Dim result As New List(Of News_CategoryData)
            For Each dr As DataRow In ClsNews.GetCategoryList(objDB, objCnn, CategoryID, SectionID).Rows
                ' DBNull.ToString gives an empty string, so a missing title or description becomes
                ' "".
                result.Add(New News_CategoryData With {.CategoryID = dr("CategoryID"), .CategoryTitle = dr("CategoryTitle").ToString, .CategoryDescription = dr("CategoryDescription").ToString})
            Next
            Return result
        End Function
    End Class
End Namespace
