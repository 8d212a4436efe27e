Namespace ClsBackOffice
    ''' <summary>
    ''' One category row as News_ListCategory returns it, without its section.
    ''' </summary>
    Public Class News_CategoryData
        Public Property CategoryID As Integer
        Public Property CategoryTitle As String
        Public Property CategoryDescription As String
    End Class
End Namespace
