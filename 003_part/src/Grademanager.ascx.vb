Imports System.Web.UI.WebControls

Partial Class GradeManager
    Inherits ClsPublic
    Dim cls As gradeInfo
    Protected Sub btnSave_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSave.Click
        ' Validation stops at the first failure and writes its message to Lblts. The grade must be
        ' exactly two characters, and the length is checked before trimming, so "24" passes while
        ' "2024" or "4" is rejected.
        If ddlspecial.Text = "" Then
            Lblts.Text = "专业名称不能为空"
        ElseIf txtgrade.Text.Length <> 2 Then
            Lblts.Text = "年级为两位年"
        Else
            cls = New gradeInfo()
            cls.specialid = ddlspecial.SelectedValue.Trim
            cls.gradename = txtgrade.Text.Trim
            ' The action query value chooses between updating the record named by the id query
            ' value and inserting a new one. Only the insert path checks for an existing grade
            ' first.
            If Request("action") = "edit" Then

                Try
                    cls.gradeid = Request("id")
                    cls.UpdateGrade()
                    ' Redirecting back to the list page reloads it, so the grid shows the updated
                    ' record.
                    Response.Redirect("grademanager.aspx")
                Catch ex As Exception
                    Lblts.Text = ex.Message.Trim()
                End Try
            Else
                ' A duplicate grade only shows a message. Nothing is saved and the form keeps its
                ' values.
                If cls.IsExistGrade Then
                    Lblts.Text = "该年级已经存在"
                Else
                    Try
                        cls.saveGrade()
                        Response.Redirect("grademanager.aspx")
                    Catch ex As Exception

                        Lblts.Text = ex.Message.Trim()
                    End Try
                End If
            End If
        End If
    End Sub

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' Clears the previous message, then rebinds the grid on every request, postbacks included,
        ' so the list always reflects the stored grades.
        Lblts.Text = ""
        GridViewUsers.DataSource = gradeInfo.getGrades
        GridViewUsers.DataBind()
        ' The specialty list is bound only on first load, so a postback keeps the user's
        ' selection.
        If Not IsPostBack Then
            ddlspecial.DataSource = specialty.getSpecialtys
            ddlspecial.DataTextField = "specialty"
            ddlspecial.DataValueField = "id"
            ddlspecial.DataBind()
            ' In edit mode the specialty cannot be changed. The form is filled from the record
            ' loaded by the id query value, so only the grade name is editable.
            If Request("action") = "edit" Then
                ddlspecial.Enabled = False
                If Request("id") IsNot Nothing Then
                    cls = New gradeInfo(Request("id"))
                    If cls IsNot Nothing Then
                        txtgrade.Text = cls.gradename
                        ddlspecial.SelectedValue = cls.specialid
                    End If
                End If
            End If
        End If
    End Sub


    Protected Sub GridViewUsers_RowCommand(ByVal sender As Object, ByVal e As System.Web.UI.WebControls.GridViewCommandEventArgs) Handles GridViewUsers.RowCommand
        Dim rowIndex As String = e.CommandArgument.ToString
        ' CommandArgument carries the row index set in RowCreated. DataKeys maps that index to the
        ' record key that DeleteGrade receives.
        rowIndex = GridViewUsers.DataKeys(Int(rowIndex)).Value
        Try
            gradeInfo.DeleteGrade(rowIndex)
            Response.Redirect("grademanager.aspx")
        Catch ex As Exception
            Alert(ex.Message.Trim)
        End Try
    End Sub

    Protected Sub GridViewUsers_RowCreated(ByVal sender As Object, ByVal e As System.Web.UI.WebControls.GridViewRowEventArgs) Handles GridViewUsers.RowCreated
        Select Case e.Row.RowType
            Case DataControlRowType.DataRow, DataControlRowType.Separator, DataControlRowType.EmptyDataRow
                Dim btn As LinkButton = CType(e.Row.FindControl("btnDelete"), LinkButton)
                btn.CommandArgument = e.Row.RowIndex.ToString
                ' The confirmation prompt shows a one-based row number, so a row index of 0
                ' appears as row 1.
                btn.Attributes.Add("onclick", "return confirm('您真的要删除第" & Int(e.Row.RowIndex.ToString()) + 1 & "行记录吗？');")
        End Select
    End Sub
End Class
