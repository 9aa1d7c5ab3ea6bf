''' <summary>Steps through the site's own pages that several tests take.</summary>
Public Module SitePages
    Public Const P As String = "ctl00$ContentPlaceHolder1$"

    Public Function LogOn(ByVal name As String, ByVal password As String) As Browser
        Dim b As New Browser()
        b.Get("login.aspx")
        b.Post(Browser.Form("TxtName", name, "Txtpassword", password), "BtnOk")
        Return b
    End Function

    ''' <summary>Saves the form of a management page with one text field.</summary>
    Public Sub Save(ByVal b As Browser, ByVal page As String, ByVal field As String, ByVal value As String)
        b.Get(page)
        b.Post(Browser.Form(P & field, value), P & "btnSave")
    End Sub

    ''' <summary>Picks a value in a list that posts back on change.</summary>
    Public Sub Choose(ByVal b As Browser, ByVal list As String, ByVal text As String)
        b.Post(Browser.Form(P & list, OptionValue(b, text)), target:=P & list)
    End Sub

    Public Function OptionValue(ByVal b As Browser, ByVal text As String) As String
        Return Regex.Match(b.Html, "<option[^>]*value=""([^""]*)""[^>]*>" & text & "</option>").Groups(1).Value
    End Function

    ''' <summary>A specialty with one grade and one class, added through the admin pages.</summary>
    Public Sub AddClass(ByVal admin As Browser, ByVal specialty As String, ByVal grade As String, ByVal className As String)
        Save(admin, "specialmanager.aspx", "txtSpecial", specialty)
        admin.Get("grademanager.aspx")
        Choose(admin, "ddlspecial", specialty)
        admin.Post(Browser.Form(P & "txtgrade", grade), P & "btnSave")
        admin.Get("classmanager.aspx")
        Choose(admin, "ddlspecial", specialty)
        admin.Post(Browser.Form(P & "txtclass", className), P & "btnSave")
    End Sub

    ''' <summary>A user of that class, added through usermanager.aspx; its password is 123456.</summary>
    Public Sub AddUser(ByVal admin As Browser, ByVal specialty As String, ByVal userName As String, ByVal isAdmin As String)
        admin.Get("usermanager.aspx")
        Choose(admin, "ddlspecial", specialty)
        admin.Post(Browser.Form(P & "txtusername", userName, P & "txtrealname", "姓名" & userName, P & "ddlauthor", isAdmin), P & "btnSave")
    End Sub

    ''' <summary>A class teacher of a new class, logged in; the administrator made the class and the user.</summary>
    Public Function NewTeacher(ByVal tag As String) As Browser
        Dim admin As Browser = LogOn("admin", "123456")
        AddClass(admin, "专业" & tag, "24", "班级" & tag)
        AddUser(admin, "专业" & tag, "t" & tag, "否")
        Save(admin, "nationmanager.aspx", "txtNation", "民族" & tag)
        Save(admin, "courseview.aspx", "txtCourse", "数学" & tag)
        Save(admin, "courseview.aspx", "txtCourse", "英语" & tag)
        Return LogOn("t" & tag, "123456")
    End Function

    ''' <summary>Schedules a course for the teacher's class in 2025, 第一学期, through CourseSet.aspx.</summary>
    Public Sub Schedule(ByVal teacher As Browser, ByVal course As String)
        teacher.Get("CourseSet.aspx")
        teacher.Post(Browser.Form(P & "ddlcourse", OptionValue(teacher, course), P & "txtStart", "2025",
            P & "txtTeacher", "张老师", P & "txtTelPhone", "123"), P & "btnSave")
    End Sub

    Public Sub AddStudent(ByVal teacher As Browser, ByVal num As String, ByVal name As String)
        teacher.Get("studentadd.aspx?action=add")
        teacher.Post(Browser.Form(P & "txtStudyNum", num, P & "txtName", name, P & "txtBirth", "2005-03-04",
            P & "txtAddress", "地址", P & "txtDorm", "101", P & "txtContact", "139", P & "txtFamilyAddress", "家",
            P & "txtFamilyDetail", "父母"), P & "btnSave")
    End Sub

    ''' <summary>Enters the grades on gradeadd.aspx, one per scheduled course in grid order.</summary>
    Public Sub EnterGrades(ByVal teacher As Browser, ByVal num As String, ByVal ParamArray grades() As String)
        teacher.Get("gradeadd.aspx?snum=" & num)
        Dim boxes As MatchCollection = Regex.Matches(teacher.Html, "name=""([^""]*txtGrade)""")
        Dim form As New Dictionary(Of String, String)
        For i As Integer = 0 To grades.Length - 1
            form(boxes(i).Groups(1).Value) = grades(i)
        Next
        teacher.Post(form, P & "btnsave")
    End Sub

    ''' <summary>
    ''' Saves an evaluation record through CommonInfo, as no page writes them, into the database of the
    ''' site that the tests started (school year 2025, 第一学期).
    ''' </summary>
    Public Sub AddRecord(ByVal num As String, ByVal stype As Integer, ByVal mark As Integer, Optional ByVal content As String = Nothing)
        Dim saved As String = ClsPublic.StrConn
        ClsPublic.StrConn = SiteFixture.ConnectionString
        Try
            Dim info As New CommonInfo()
            info.studynum = num
            info.stype = stype
            info.summark = mark
            info.content = If(content, "记录" & stype)
            info.termdate = "2025"
            info.term = "第一学期"
            info.saveCommonInfo()
        Finally
            ClsPublic.StrConn = saved
        End Try
    End Sub
End Module
