Imports System.Web.UI.WebControls

Partial Public Class gradeAdd
    Inherits ClsPublic
    Private cls As StudentGrades
    ''' <summary>
    ''' Binding happens only on the first request; on postback the grid rows are rebuilt from view
    ''' state, which is what lets btnsave_Click read the edited grade boxes.
    ''' </summary>
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        lblts.Text = ""
        If Not IsPostBack Then

            If Not Request("snum") Is Nothing Then
                txtstudyNum.Text = Request("snum")
                GridViewCourse.DataSource = StudentGrades.getStudentGrades(Request("snum"))

                GridViewCourse.DataBind()
            End If
        End If
    End Sub



    Protected Sub btnsave_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnsave.Click
        If Not IsValid Then Return

        Dim gradeText As String = ""
        Dim hasGrades As Boolean
        ' Checked once for the whole grid, so every row in one save is either updated or inserted,
        ' never a mix of the two.
        If StudentGrades.IsExistGrades(txtstudyNum.Text.Trim()) Then
            hasGrades = True
        Else
            hasGrades = False
        End If
        For i As Integer = 0 To GridViewCourse.Rows.Count - 1
            cls = New StudentGrades()
            gradeText = CType(GridViewCourse.Rows(i).FindControl("txtGrade"), TextBox).Text.Trim()
            cls.grade = CInt(gradeText)
            ' Cells(0) and Cells(3) are read by column position, so reordering the grid's columns
            ' changes which values land in id and classcourseid.
            cls.id = CInt(GridViewCourse.Rows(i).Cells(0).Text.Trim())
            cls.classcourseid = CInt(GridViewCourse.Rows(i).Cells(3).Text.Trim())
            cls.studynum = txtstudyNum.Text.Trim()
            Try
                If hasGrades Then
                    cls.UpdateGrade()

                Else
                    cls.saveGrade()

                End If
            Catch ex As Exception
                lblts.Text = ex.Message.Trim()
                ' Rows saved before the failing one stay saved; the loop just stops and shows that
                ' row's message.
                Return
            End Try

        Next
        lblts.Text = "保存成功"
    End Sub
End Class
