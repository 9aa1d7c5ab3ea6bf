Imports System
Imports System.Web.Security
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web.HttpCookie


Partial Public Class gradesView
    Inherits ClsPublic
    ''' <summary>
    ''' On the first load, fills the grid with the grades for the class held in the session cookie.
    ''' A class value of "0" leaves the grid unbound, and a missing cookie redirects to login.
    ''' </summary>
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        If Not IsPostBack Then
            Dim cookie As System.Web.HttpCookie = Session("class")
            If cookie Is Nothing Then Response.Redirect("login.aspx")

            If cookie.Value <> "0" Then
                GridViewGrades.DataSource = StudentGrades.getClassGrades(cookie.Value.Trim)
                GridViewGrades.DataBind()
            End If
        End If
    End Sub

End Class
