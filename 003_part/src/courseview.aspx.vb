' Lists, adds, edits and deletes courses held as a single name. The grid is rebound on every
' request; on the first request with action=edit and an id, the course is loaded into the text
' box. Saving updates by query-string id or, after a duplicate-name check, inserts, and redirects
' back on success. Errors are shown through Alert rather than a label.
Imports Microsoft.VisualBasic
Imports System.Web.UI
Imports System.Web.UI.WebControls

Partial Class courseview
    Inherits ClsPublic
    ''' <summary>
    ''' Holds the loaded course in edit mode or the one built from the form on save.
    ''' </summary>
    Dim cls As CourseInfo

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' Rebinding on every request runs before any event handler, so a delete or save always
        ' starts from the current list.
        GridViewCourses.DataSource = CourseInfo.getCourses()
        GridViewCourses.DataBind()

        If Not IsPostBack AndAlso Request("action") = "edit" Then
            If Not (Request("id") Is Nothing) Then
                cls = New CourseInfo(Request("id"))

                ' Trim is applied to the stored name so padded values from the data layer do not
                ' show in the box.
                txtCourse.Text = cls.course.Trim
            End If
        End If
    End Sub


    Protected Sub GridViewCourses_RowCommand(ByVal sender As Object, ByVal e As System.Web.UI.WebControls.GridViewCommandEventArgs) Handles GridViewCourses.RowCommand
        Dim tid As String = e.CommandArgument.ToString()

        ' The row index from RowCreated, e.g. "0" for the first row, is mapped to DataKeys(0), the
        ' record key.
        tid = GridViewCourses.DataKeys(Int(tid)).Value

        Try
            CourseInfo.DeleteCourse(tid)
            Response.Redirect("courseview.aspx")
        Catch ex As Exception
            Alert(ex.Message.Trim())
        End Try
    End Sub

    Protected Sub GridViewCourses_RowCreated(ByVal sender As Object, ByVal e As System.Web.UI.WebControls.GridViewRowEventArgs) Handles GridViewCourses.RowCreated
        Select Case e.Row.RowType
            Case DataControlRowType.DataRow, DataControlRowType.Separator, DataControlRowType.EmptyDataRow
                Dim btn As LinkButton = e.Row.FindControl("btnDelete")
                btn.CommandArgument = e.Row.RowIndex.ToString()
                ' With row index 2, the prompt names row 3, since + is applied before &.
                btn.Attributes.Add("onclick", "return confirm('您真的要删除第" & Int(e.Row.RowIndex.ToString()) + 1 & "行记录吗？');")
            Case Else
        End Select
    End Sub

    Protected Sub btnSave_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSave.Click
        cls = New CourseInfo()
        cls.course = txtCourse.Text.Trim

        ' In edit mode no duplicate check is made; only the name is replaced for the given id.
        If Request("action") = "edit" Then
            cls.id = Request("id")

            Try
                cls.UpdateCourse()
                Response.Redirect("courseview.aspx")
            Catch ex As Exception
                Alert(ex.Message.Trim)
            End Try
        Else
            '检查是否已经存在
            If CourseInfo.IsExistCourse(txtCourse.Text.Trim) Then
                ' IsExistCourse is static and takes the trimmed name directly, unlike the class
                ' and nation pages that ask the new object.
                Alert("该科目已经存在")
                Exit Sub
            End If

            Try
                cls.saveCourse()
                Response.Redirect("courseview.aspx")
            Catch ex As Exception
                Alert(ex.Message.Trim)
            End Try
        End If
    End Sub
End Class
