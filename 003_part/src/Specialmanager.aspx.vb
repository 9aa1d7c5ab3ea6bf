' Manages the specialty list: every request rebinds the grid from specialty.getSpecialtys, an edit
' request prefills the textbox from the record whose id is in the query string, save updates or
' inserts, and a row link deletes. After each change the page redirects to itself without query
' values, which reloads the list and leaves edit mode.
Imports System.Web.UI.WebControls

Partial Public Class SpecialManager
    Inherits ClsPublic
    Private cls As specialty
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Lblts.Text = ""
        ' This binding runs on postbacks too, before the click handlers, so changes made in this
        ' request show only after the redirect.
        GridViewSpecial.DataSource() = specialty.getSpecialtys
        GridViewSpecial.DataBind()
        If Not IsPostBack Then
            If Request("action") = "edit" AndAlso (Not Request("id") Is Nothing) Then
                ' CInt throws if the id is not numeric.
                cls = New specialty(CInt(Request("id")))
                If cls IsNot Nothing Then
                    txtSpecial.Text = cls.specialtyname.Trim
                End If
            End If
        End If
    End Sub

    Protected Sub btnSave_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSave.Click
        cls = New specialty
        cls.specialtyname = txtSpecial.Text.Trim
        ' The duplicate-name check applies only to new specialties; the edit path skips it.
        If Request("action") = "edit" Then
            Try
                cls.specialid = CType(Request("id"), Integer)
                cls.UpdateSpecialty()
                Response.Redirect("specialmanager.aspx")
            Catch ex As Exception
                Lblts.Text = ex.Message.Trim
            End Try
        Else
            If cls.IsExistSpecialty Then
                Lblts.Text = "该专业已经存在"
            Else
                Try
                    cls.saveSpecialty()
                    Response.Redirect("specialmanager.aspx")
                Catch ex As Exception
                    Lblts.Text = ex.Message.Trim
                End Try
            End If
        End If
    End Sub

    Protected Sub GridViewSpecial_RowCommand(ByVal sender As Object, ByVal e As GridViewCommandEventArgs) Handles GridViewSpecial.RowCommand
        Dim Cmd As String = e.CommandArgument.ToString()
        ' CommandArgument holds the row index set in RowCreated, which picks the record key; for
        ' the third row "2" gives DataKeys(2).Value.
        Cmd = GridViewSpecial.DataKeys(Int(Cmd)).Value
        Try
            specialty.DeleteSpecialty(Cmd)
            Response.Redirect("specialmanager.aspx")
        Catch ex As Exception
            Alert(ex.Message.Trim)
        End Try
    End Sub

    Protected Sub GridViewSpecial_RowCreated(ByVal sender As Object, _
        ByVal e As GridViewRowEventArgs) Handles GridViewSpecial.RowCreated
        Select Case e.Row.RowType
            Case DataControlRowType.DataRow, _
                 DataControlRowType.Separator, _
                 DataControlRowType.EmptyDataRow
                Dim lnkdelete As LinkButton = CType(e.Row.FindControl("btnDelete"), LinkButton)
                lnkdelete.CommandArgument = e.Row.RowIndex.ToString()
                ' The confirm shows a 1-based row number, so index 0 reads as row 1; returning
                ' false stops the postback.
                lnkdelete.Attributes.Add("onclick", "return confirm('您真的要删除第" & (Int(e.Row.RowIndex.ToString()) + 1) & "行记录吗？');")
        End Select
    End Sub


End Class
