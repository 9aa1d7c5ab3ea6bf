Imports System.Web.HttpCookie

Partial Public Class admin_ChangePwd
    Inherits System.Web.UI.Page




#Region "修改密码"
    ''' <summary>
    ''' A login result other than 1 means the old password failed. Both new entries must match after
    ''' trimming before anything is saved.
    ''' </summary>
    Protected Sub BtnModySec_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BtnModySec.Click
        Dim userName As String
        Dim account As UserInfo
        Dim newpwd As String

        ' Session("name") holds a cookie whose Value is the user name. Redirect ends the response
        ' when it is absent.
        If Session("name") Is Nothing Then Response.Redirect("login.aspx")
        account = New UserInfo
        If account.login(Session("name").Value.Trim, Me.TxtPwdOld.Text.Trim) <> 1 Then
            lblTs.Text = "原密码错误!"
            Exit Sub
        End If
        If Me.TxtPwdNew1.Text.Trim <> Me.TxtPwdNew2.Text.Trim Then
            lblTs.Text = "新密码不一致!"
            Exit Sub
        End If
        newpwd = Me.TxtPwdNew1.Text.Trim
        userName = Session("name").Value.Trim
        ' A False result from Changepassword leaves the message label unchanged.
        If account.Changepassword(newpwd, userName) Then
            lblTs.Text = "修改成功！"
        End If
    End Sub
#End Region

End Class
