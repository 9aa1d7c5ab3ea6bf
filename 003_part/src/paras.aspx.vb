Partial Public Class paras
    Inherits System.Web.UI.Page
    ''' <summary>
    ''' Saves the trimmed text through setSchool, then redirects so Page_Load shows the stored
    ''' value. Any exception message goes to lblts instead.
    ''' </summary>
    Protected Sub btnSave_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnSave.Click
        Try
            ClsPublic.setSchool(txtschool.Text.Trim())
            Response.Redirect("paras.aspx")
        Catch ex As Exception
            lblts.Text = ex.Message.Trim()
        End Try
    End Sub

    Protected Sub btnClear_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnClear.Click
        Response.Redirect("paras.aspx")
    End Sub

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        lblts.Text = ""
        ' The text box is filled only on first load, so an edit is not overwritten on postback.
        If (Not IsPostBack) Then
            txtschool.Text = ClsPublic.getSchool()
        End If
    End Sub
End Class
