' Lists, adds, edits and deletes class records, each tied to a specialty and a grade chosen from
' two linked drop-down lists. Every request rebinds the grid from ClassInfo.getClasses before any
' event handler runs. The first request fills the specialty list and then the grade list for the
' selected specialty; with action=edit and an id it also loads that class, locks both lists and
' restores their selections. Saving either updates the record or checks for a duplicate and
' inserts, then redirects back to this page. RowCreated puts each row's index on its delete
' button, and RowCommand turns that index into the record key to delete.
Imports System.web.UI
Imports System.web.UI.WebControls

Partial Class classManager
    Inherits ClsPublic
    ''' <summary>
    ''' Filled either from the record loaded in edit mode or from the form on save; a new page
    ''' instance per request means nothing carries over between postbacks.
    ''' </summary>
    Dim cls As ClassInfo
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' Cleared first so a message from an earlier postback does not linger after the next
        ' action.
        lblts.Text = ""
        GridViewUsers.DataSource = ClassInfo.getClasses()
        GridViewUsers.DataBind()


        If Not IsPostBack Then
            '专业
            ddlspecial.Items.Clear()
            ddlspecial.DataSource = specialty.getSpecialtys()
            ddlspecial.DataTextField = "specialty"
            ddlspecial.DataValueField = "id"
            ddlspecial.DataBind()

            '年级
            ddlgrade.Items.Clear()
            ' SelectedIndex is -1 only when no specialties were bound; the grade list then stays
            ' empty and a save is rejected by the grade check.
            If ddlspecial.SelectedIndex <> -1 Then
                ddlgrade.DataSource = gradeInfo.getGrades(ddlspecial.SelectedValue)
                ddlgrade.DataTextField = "gradename"
                ddlgrade.DataValueField = "gradeid"
                ddlgrade.DataBind()
            End If

            ' With both lists disabled, only the class name can change in edit mode.
            If Request("action") = "edit" Then
                ddlspecial.Enabled = False
                ddlgrade.Enabled = False

                If Not (Request("id") Is Nothing) Then
                    cls = New ClassInfo(Request("id"))

                    If Not (cls Is Nothing) Then
                        txtclass.Text = cls.classname
                        ' Specialty is selected before grade, and the grade list is filled
                        ' again for that specialty.
                        ddlspecial.SelectedValue = cls.specialid
                        ' Setting SelectedValue raises no change event, so the handler is called
                        ' by hand; otherwise the grade list would still hold the first specialty's
                        ' grades and a cls.gradeid missing from it would make the next line throw.
                        ddlspecial_SelectedIndexChanged(ddlspecial, EventArgs.Empty)
                        ddlgrade.SelectedValue = cls.gradeid
                    End If
                End If
            End If
        End If
    End Sub
    Protected Sub btnSave_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSave.Click
        '校验用户输入
        If ddlspecial.Text = "" Then
            lblts.Text = "专业名称不能为空"
            Exit Sub
        End If
        ' DropDownList.Text is the selected value, so it is empty when the list has no items, e.g.
        ' a specialty with no grades.
        If ddlgrade.Text = "" Then
            lblts.Text = "年级不能为空"
            Exit Sub
        End If

        ' Built fresh from the form on both paths; in edit mode only the id is taken from the
        ' query string.
        cls = New ClassInfo()
        cls.specialid = ddlspecial.SelectedValue.Trim
        cls.gradeid = ddlgrade.SelectedValue.Trim
        cls.classname = txtclass.Text.Trim

        If Request("action") = "edit" Then
            Try
                cls.classid = Request("id")
                cls.UpdateClass()
                ' The redirect drops action and id, so the page comes back in add mode with a
                ' fresh list.
                Response.Redirect("classmanager.aspx")
            Catch ex As Exception
                lblts.Text = ex.Message.Trim
            End Try
        Else
            ' The duplicate check runs only when adding, on the specialty, grade and name just
            ' set.
            If cls.IsExistClass() Then
                lblts.Text = "该班级已经存在"
                Exit Sub
            End If

            Try
                cls.saveClass()
                Response.Redirect("classmanager.aspx")
            Catch ex As Exception
                lblts.Text = ex.Message.Trim
            End Try
        End If
    End Sub
    Protected Sub GridViewUsers_RowCommand(ByVal sender As Object, ByVal e As System.Web.UI.WebControls.GridViewCommandEventArgs) Handles GridViewUsers.RowCommand
        ' CommandArgument is the row index set in RowCreated, e.g. "2" for the third row, which
        ' picks DataKeys(2).
        Dim tid As String = e.CommandArgument.ToString()

        tid = GridViewUsers.DataKeys(Int(tid)).Value

        Try
            ClassInfo.DeleteClass(tid)
            Response.Redirect("classmanager.aspx")
        Catch ex As Exception
            Alert(ex.Message.Trim())
        End Try
    End Sub

    ''' <summary>
    ''' Runs for each row as it is built, on postbacks too, so the index is in place before
    ''' RowCommand reads it.
    ''' </summary>
    Protected Sub GridViewUsers_RowCreated(ByVal sender As Object, ByVal e As System.Web.UI.WebControls.GridViewRowEventArgs) Handles GridViewUsers.RowCreated
        Select Case e.Row.RowType
            Case DataControlRowType.DataRow, DataControlRowType.Separator, DataControlRowType.EmptyDataRow
                Dim btn As LinkButton = e.Row.FindControl("btnDelete")
                btn.CommandArgument = e.Row.RowIndex.ToString()
                ' + binds tighter than &, so row index 4 shows as row 5; returning false from
                ' confirm cancels the postback.
                btn.Attributes.Add("onclick", "return confirm('您真的要删除第" & Int(e.Row.RowIndex.ToString()) + 1 & "行记录吗？');")
            Case Else
        End Select
    End Sub

    Protected Sub ddlspecial_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ddlspecial.SelectedIndexChanged
        ddlgrade.Items.Clear()
        If ddlspecial.SelectedIndex <> -1 Then
            ddlgrade.DataSource = gradeInfo.getGrades(ddlspecial.SelectedValue)
            ddlgrade.DataTextField = "gradename"
            ddlgrade.DataValueField = "gradeid"
            ddlgrade.DataBind()
        End If
    End Sub
End Class
