Imports Microsoft.VisualBasic
Imports System.Data
Imports System.Data.SqlClient
Imports System.Web
Imports System.Web.UI.WebControls

Partial Class ClassCourseView
    Inherits ClsPublic

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' Cleared on every request, so any message shows for one response only.
        lblts.Text = ""
        If Not IsPostBack Then
            ddlclass.Visible = False
            ddlgrade.Visible = False
            ddlspecial.Visible = False
            btnSearch.Visible = False
            ' The session entry holds an HttpCookie; without it the user goes to login before
            ' cki.Value is read, and the value "0" leaves the grid unbound.
            Dim cki As HttpCookie = Session("class")
            If cki Is Nothing Then Response.Redirect("login.aspx")
            If cki.Value <> "0" Then
                GridViewCourses.DataSource = courseclass.getCourseClasses(cki.Value)
                GridViewCourses.DataBind()
            End If
        End If
    End Sub

    Protected Sub btnSearch_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSearch.Click

    End Sub

    ''' <summary>
    ''' CommandArgument carries the row index set in GridViewCourses_RowCreated; it picks the
    ''' DataKeys entry whose value is the id passed to DeleteCourseClass.
    ''' </summary>
    Protected Sub GridViewCourses_RowCommand(ByVal sender As Object, ByVal e As System.Web.UI.WebControls.GridViewCommandEventArgs) Handles GridViewCourses.RowCommand
        Dim strIndex As String
        strIndex = e.CommandArgument.ToString
        strIndex = CType(GridViewCourses.DataKeys(Int(strIndex)).Value, String)
        Try
            courseclass.DeleteCourseClass(strIndex)
            ' Redirecting to the same page reloads it, so Page_Load rebinds the grid without the
            ' deleted row.
            Response.Redirect("classcourseview.aspx")
        Catch ex As Exception
            Alert(ex.Message.Trim())
        End Try
    End Sub

    Protected Sub GridViewCourses_RowCreated(ByVal sender As Object, ByVal e As GridViewRowEventArgs) Handles GridViewCourses.RowCreated
        Select Case e.Row.RowType
            Case DataControlRowType.DataRow, DataControlRowType.Separator, DataControlRowType.EmptyDataRow
                ' Every data, separator and empty-data row must contain a LinkButton named
                ' btnDelete.
                Dim btn As LinkButton = CType(e.Row.FindControl("btnDelete"), LinkButton)
                btn.CommandArgument = e.Row.RowIndex.ToString()
                ' The dialog shows a 1-based row number: RowIndex 0 gives Int("0") + 1 = 1, so it
                ' asks about row 1.
                btn.Attributes.Add("onclick", "return confirm('您真的要删除第" & Int(e.Row.RowIndex.ToString) + 1 & "行记录吗？');")
        End Select
    End Sub

    ''' <summary>
    ''' Cascades the selection: a new special reloads grades, and the first bound grade then loads
    ''' its classes.
    ''' </summary>
    Protected Sub ddlspecial_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ddlspecial.SelectedIndexChanged
        If ddlspecial.SelectedIndex <> -1 Then
            ' Both child lists are cleared first, so if there are no grades the class list stays
            ' empty.
            ddlgrade.Items.Clear()
            ddlclass.Items.Clear()
            ddlgrade.DataSource = gradeInfo.getGrades(ddlspecial.SelectedValue)
            ddlgrade.DataTextField = "gradename"
            ddlgrade.DataValueField = "gradeid"
            ddlgrade.DataBind()
            If ddlgrade.SelectedIndex <> -1 Then
                ddlclass.DataSource = ClassInfo.getClasses(ddlspecial.SelectedValue, ddlgrade.SelectedValue)
                ddlclass.DataTextField = "classname"
                ddlclass.DataValueField = "classid"
                ddlclass.DataBind()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Reloads only the classes for the current special and the newly chosen grade.
    ''' </summary>
    Protected Sub ddlgrade_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        ddlclass.Items.Clear()
        If ddlgrade.SelectedIndex <> -1 Then
            ddlclass.DataSource = ClassInfo.getClasses(ddlspecial.SelectedValue, ddlgrade.SelectedValue)
            ddlclass.DataTextField = "classname"
            ddlclass.DataValueField = "classid"
            ddlclass.DataBind()
        End If
    End Sub
End Class
