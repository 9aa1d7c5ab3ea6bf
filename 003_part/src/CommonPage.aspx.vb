Imports System
Imports System.Web.Security
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Data.SqlClient
Imports System.Web.HttpCookie

Partial Public Class CommonPage
    Inherits ClsPublic

    ''' <summary>
    ''' Stores the chosen student number, start year and term in session, then opens the detail
    ''' page. If the student list was never bound, SelectedValue is an empty string, and that empty
    ''' string is what gets stored.
    ''' </summary>
    Protected Sub btnDetail_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnDetail.Click
        Session("studynum") = Me.ddlstudynum.SelectedValue.Trim
        Session("startyear") = Me.txtStart.Text.Trim
        Session("term") = Me.ddlTerm.SelectedItem.Text.Trim
        OpenNewWindow("InfoDetails.aspx")
    End Sub

    ''' <summary>
    ''' Runs its setup on the first load only. View state then keeps the student list, both term
    ''' entries and the year box across postbacks.
    ''' </summary>
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        If Not IsPostBack Then
            Dim cookie As System.Web.HttpCookie = Session("class")
            ' Redirect ends the response, so the cookie below is read only when the session holds
            ' one.
            If cookie Is Nothing Then Response.Redirect("login.aspx")

            ' A class value of "0" leaves the student list empty. Otherwise each item shows a name
            ' and carries a study number as its value.
            If cookie.Value <> "0" Then
                ddlstudynum.DataSource = StudentInfo.getStudentInfos(cookie.Value.Trim)

                ddlstudynum.DataTextField = "name"
                ddlstudynum.DataValueField = "studynum"

                ddlstudynum.DataBind()
            End If

            ' Items.Add with a string sets the text and the value alike. The button handlers read
            ' the text.
            ddlTerm.Items.Add("第一学期")
            ddlTerm.Items.Add("第二学期")


            txtStart.Text = Now.Date.Year.ToString.Trim
        End If

    End Sub

    ''' <summary>
    ''' The statistics, burse and no-burse handlers share this pattern. Each stores only the year
    ''' and the term, with no student, before opening its page.
    ''' </summary>
    Protected Sub btnStatistic_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnStatistic.Click
        Session("startyear") = Me.txtStart.Text.Trim
        Session("term") = Me.ddlTerm.SelectedItem.Text.Trim

        OpenNewWindow("statistics.aspx")
    End Sub

    Protected Sub btnBurse_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnBurse.Click
        Session("startyear") = Me.txtStart.Text.Trim
        Session("term") = Me.ddlTerm.SelectedItem.Text.Trim
        OpenNewWindow("burse.aspx")
    End Sub

    Protected Sub btnNoBurse_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnNoBurse.Click
        Session("startyear") = Me.txtStart.Text.Trim
        Session("term") = Me.ddlTerm.SelectedItem.Text.Trim
        OpenNewWindow("noburse.aspx")
    End Sub
End Class
