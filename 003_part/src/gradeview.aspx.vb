Imports System.Web.HttpCookie

Partial Class gradeview
    Inherits System.Web.UI.Page


    ''' <summary>
    ''' The term list is cleared before it is refilled. It is filled only on the first load, and
    ''' view state keeps the entries after that.
    ''' </summary>
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        If Not IsPostBack Then
            ddlTerm.Items.Clear()
            ddlTerm.Items.Add("第一学期")
            ddlTerm.Items.Add("第二学期")

            txtStart.Text = Now.Date.Year.ToString.Trim

            Dim cookie As System.Web.HttpCookie = Session("class")
            If cookie Is Nothing Then Response.Redirect("login.aspx")

            If cookie.Value <> "0" Then
                ddlstudynum.DataSource = StudentInfo.getStudentInfos(cookie.Value.Trim)

                ddlstudynum.DataTextField = "name"
                ddlstudynum.DataValueField = "studynum"

                ddlstudynum.DataBind()
            End If
        End If
    End Sub

    ''' <summary>
    ''' A DropDownList reports -1 when it has no items, as happens when the class value was "0". In
    ''' that case the page prompts instead of querying. Otherwise the grades are fetched by study
    ''' number, term text and the trimmed start year exactly as typed.
    ''' </summary>
    Protected Sub btnSearch_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnSearch.Click
        If ddlstudynum.SelectedIndex <> -1 Then
            GridViewGrades.DataSource = StudentGrades.getStudentGrades(Me.ddlstudynum.SelectedValue.Trim, Me.ddlTerm.SelectedItem.Text.Trim, Me.txtStart.Text.Trim)
            GridViewGrades.DataBind()
        Else
            lblts.Text = "请选择需要查询的学生"
        End If
    End Sub


End Class
