' Lists, adds, edits and deletes nation records, each a single name. Every request clears the
' message label and rebinds the grid from nationInfo.getNations. On the first request with
' action=edit and an id, the nation is loaded into the text box. Saving updates by query-string id
' or, after a duplicate check, inserts; save errors go to Lblts, delete errors through Alert.
' RowCreated stores each row index on the delete button for RowCommand to map to the record key.
Imports Microsoft.VisualBasic
Imports System.Web.UI
Imports System.Web.UI.WebControls

Partial Class nationManager
    Inherits ClsPublic
    ''' <summary>
    ''' Loaded in edit mode or built from the form on save; not kept between requests.
    ''' </summary>
    Dim cls As nationInfo

    Protected Sub btnSave_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSave.Click
        cls = New nationInfo()
        cls.nation = txtNation.Text.Trim

        If Request("action") = "edit" Then
            Try
                cls.id = Request("id")
                cls.UpdateNation()
                Response.Redirect("nationmanager.aspx")
            Catch ex As Exception
                Lblts.Text = ex.Message.Trim()
            End Try
        Else
            ' The duplicate check sees only the trimmed name just set and runs only when adding.
            If cls.IsExistNation() Then
                Lblts.Text = "该民族已经存在"
                Exit Sub
            End If

            Try
                cls.saveNation()
                Response.Redirect("nationmanager.aspx")
            Catch ex As Exception
                Lblts.Text = ex.Message.Trim
            End Try
        End If
    End Sub

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' Cleared on every request so a save error shows only on the postback that raised it.
        Lblts.Text = ""

        GridViewNations.DataSource = nationInfo.getNations()
        GridViewNations.DataBind()

        ' IsPostBack guards the text box: without it, the stored name would overwrite the user's
        ' edit before btnSave_Click reads it.
        If Not IsPostBack AndAlso Request("action") = "edit" Then
            If Not (Request("id") Is Nothing) Then
                cls = New nationInfo(Request("id"))

                If Not (cls Is Nothing) Then
                    txtNation.Text = cls.nation.Trim
                End If
            End If
        End If
    End Sub


    Protected Sub GridViewNations_RowCommand(ByVal sender As Object, ByVal e As System.Web.UI.WebControls.GridViewCommandEventArgs) Handles GridViewNations.RowCommand
        Dim tid As String = e.CommandArgument.ToString()

        ' e.g. a click on the second row gives "1", and DataKeys(1) is that row's record key.
        tid = GridViewNations.DataKeys(Int(tid)).Value

        Try
            nationInfo.DeleteNation(tid)
            Response.Redirect("nationmanager.aspx")
        Catch ex As Exception
            Alert(ex.Message.Trim())
        End Try
    End Sub

    Protected Sub GridViewNations_RowCreated(ByVal sender As Object, ByVal e As System.Web.UI.WebControls.GridViewRowEventArgs) Handles GridViewNations.RowCreated
        Select Case e.Row.RowType
            Case DataControlRowType.DataRow, DataControlRowType.Separator, DataControlRowType.EmptyDataRow
                Dim btn As LinkButton = e.Row.FindControl("btnDelete")
                btn.CommandArgument = e.Row.RowIndex.ToString()
                ' Row index 0 shows as row 1 in the prompt; cancelling the confirm stops the
                ' postback.
                btn.Attributes.Add("onclick", "return confirm('您真的要删除第" & Int(e.Row.RowIndex.ToString()) + 1 & "行记录吗？');")
            Case Else
        End Select
    End Sub
End Class
