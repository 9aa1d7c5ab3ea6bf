Imports System.Web
Imports System.Web.UI.WebControls

Partial Public Class LeaveSchoolManager
    Inherits ClsPublic
    ''' <summary>
    ''' Runs only on the first request. The class value stored in session decides which leave
    ''' records are bound to the grid. When that value is "0", the grid is left unbound.
    ''' </summary>
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        If (Not IsPostBack) Then
            Dim cookieclass As HttpCookie = Session("class")
            If cookieclass Is Nothing Then Response.Redirect("login.aspx")
            If cookieclass.Value <> "0" Then
                GridViewUsers.DataSource = LeavesSchoolInfo.getclassLeaves(cookieclass.Value.Trim())
                GridViewUsers.DataBind()
            End If
        End If
    End Sub

    ''' <summary>
    ''' The command argument is the row index set in RowCreated. DataKeys maps that index to the
    ''' record key, which is passed to DeleteLeave. The page then redirects to itself so the grid is
    ''' rebuilt from current data.
    ''' </summary>
    Protected Sub GridViewUsers_RowCommand(ByVal sender As Object, ByVal e As System.Web.UI.WebControls.GridViewCommandEventArgs) Handles GridViewUsers.RowCommand
        Dim index As String = e.CommandArgument.ToString()
        index = GridViewUsers.DataKeys(Int(index)).Value
        Try
            LeavesSchoolInfo.DeleteLeave(index)
            Response.Redirect("leaveschoolmanager.aspx")
        Catch ex As Exception
            Alert(ex.Message.Trim())
        End Try
    End Sub

    Protected Sub GridViewUsers_RowCreated(ByVal sender As Object, ByVal e As System.Web.UI.WebControls.GridViewRowEventArgs) Handles GridViewUsers.RowCreated
        Select Case (e.Row.RowType)
            Case DataControlRowType.DataRow, DataControlRowType.Separator, DataControlRowType.EmptyDataRow
                Dim btnDelete As LinkButton = CType(e.Row.FindControl("btnDelete"), LinkButton)
                btnDelete.CommandArgument = e.Row.RowIndex.ToString()
                ' The confirm shows a 1-based row number, so row index 2 prompts for row 3. A
                ' false return cancels the postback.
                btnDelete.Attributes.Add("onclick", "return confirm('您真的要删除第" & (Int(e.Row.RowIndex.ToString()) + 1) & "行记录吗？');")
        End Select
    End Sub

End Class
