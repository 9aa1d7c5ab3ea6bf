Imports System.Web.UI.WebControls

Partial Public Class gradeAdd
    Inherits ClsPublic
    Private cls As StudentGrades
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

        Dim _gradeText As String = "", _tempText As String = ""
        Dim _flag As Boolean
        If StudentGrades.IsExistGrades(txtstudyNum.Text.Trim()) Then
            _flag = True
        Else
            _flag = False
        End If
        For i As Integer = 0 To GridViewCourse.Rows.Count - 1
            cls = New StudentGrades()
            _gradeText = CType(GridViewCourse.Rows(i).FindControl("txtGrade"), TextBox).Text.Trim()
            cls.grade = CInt(_gradeText)
            cls.id = CInt(GridViewCourse.Rows(i).Cells(0).Text.Trim())
            cls.courseid = CInt(GridViewCourse.Rows(i).Cells(3).Text.Trim())
            cls.studynum = txtstudyNum.Text.Trim()
            Try
                If _flag Then
                    cls.UpdateGrade()

                Else
                    cls.saveGrade()

                End If
            Catch ex As Exception
                lblts.Text = ex.Message.Trim()
                Return
            End Try

        Next
        lblts.Text = "保存成功"
    End Sub
End Class
