Imports System.Web.UI.WebControls
Imports System.Web.UI
Imports MySql.Data.MySqlClient
Imports System.Web.SessionState
Imports System.Web

Partial Class Feed_News_AddDept
    Inherits System.Web.UI.Page
    Implements System.Web.SessionState.IRequiresSessionState

    ''' <summary>
    ''' Database helper whose EstablishConnection supplies the connection that every data call on
    ''' this page receives together with the helper.
    ''' </summary>
    Dim objDB As New POSMySQL.POSControl.CDBUtil
    Dim objCnn As New MySqlConnection
    ''' <summary>
    ''' Row counter for gvResult_RowDataBound. Each request gets a new page instance, so it restarts
    ''' at 0 and numbers the data rows in bind order.
    ''' </summary>
    Dim Index As Integer = 0

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        If User.Identity.IsAuthenticated <= 0 Then
            If Session("StaffID") <= 0 Then
                Response.Redirect("../Logout.aspx")
            End If
            ' The connection is opened on every request, postbacks included, because the click and
            ' row-command handlers run after Load and use objCnn.
            objCnn = objDB.EstablishConnection
            ' Runs only on the first visit. On postbacks the section label and grid rows come back
            ' from view state, and the handlers rebind only after a change.
            If Page.IsPostBack = False Then
                ShowSection(Request.QueryString("SectionID"))
                ShowCategory()
            End If
        End If
    End Sub

    Protected Sub Page_Unload(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Unload
        ' Closes the connection from Page_Load once the request ends, so none stays open between
        ' requests.
        objCnn.Close()

    End Sub

    Sub ShowSection(ByVal SectionID As Integer)
        Dim ds As DataTable
        ds = ClsBackOffice.ClsNews.GetSection(objDB, objCnn, SectionID)

        ' Uses the first returned row's SectionTitle. When no row comes back, the label is blanked
        ' instead of keeping an older value.
        If ds.Rows.Count > 0 Then

            SectionName.InnerHtml = ds.Rows(0).Item("SectionTitle")
        Else

            SectionName.InnerHtml = ""


        End If

    End Sub
    Sub ShowCategory()
        Dim ds As List(Of ClsBackOffice.News_CategoryData)
        ds = ClsBackOffice.ManageBackOffice.News_ListCategory(objDB, objCnn, Request.QueryString("SectionID"), -1)
        If ds.Count > 0 Then
            gvResult.DataSource = ds
            gvResult.DataBind()
        Else
            ' Adds one empty item to an empty list so the GridView still renders a row.
            ' ShowNoResultFound then turns that row into a message.
            ds.Add(New ClsBackOffice.News_CategoryData)
            ShowNoResultFound(ds, gvResult)
        End If
    End Sub
    Private Sub ShowNoResultFound(ByVal source As List(Of ClsBackOffice.News_CategoryData), ByVal gv As GridView)
        gv.DataSource = source
        gv.DataBind()

        ' Counts the declared columns so that, after the cells are cleared, the single message
        ' cell can span the grid's full width.
        Dim columnsCount As Integer = gv.Columns.Count
        gv.Rows(0).Cells.Clear()
        gv.Rows(0).Cells.Add(New TableCell())
        gv.Rows(0).Cells(0).ColumnSpan = columnsCount
        gv.Rows(0).Cells(0).HorizontalAlign = HorizontalAlign.Center
        gv.Rows(0).Cells(0).ForeColor = Drawing.Color.Red
        gv.Rows(0).Cells(0).Text = "No Data."
    End Sub
    Protected Sub btnSave_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSave.Click
        Try
            ' The value from GetMaxCategory is passed unchanged to InsertCategory as the new
            ' category's ID.
            Dim CategoryID As Integer = ClsBackOffice.ClsNews.GetMaxCategory(objDB, objCnn)
            ClsBackOffice.ClsNews.InsertCategory(objDB, objCnn, CategoryID, txtName.Text, txtDescript.Text, Request.QueryString("SectionID"))
            ShowCategory()
            txtName.Text = ""
            txtDescript.Text = ""
        Catch ex As Exception
            ' On any failure, the page shows an alert and reloads itself with the same SectionID.
            ' The ID is JavaScript-encoded because it is placed inside a script string.
            ScriptManager.RegisterStartupScript(Me.Page, GetType(String), "Test", "<script>alert('เกิดข้อผิดพลาดในการบันทึกข้อมูล');window.location='News_AddDept.aspx?SectionID=" & HttpUtility.JavaScriptStringEncode(Request.QueryString("SectionID")) & "'</script>", False)
        End Try

    End Sub
    Protected Sub gvResult_RowCommand(sender As Object, e As GridViewCommandEventArgs) Handles gvResult.RowCommand

        ' CommandArgument holds the row position that gvResult_RowDataBound assigned, so it
        ' indexes DataKeys. For example, the third row's links carry "2" and read DataKeys(2).
        Dim val_key As Integer = gvResult.DataKeys(Integer.Parse(e.CommandArgument.ToString())).Value
        ' Stores the selected key in a hidden field so it survives the postback and
        ' btnUpdate_Click knows which category to update.
        Hidden1.Value = val_key
        If e.CommandName = "cmEdit" Then

            Dim ds As DataTable
            ds = ClsBackOffice.ClsNews.GetCategoryList(objDB, objCnn, val_key, Request.QueryString("SectionID"))
            If ds.Rows.Count > 0 Then
                ' A NULL title or description leaves the textbox empty instead of converting
                ' DBNull to text.
                If IsDBNull(ds.Rows(0).Item("CategoryTitle")) = False Then
                    txtName.Text = ds.Rows(0).Item("CategoryTitle").ToString
                Else

                    txtName.Text = ""

                End If
                If IsDBNull(ds.Rows(0).Item("CategoryDescription")) = False Then
                    txtDescript.Text = ds.Rows(0).Item("CategoryDescription").ToString
                Else

                    txtDescript.Text = ""
                End If

            End If
            ' Switches the form to edit mode. Save is hidden while Update and Cancel are shown,
            ' and control view state keeps these settings across postbacks.
            btnUpdate.Visible = True
            btnCancel.Visible = True
            btnSave.Visible = False

        ElseIf e.CommandName = "cmDeleted" Then
            Try
                ' After a delete, the grid is rebound and the form returns to add mode, with empty
                ' fields and only Save visible.
                ClsBackOffice.ClsNews.DeleteCategory(objDB, objCnn, val_key)
                ShowCategory()
                txtName.Text = ""
                txtDescript.Text = ""
                btnSave.Visible = True
                btnCancel.Visible = False
                btnUpdate.Visible = False
            Catch ex As Exception
                ScriptManager.RegisterStartupScript(Me.Page, GetType(String), "Test", "<script>alert('เกิดข้อผิดพลาดในการบันทึกข้อมูล');window.location='News_AddDept.aspx?SectionID=" & HttpUtility.JavaScriptStringEncode(Request.QueryString("SectionID")) & "'</script>", False)
            End Try

        End If

    End Sub
    Protected Sub gvResult_RowDataBound(sender As Object, e As GridViewRowEventArgs) Handles gvResult.RowDataBound
        If e.Row.RowType = DataControlRowType.DataRow Then
            Dim lnkEdit As LinkButton = e.Row.Cells(0).FindControl("lnkEdit")
            Dim lnkDel As LinkButton = e.Row.Cells(0).FindControl("lnkDeleted")
            lnkEdit.CommandArgument = Index.ToString()
            ' The browser confirm returns false on cancel, which stops the postback, so no
            ' cmDeleted command reaches the server.
            lnkDel.Attributes.Add("onclick", "javascript:return confirm('Do you want to delete')")
            lnkDel.CommandArgument = Index.ToString()
            ' Only data rows advance the counter, so header and footer rows never shift the
            ' indexes.
            Index += 1
        End If
    End Sub
    Protected Sub btnCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        ' Reloading the page by URL drops the edit state held in view state and shows a fresh add
        ' form.
        Response.Redirect("../feed/News_AddDept.aspx?SectionID=" & Request.QueryString("SectionID"))
        btnSave.Visible = True
        btnCancel.Visible = False
        btnUpdate.Visible = False
    End Sub
    Protected Sub btnUpdate_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnUpdate.Click
        Try
            ' Hidden1 holds the key stored when Edit was clicked, and the SectionID from the query
            ' string is sent with the new text.
            ClsBackOffice.ClsNews.UpdateCategory(objDB, objCnn, Hidden1.Value, txtName.Text, txtDescript.Text, Request.QueryString("SectionID"))
            Response.Redirect("../feed/News_AddDept.aspx?SectionID=" & Request.QueryString("SectionID"))
            btnSave.Visible = True
            btnCancel.Visible = False
            btnUpdate.Visible = False
        Catch ex As Exception
            ScriptManager.RegisterStartupScript(Me.Page, GetType(String), "Test", "<script>alert('เกิดข้อผิดพลาดในการบันทึกข้อมูล');window.location='News_AddDept.aspx?SectionID=" & HttpUtility.JavaScriptStringEncode(Request.QueryString("SectionID")) & "'</script>", False)
        End Try

    End Sub
End Class
