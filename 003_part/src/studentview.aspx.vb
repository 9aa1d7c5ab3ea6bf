Imports System.Web
Imports System.Web.UI.WebControls

Partial Public Class StudentView
    Inherits ClsPublic
    ''' <summary>
    ''' On first request, a class value other than "0" hides the selectors and search button and
    ''' binds only that class's students. The value "0" fills the three lists instead.
    ''' </summary>
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        If (Not IsPostBack) Then
            Dim cookieclass As HttpCookie = Session("class")
            If cookieclass Is Nothing Then Response.Redirect("login.aspx")
            If cookieclass.Value <> "0" Then
                ddlclass.Visible = False
                ddlspecial.Visible = False
                ddlgrade.Visible = False
                btnSearch.Visible = False
                Label1.Visible = False
                Label2.Visible = False
                Label3.Visible = False
                GridViewUsers.DataSource = StudentInfo.getStudentInfos(cookieclass.Value.Trim())
                GridViewUsers.DataBind()
            Else
                ' Each list is cleared before binding so earlier items are not kept. Grades depend
                ' on the selected specialty, and classes depend on both the specialty and the
                ' grade. After DataBind a non-empty DropDownList selects its first item, so
                ' SelectedIndex is -1 only when a list is empty. In that case the lower levels
                ' stay empty.
                ddlspecial.Items.Clear()
                ddlspecial.DataSource = specialty.getSpecialtys()
                ddlspecial.DataTextField = "specialty"
                ddlspecial.DataValueField = "id"
                ddlspecial.DataBind()
                ddlgrade.Items.Clear()
                ddlclass.Items.Clear()
                If ddlspecial.SelectedIndex <> -1 Then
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
                ' If no class exists, the grid stays unbound rather than querying with no class.
                If ddlclass.SelectedIndex <> -1 Then
                    GridViewUsers.DataSource = StudentInfo.getStudentInfos(ddlclass.SelectedValue.Trim())
                    GridViewUsers.DataBind()
                End If
            End If

        End If
    End Sub

    Protected Sub GridViewUsers_RowCommand(ByVal sender As Object, ByVal e As System.Web.UI.WebControls.GridViewCommandEventArgs) Handles GridViewUsers.RowCommand
        Dim index As String = e.CommandArgument.ToString()
        ' The command argument holds the row index written in RowCreated. It is replaced by that
        ' row's DataKeys value, which is the key passed to DeleteStudentInfo.
        index = GridViewUsers.DataKeys(Int(index)).Value
        Try
            StudentInfo.DeleteStudentInfo(index)
            ' Redirecting to the page reloads it as a first request. The grid is then rebuilt
            ' without the deleted student, and the lists return to their first entries.
            Response.Redirect("studentview.aspx")
        Catch ex As Exception
            Alert(ex.Message.Trim())
        End Try
    End Sub

    Protected Sub GridViewUsers_RowCreated(ByVal sender As Object, ByVal e As System.Web.UI.WebControls.GridViewRowEventArgs) Handles GridViewUsers.RowCreated
        Select Case (e.Row.RowType)
            Case DataControlRowType.DataRow, DataControlRowType.Separator, DataControlRowType.EmptyDataRow
                Dim btnDelete As LinkButton = CType(e.Row.FindControl("btnDelete"), LinkButton)
                btnDelete.CommandArgument = e.Row.RowIndex.ToString()
                ' The confirm text numbers rows from 1, so RowIndex 0 is shown as row 1.
                ' Cancelling the dialog stops the postback.
                btnDelete.Attributes.Add("onclick", "return confirm('您真的要删除第" & (Int(e.Row.RowIndex.ToString()) + 1) & "行记录吗？');")
        End Select
    End Sub

    ''' <summary>
    ''' Rebinds grades for the new specialty, then classes for its first grade. The grid is not
    ''' rebound here, so it keeps its earlier results until Search is clicked.
    ''' </summary>
    Protected Sub ddlspecial_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ddlspecial.SelectedIndexChanged
        If ddlspecial.SelectedIndex <> -1 Then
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


    Protected Sub ddlgrade_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ddlgrade.SelectedIndexChanged
        ' Cleared before the check so classes from the previous grade never remain when the new
        ' grade has none.
        ddlclass.Items.Clear()
        If ddlgrade.SelectedIndex <> -1 Then
            ddlclass.DataSource = ClassInfo.getClasses(ddlspecial.SelectedValue, ddlgrade.SelectedValue)
            ddlclass.DataTextField = "classname"
            ddlclass.DataValueField = "classid"
            ddlclass.DataBind()
        End If
    End Sub

    Protected Sub btnSearch_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSearch.Click
        ' Uses whichever class is currently selected, so the cascade handlers must have refreshed
        ' ddlclass first.
        GridViewUsers.DataSource = StudentInfo.getStudentInfos(ddlclass.SelectedValue.Trim())
        GridViewUsers.DataBind()
    End Sub
End Class
