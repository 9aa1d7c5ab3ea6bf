Partial Class CourseSet
    Inherits ClsPublic
    ''' <summary>
    ''' Holds the record being saved. Each save click assigns a new instance, so no field values
    ''' carry over from an earlier post.
    ''' </summary>
    Private cls As courseclass

    Protected Sub btnSave_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnSave.Click
        ' The duplicate check matches on course, class, start year, term text and teacher. The
        ' phone number is not compared, so two arrangements that differ only by phone count as the
        ' same and the second is refused.
        If courseclass.IsExistCourseClass(ddlcourse.SelectedValue.Trim(), ddlclass.SelectedValue.Trim(), txtStart.Text.Trim(), ddlTerm.SelectedItem.Text.Trim(), txtTeacher.Text.Trim()) Then
            lblts.Text = "该课程已经安排"
            Exit Sub
        End If
        cls = New courseclass
        ' The dropdown values are converted here, outside the Try. If the class list is empty,
        ' SelectedValue is "", CInt raises, and the message below is never set.
        cls.classid = CInt(ddlclass.SelectedValue.Trim())
        cls.courseid = CInt(ddlcourse.SelectedValue.Trim())
        ' The term is stored as the visible item text, and the year as the typed text.
        cls.termdate = ddlTerm.SelectedItem.Text.Trim()
        cls.termyear = txtStart.Text.Trim()
        cls.teacher = txtTeacher.Text.Trim()
        cls.telphone = txtTelPhone.Text.Trim()
        ' Any exception from saving is shown in the label instead of propagating.
        Try
            cls.saveCourseClass()
            lblts.Text = "该课程安排成功"
        Catch ex As Exception
            lblts.Text = ex.Message.Trim()
        End Try
    End Sub

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Load
        ' The lists are built only on the first request. On postbacks they come back from view
        ' state, and the change handlers below rebuild the dependent lists.
        If Not Me.IsPostBack Then

            ddlTerm.Items.Clear()
            ddlTerm.Items.Add("第一学期")
            ddlTerm.Items.Add("第二学期")
            ' The start year defaults to the current calendar year as text.
            txtStart.Text = Now.Date.Year.ToString().Trim()
            ddlspecial.Items.Clear()
            ddlspecial.DataSource = specialty.getSpecialtys()
            ddlspecial.DataTextField = "specialty"
            ddlspecial.DataValueField = "id"
            ddlspecial.DataBind()
            ddlgrade.Items.Clear()
            ddlclass.Items.Clear()
            ' The lists cascade from specialty to grades to classes. Each lower list is filled
            ' only when the one above has a selection.
            If ddlspecial.SelectedIndex <> -1 Then
                Dim ck As HttpCookie
                ' The session entries hold HttpCookie objects. A value of "0" leaves a list open;
                ' any other value locks it to that id. Response.Redirect ends the response, so a
                ' missing entry never reaches ck.Value.
                ck = Session("special")
                If ck Is Nothing Then Response.Redirect("login.aspx")
                If Not ck.Value = "0" Then
                    ddlspecial.Enabled = False
                    ' The locked specialty is selected before grades are fetched, so the grades
                    ' match it.
                    ddlspecial.SelectedValue = ck.Value.Trim()
                End If
                ddlgrade.DataSource = gradeInfo.getGrades(ddlspecial.SelectedValue)
                ddlgrade.DataTextField = "gradename"
                ddlgrade.DataValueField = "gradeid"
                ddlgrade.DataBind()
                If ddlgrade.SelectedIndex <> -1 Then
                    Dim ck2 As HttpCookie
                    ck2 = Session("grade")
                    ' Unlike "special", the grade and class entries are not checked for Nothing.
                    If Not ck2.Value = "0" Then
                        ddlgrade.Enabled = False
                        ddlgrade.SelectedValue = ck2.Value.Trim()
                    End If
                    ddlclass.DataSource = ClassInfo.getClasses(ddlspecial.SelectedValue, ddlgrade.SelectedValue)
                    ddlclass.DataTextField = "classname"
                    ddlclass.DataValueField = "classid"
                    ddlclass.DataBind()
                    If ddlclass.SelectedIndex <> -1 Then
                        Dim ck3 As HttpCookie
                        ck3 = Session("class")
                        If Not ck3.Value = "0" Then
                            ddlclass.Enabled = False
                            ddlclass.SelectedValue = ck3.Value.Trim()
                        End If

                    End If
                End If
            End If
            ' Courses load independently of the specialty cascade.
            ddlcourse.DataSource = CourseInfo.getCourses()
            ddlcourse.DataTextField = "course"
            ddlcourse.DataValueField = "id"
            ddlcourse.DataBind()


        End If
    End Sub


    ''' <summary>
    ''' Both dependent lists are rebuilt for the new specialty. Classes are fetched for whichever
    ''' grade is selected after binding.
    ''' </summary>
    Protected Sub ddlspecial_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles ddlspecial.SelectedIndexChanged
        If ddlspecial.SelectedIndex <> -1 Then
            ddlgrade.Items.Clear()
            ddlclass.Items.Clear()
            ddlgrade.DataSource = gradeInfo.getGrades(ddlspecial.SelectedValue)
            ddlgrade.DataTextField = "gradename"
            ddlgrade.DataValueField = "gradeid"
            ddlgrade.DataBind()
            If ddlgrade.SelectedIndex <> -1 Then
                ddlclass.DataSource = ClassInfo.getClasses(ddlspecial.SelectedValue, ddlgrade.SelectedValue)
                ddlclass.DataTextField = "classname"
                ddlclass.DataValueField = "classid"
                ddlclass.DataBind()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Only the class list depends on the grade, so only it is rebuilt.
    ''' </summary>
    Protected Sub ddlgrade_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles ddlgrade.SelectedIndexChanged
        With Me.ddlclass
            .Items.Clear()
            If Me.ddlgrade.SelectedIndex <> -1 Then
                .DataSource = ClassInfo.getClasses(Me.ddlspecial.SelectedValue, Me.ddlgrade.SelectedValue)
                .DataTextField = "classname"
                .DataValueField = "classid"
                .DataBind()
            End If

        End With
    End Sub
End Class
