' Lets a user enter marks for a student's sign-in records for one year and term, across the two
' views of MultiView1. On first load the page fills the term list, defaults the year to the
' current year and takes the student number from the "snum" query value. btnNext loads that
' student's records from SigninInfo.getSignIns into the grid and shows view 1. btnOk writes every
' grid row back, either updating or inserting depending on whether sign-ins already exist for that
' student, year and term; btnUp goes back to view 0.
Imports System.Web.UI.WebControls

Partial Public Class signIn
    Inherits System.Web.UI.Page
    Private cls As SigninInfo

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        If Not IsPostBack Then
            ddlTerm.Items.Clear()
            ddlTerm.Items.Add("第一学期")
            ddlTerm.Items.Add("第二学期")

            txtStart.Text = Now.Date.Year.ToString.Trim
            lblts.Text = ""
            Label1.Text = ""

            If Not Request("snum") Is Nothing Then
                txtstudynum.Text = Request("snum").ToString.Trim
            End If
            MultiView1.ActiveViewIndex = 0
        End If


    End Sub
    Protected Sub btnOk_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnOk.Click
        Dim markstr As String
        Dim typestr As String = ""
        Dim issaveinfo As Boolean
        ' The check runs once before the loop, so every row in this save takes the same path, all
        ' updates or all inserts.
        If (SigninInfo.IsExistSignIn(txtstudynum.Text.Trim, txtStart.Text.Trim, ddlTerm.SelectedItem.Text.Trim) = True) Then
            issaveinfo = True
        Else
            issaveinfo = False
        End If
        For i As Integer = 0 To GridViewUsers.Rows.Count - 1
            cls = New SigninInfo
            markstr = CType(GridViewUsers.Rows(i).FindControl("txtmark"), TextBox).Text.Trim
            cls.mark = markstr

            ' Cell 0 must hold integer text; a non-numeric cell throws here, before the Try below.
            cls.id = CType(GridViewUsers.Rows(i).Cells(0).Text.Trim, Integer)
            cls.studynum = txtstudynum.Text.Trim

            cls.week = GridViewUsers.Rows(i).Cells(2).Text.Trim
            cls.type = GridViewUsers.Rows(i).Cells(1).Text.Trim
            cls.term = ddlTerm.SelectedItem.Text.Trim
            cls.termyear = txtStart.Text.Trim
            Try
                If (issaveinfo) Then
                    cls.UpdateSignIn()
                Else
                    cls.saveSignIn()
                End If

            Catch ex As Exception
                lblts.Text = ex.Message.Trim
                ' The first failing row ends the loop with its message, so the success text is set
                ' only when every row was written.
                Return
            End Try
        Next
        lblts.Text = "保存成功"
    End Sub
    Protected Sub btnNext_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnNext.Click
        lblts.Text = ""
        ' With action=view the save button is hidden, and the grid is only for reading.
        If Request("action") = "view" Then
            btnOk.Visible = False
        Else
            btnOk.Visible = True
        End If
        ' This tests the query string, not the textbox, so without "snum" in the URL the prompt is
        ' shown and the page stays on view 0.
        If Request("snum") IsNot Nothing Then
            GridViewUsers.DataSource = SigninInfo.getSignIns(txtstudynum.Text.Trim, txtStart.Text.Trim, ddlTerm.SelectedItem.Text.Trim)
            GridViewUsers.DataBind()
            MultiView1.ActiveViewIndex = 1
        Else
            Label1.Text = "请先选择学生信息"
        End If
    End Sub

    Protected Sub btnUp_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnUp.Click
        MultiView1.ActiveViewIndex = 0
    End Sub
End Class
