Imports System.Web.UI.WebControls

Partial Class userManager
    Inherits ClsPublic
    Dim cls As UserInfo
    Protected Sub btnSave_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSave.Click
        ' A class must be chosen because the user is stored against the class id. The specialty,
        ' grade and class lists cascade, so an empty class list also blocks saving.
        If ddlclass.SelectedIndex = -1 Then
            lblts.Text = "请选择班级!"
            ddlclass.Focus()
        Else
            cls = New UserInfo()
            ' The author flag is stored as one of the two item texts the page adds on first load.
            If ddlauthor.SelectedItem.Text = "是" Then
                cls.author = "是"
            Else
                cls.author = "否"
            End If
            cls.address = txtaddress.Text.Trim
            cls.classid = ddlclass.SelectedValue.Trim
            cls.UserName = txtusername.Text.Trim
            cls.realname = txtrealname.Text.Trim
            ' Every new user gets the same fixed initial password.
            cls.UserPassword = "123456"
            ' The duplicate user name check runs before saveUser. A duplicate only shows a
            ' message, and the form keeps its values.
            If cls.IsExistUser Then
                lblts.Text = "该用户名已经存在"
            Else
                Try
                    cls.saveUser()
                    Response.Redirect("usermanager.aspx")
                Catch ex As Exception
                    lblts.Text = ex.Message.Trim()
                End Try
            End If
        End If
    End Sub

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' The grid is rebound on every request, postbacks included, so it shows the stored users
        ' after any change.
        GridViewUsers.DataSource = UserInfo.getUsers
        GridViewUsers.DataBind()

        If Not IsPostBack Then
            ' Each list is cleared before it is filled, so the bound items replace whatever the
            ' list held.
            ddlauthor.Items.Clear()
            ddlauthor.Items.Add("否")
            ddlauthor.Items.Add("是")
            ddlspecial.Items.Clear()
            ddlspecial.DataSource = specialty.getSpecialtys
            ddlspecial.DataTextField = "specialty"
            ddlspecial.DataValueField = "id"
            ddlspecial.DataBind()
            ddlgrade.Items.Clear()
            ddlclass.Items.Clear()

            ' After binding, the first specialty is selected, and it filters the grades. The
            ' grades then filter the classes. If any list comes back empty, the lists below it
            ' stay empty.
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
            ' Only the reset link of this page's own list resets a password.
            If Request("id") IsNot Nothing AndAlso Request.UrlReferrer IsNot Nothing AndAlso Request.UrlReferrer.Authority = Request.Url.Authority Then
                ' The reset runs only on first load. The redirect then drops the id from the
                ' address, so refreshing the page does not reset the password again.
                Try
                    UserInfo.pwdReset(Request("id"))
                    Response.Redirect("usermanager.aspx")
                Catch ex As Exception
                    lblts.Text = ex.Message.Trim()
                End Try
            End If
        End If
    End Sub


    ''' <summary>
    ''' Changing the specialty clears both dependent lists and rebinds them, so a grade or class
    ''' from the old specialty cannot stay selected.
    ''' </summary>
    Protected Sub ddlspecial_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ddlspecial.SelectedIndexChanged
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
    End Sub

    ''' <summary>
    ''' Changing the grade rebinds only the classes, using the specialty that is currently selected.
    ''' </summary>
    Protected Sub ddlgrade_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ddlgrade.SelectedIndexChanged
        ddlclass.Items.Clear()
        If ddlgrade.SelectedIndex <> -1 Then
            ddlclass.DataSource = ClassInfo.getClasses(ddlspecial.SelectedValue, ddlgrade.SelectedValue)
            ddlclass.DataTextField = "classname"
            ddlclass.DataValueField = "classid"
            ddlclass.DataBind()
        End If
    End Sub

    Protected Sub GridViewUsers_RowCommand(ByVal sender As Object, ByVal e As System.Web.UI.WebControls.GridViewCommandEventArgs) Handles GridViewUsers.RowCommand
        Dim rowIndex As String = e.CommandArgument.ToString
        ' CommandArgument carries the row index set in RowCreated. DataKeys maps that index to the
        ' user key that DeleteUser receives.
        rowIndex = GridViewUsers.DataKeys(Int(rowIndex)).Value
        Try
            UserInfo.DeleteUser(rowIndex)
            Response.Redirect("usermanager.aspx")
        Catch ex As Exception
            Alert(ex.Message.Trim)
        End Try
    End Sub

    Protected Sub GridViewUsers_RowCreated(ByVal sender As Object, ByVal e As System.Web.UI.WebControls.GridViewRowEventArgs) Handles GridViewUsers.RowCreated
        Select Case e.Row.RowType
            Case DataControlRowType.DataRow, DataControlRowType.Separator, DataControlRowType.EmptyDataRow
                Dim btn As LinkButton = CType(e.Row.FindControl("btnDelete"), LinkButton)
                btn.CommandArgument = e.Row.RowIndex.ToString
                ' The prompt shows a one-based row number, so a row index of 2 appears as row 3.
                btn.Attributes.Add("onclick", "return confirm('您真的要删除第" & Int(e.Row.RowIndex.ToString()) + 1 & "行记录吗？');")
        End Select
    End Sub
End Class
