Imports System.Web

Public Class MasterPage
    Inherits System.Web.UI.MasterPage


    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' Runs only on the first request, so postbacks skip both the session check and the menu
        ' setup.
        If Not IsPostBack Then
            Dim cookieName As HttpCookie = Session("name")
            If cookieName Is Nothing Then
                ' Redirect ends the response by default, so the Trim call below never runs on a
                ' null session value.
                Response.Redirect("login.aspx")
            End If
            lblschool.Text = ClsPublic.getSchool()

            ''检查权限，并设置管理菜单可见性
            If ClsPublic.getAuthor(cookieName.Value.Trim()) = "是" Then
                ' manager and paraDefine always share one visibility, and infoManager takes the
                ' opposite one.
                manager.Visible = True
                infoManager.Visible = False
                paraDefine.Visible = True
            Else
                manager.Visible = False
                infoManager.Visible = True
                paraDefine.Visible = False
            End If
        End If

    End Sub

End Class
