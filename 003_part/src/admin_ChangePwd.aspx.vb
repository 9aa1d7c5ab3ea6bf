Imports System.Web.HttpCookie

Partial Public Class admin_ChangePwd
    Inherits System.Web.UI.Page




#Region "修改密码"
    Protected Sub BtnModySec_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BtnModySec.Click
        Dim sId As String
        Dim s As UserInfo
        Dim newpwd As String

        If Session("name") Is Nothing Then Response.Redirect("login.aspx")
        s = New UserInfo
        If s.login(Session("name").Value.Trim, Me.TxtPwdOld.Text.Trim) <> 1 Then
            lblTs.Text = "原密码错误!"
            Exit Sub
        End If
        If Me.TxtPwdNew1.Text.Trim <> Me.TxtPwdNew2.Text.Trim Then
            lblTs.Text = "新密码不一致!"
            Exit Sub
        End If
        newpwd = Me.TxtPwdNew1.Text.Trim
        sId = Session("name").Value.Trim
        If s.Changepassword(newpwd, sId) Then
            lblTs.Text = "修改成功！"
        End If
    End Sub
#End Region

End Class
