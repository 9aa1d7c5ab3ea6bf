Imports Microsoft.VisualBasic
Imports System.Data.SqlClient
Imports System.Web

Partial Class InfoDetails
    Inherits ClsPublic
    ''' <summary>
    ''' Target page for the selected category; page fields are rebuilt on every request, so this
    ''' holds "politics.aspx" only on the first load and on later postbacks holds "" until
    ''' ddlType_SelectedIndexChanged assigns it.
    ''' </summary>
    Public myPage As String = ""
    ''' <summary>
    ''' Maps the selected category text to its page name; text matching none of the five leaves
    ''' myPage unchanged.
    ''' </summary>
    Protected Sub ddlType_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ddlType.SelectedIndexChanged
        If ddlType.SelectedItem.Text = "思想政治" Then
            myPage = "politics.aspx"
        ElseIf ddlType.SelectedItem.Text = "智育素质" Then
            myPage = "education.aspx"
        ElseIf ddlType.SelectedItem.Text = "身心素质" Then
            myPage = "health.aspx"
        ElseIf ddlType.SelectedItem.Text = "能力素质" Then
            myPage = "ability.aspx"
        ElseIf ddlType.SelectedItem.Text = "附加部分" Then
            myPage = "continuation.aspx"
        End If
    End Sub

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        If Not IsPostBack Then
            ' Items are added only on the first request; the list must use the same texts that the
            ' handlers compare against.
            ddlType.Items.Add("思想政治")
            ddlType.Items.Add("智育素质")
            ddlType.Items.Add("身心素质")
            ddlType.Items.Add("能力素质")
            ddlType.Items.Add("附加部分")
            myPage = "politics.aspx"
        End If
    End Sub

    ''' <summary>
    ''' Opens the chosen category's page with print=1 through the inherited OpenNewWindow; nothing
    ''' opens if the text matches no category.
    ''' </summary>
    Protected Sub btnPrint_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnPrint.Click
        If ddlType.SelectedItem.Text = "思想政治" Then
            OpenNewWindow("politics.aspx?print=1")
        ElseIf ddlType.SelectedItem.Text = "智育素质" Then
            OpenNewWindow("education.aspx?print=1")
        ElseIf ddlType.SelectedItem.Text = "身心素质" Then
            OpenNewWindow("health.aspx?print=1")
        ElseIf ddlType.SelectedItem.Text = "能力素质" Then
            OpenNewWindow("ability.aspx?print=1")
        ElseIf ddlType.SelectedItem.Text = "附加部分" Then
            OpenNewWindow("continuation.aspx?print=1")
        End If
    End Sub
End Class
