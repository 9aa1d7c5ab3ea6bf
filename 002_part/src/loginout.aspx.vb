Imports System.Web
Imports System.Web.HttpApplication
Imports System.Web.HttpContext

Imports System.Web.HttpServerUtility
Imports System.Web.UI

Imports System.Web.UI.Page
Imports System.Web.UI.WebControls


Partial Class loginout

    Inherits System.Web.UI.Page

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' Abandoning the session drops every cookie object stored there at login. Clearing
        ' Request.Cookies only empties this request's incoming collection before the redirect to
        ' the login page.
        Session.Abandon()
        Request.Cookies.Clear()
        Response.Redirect("login.aspx")
    End Sub
End Class
