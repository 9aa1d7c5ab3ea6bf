Imports System.Web
Imports System.Web.UI.WebControls

Partial Public Class StudentAdd
    Inherits ClsPublic
    ''' <summary>
    ''' Filled within a single request, either reloaded from the snum query value when editing or
    ''' built fresh for a new record; nothing keeps it across postbacks.
    ''' </summary>
    Protected student As StudentInfo
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' Setup runs only on the first request. The query values decide editability: state=edit
        ' enables the panel and save button, action=add enables them and hides the edit button,
        ' and action=edit also loads an existing student into the form.
        If Not IsPostBack Then

            If Not Request("state") = "edit" Then
                panel1.Enabled = False : btnSave.Enabled = False
            End If
            If Request("action") = "add" Then
                btnEdit.Visible = False : panel1.Enabled = True : btnSave.Enabled = True
            End If
            ddlSpecialty.Items.Clear()
            ddlSpecialty.DataSource = specialty.getSpecialtys()
            ddlSpecialty.DataTextField = "specialty"
            ddlSpecialty.DataValueField = "id"
            ddlSpecialty.DataBind()

            ddlGrade.Items.Clear()
            ddlclass.Items.Clear()
            If (ddlSpecialty.SelectedIndex <> -1) Then

                ' The session entries hold HttpCookie objects whose Value "0" means no
                ' restriction; any other value pins that dropdown to the stored id and disables
                ' it, so the cascade below loads grades and classes for the pinned choice.
                Dim cokspe As HttpCookie = Session("special")
                If cokspe Is Nothing Then Response.Redirect("login.aspx")

                If cokspe.Value <> "0" Then
                    ddlSpecialty.Enabled = False
                    ddlSpecialty.SelectedValue = cokspe.Value.Trim()
                End If

                ddlGrade.DataSource = gradeInfo.getGrades(ddlSpecialty.SelectedValue)
                ddlGrade.DataTextField = "gradename"
                ddlGrade.DataValueField = "gradeid"
                ddlGrade.DataBind()

                If (ddlGrade.SelectedIndex <> -1) Then
                    Dim cokgra As HttpCookie = Session("grade")
                    If cokgra.Value <> "0" Then
                        ddlGrade.Enabled = False
                        ddlGrade.SelectedValue = cokgra.Value.Trim()
                    End If

                    ddlclass.DataSource = ClassInfo.getClasses(ddlSpecialty.SelectedValue, ddlGrade.SelectedValue)
                    ddlclass.DataTextField = "classname"
                    ddlclass.DataValueField = "classid"
                    ddlclass.DataBind()
                    If (ddlclass.SelectedIndex <> -1) Then
                        Dim cokclass As HttpCookie = Session("class")
                        If cokclass.Value <> "0" Then
                            ddlclass.Enabled = False
                            ddlclass.SelectedValue = cokclass.Value.Trim()
                        End If

                    End If
                End If
            End If

            ddlNation.DataSource = nationInfo.getNations()
            ddlNation.DataTextField = "nation"
            ddlNation.DataValueField = "id"
            ddlNation.DataBind()
            ' Sex values are fixed here, 1 for 女 and 2 for 男, and must match the integer stored in
            ' student.sex because edit mode selects the item by that value.
            Dim nv As New ListItem
            nv.Text = "女" : nv.Value = "1" : ddlSex.Items.Add(nv)
            Dim nn As New ListItem
            nn.Text = "男" : nn.Value = "2" : ddlSex.Items.Add(nn)
            lblts.Text = ""
            If Request("action") = "edit" Then

                student = New StudentInfo(Request("snum"))
                txtStudyNum.ReadOnly = True
                txtStudyNum.Text = student.studentNum
                txtName.Text = student.name
                txtAddress.Text = student.address
                txtBirth.Text = CStr(student.birthday)
                txtContact.Text = student.contact
                txtDorm.Text = student.dorm
                txtFamilyAddress.Text = student.familyads
                txtFamilyDetail.Text = student.familyinfo
                ' The specialty handler called below rebinds ddlGrade, so the grade selected
                ' afterwards by gradeid is the selection that holds.
                ddlGrade.SelectedIndex = ddlGrade.Items.IndexOf(ddlGrade.Items.FindByText(student.gradename))
                ddlNation.SelectedValue = CStr(student.nationid)
                ddlSex.SelectedValue = CStr(student.sex)
                ddlSpecialty.SelectedValue = CStr(student.specialid)
                ' The handlers are called directly to rebuild the dependent lists in order,
                ' specialty then grade then class; each SelectedValue is set only after its list
                ' has been rebound, otherwise it would point into the old list.
                ddlSpecialty_SelectedIndexChanged(ddlSpecialty, EventArgs.Empty)
                ddlGrade.SelectedValue = CStr(student.gradeid)
                ddlGrade_SelectedIndexChanged(ddlGrade, EventArgs.Empty)
                ddlclass.SelectedValue = CStr(student.classid)

            End If
        End If

    End Sub

    Protected Sub btnSave_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnSave.Click
        ' An empty class list gives an empty SelectedValue; this is checked first because classid
        ' is converted to an integer below.
        If (ddlclass.SelectedValue.Trim = "") Then
            lblts.Text = "请选择班级"
            Return
        End If
        ' state=edit means update: the record is reloaded by the snum query value, overwritten
        ' from the form fields and saved in place, while the study number box stays read-only.
        If Request("state") = "edit" Then
            student = New StudentInfo(Request("snum"))
            student.studentNum = txtStudyNum.Text.Trim()
            student.name = txtName.Text.Trim()
            student.address = txtAddress.Text.Trim()
            student.birthday = CDate(txtBirth.Text.Trim())
            student.contact = txtContact.Text.Trim()
            student.dorm = txtDorm.Text.Trim()
            student.familyads = txtFamilyAddress.Text.Trim()
            student.familyinfo = txtFamilyDetail.Text.Trim()
            ' Only the grade name text and the class id are assigned here; gradeid and specialid
            ' are not set on save.
            student.gradename = ddlGrade.SelectedItem.Text.Trim()
            student.nationid = CInt(ddlNation.SelectedValue.Trim())
            student.sex = CInt(ddlSex.SelectedValue.Trim())
            student.classid = CInt(ddlclass.SelectedValue.Trim())
            Try
                student.UpdateStudentInfo()
                Alert("更新成功！")
            Catch ex As Exception
                Alert(ex.Message.Trim())
            End Try
            Return
        End If

        ' Adding checks the study number first, so a duplicate is reported on the label instead of
        ' reaching saveStudentInfo.
        If StudentInfo.checkExistStudent(txtStudyNum.Text.Trim()) Then
            lblts.Text = "该学号已经存在！"
            Return
        End If
        student = New StudentInfo()
        student.studentNum = txtStudyNum.Text.Trim()
        student.name = txtName.Text.Trim()
        student.address = txtAddress.Text.Trim()
        student.birthday = CDate(txtBirth.Text.Trim())
        student.contact = txtContact.Text.Trim()
        student.dorm = txtDorm.Text.Trim()
        student.familyads = txtFamilyAddress.Text.Trim()
        student.familyinfo = txtFamilyDetail.Text.Trim()
        student.gradename = ddlGrade.SelectedItem.Text.Trim()
        student.nationid = CInt(ddlNation.SelectedValue.Trim())
        student.sex = CInt(ddlSex.SelectedValue.Trim())
        student.classid = CInt(ddlclass.SelectedValue.Trim())
        Try
            student.saveStudentInfo()
            ' On success the user moves to the student list; on failure the page stays with the
            ' entered values and shows the error.
            Response.Redirect("studentview.aspx")
        Catch ex As Exception
            Alert(ex.Message.Trim())
        End Try


    End Sub


    ''' <summary>
    ''' Rebuilds the grade and class lists for the chosen specialty; after DataBind the first grade
    ''' is selected, so classes load for that first grade. The session pins applied in Page_Load are
    ''' not reapplied here.
    ''' </summary>
    Protected Sub ddlSpecialty_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ddlSpecialty.SelectedIndexChanged
        ddlGrade.Items.Clear()
        ddlclass.Items.Clear()
        If (ddlSpecialty.SelectedIndex <> -1) Then
            ddlGrade.DataSource = gradeInfo.getGrades(ddlSpecialty.SelectedValue)
            ddlGrade.DataTextField = "gradename"
            ddlGrade.DataValueField = "gradeid"
            ddlGrade.DataBind()
            If (ddlGrade.SelectedIndex <> -1) Then
                ddlclass.DataSource = ClassInfo.getClasses(ddlSpecialty.SelectedValue, ddlGrade.SelectedValue)
                ddlclass.DataTextField = "classname"
                ddlclass.DataValueField = "classid"
                ddlclass.DataBind()
            End If
        End If

    End Sub

    ''' <summary>
    ''' This handler has no Handles clause; Page_Load calls it directly after selecting the
    ''' student's grade, and it reloads the classes for the current specialty and grade pair.
    ''' </summary>
    Protected Sub ddlGrade_SelectedIndexChanged(sender As Object, e As EventArgs)
        ddlclass.Items.Clear()
        If (ddlGrade.SelectedIndex <> -1) Then
            ddlclass.DataSource = ClassInfo.getClasses(ddlSpecialty.SelectedValue, ddlGrade.SelectedValue)
            ddlclass.DataTextField = "classname"
            ddlclass.DataValueField = "classid"
            ddlclass.DataBind()
        End If
    End Sub

    Protected Sub btnEdit_Click(sender As Object, e As EventArgs) Handles btnEdit.Click
        ' Reopens this page with both state=edit and action=edit, so Page_Load enables the form
        ' and loads the student, and a save then goes through the update branch.
        Response.Redirect("studentadd.aspx?state=edit&action=edit&snum=" + Request("snum"))
    End Sub
End Class
