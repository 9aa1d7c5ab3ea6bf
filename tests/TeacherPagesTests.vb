''' <summary>A class teacher's pages, through the running site.</summary>
<Collection("site")>
Public Class TeacherPagesTests
    ''' <summary>
    ''' Client id of the status label that most checks read; the prefix is how ASP.NET names
    ''' controls placed in the master page's content placeholder.
    ''' </summary>
    Private Const Lbl As String = "ctl00_ContentPlaceHolder1_lblts"

    <Fact>
    Public Sub CourseIsScheduledOnceAndListedForTheClass()
        ' Each test passes a different name to NewTeacher, so the teacher, class and rows it
        ' creates differ from those of the other tests sharing the site collection.
        Dim t As Browser = NewTeacher("排课")
        Schedule(t, "数学排课")
        Assert.Equal("该课程安排成功", t.TextOf(Lbl))
        ' The teacher's class list is locked in the browser too.
        Assert.Matches("<select(?=[^>]*ddlclass"")[^>]*disabled=""disabled""", t.Html)
        ' Scheduling the same course a second time shows a different message instead of the
        ' success text.
        Schedule(t, "数学排课")
        Assert.Equal("该课程已经安排", t.TextOf(Lbl))

        t.Get("classcourseview.aspx")
        ' Exactly one row after two scheduling attempts shows that the second attempt added
        ' nothing.
        Assert.Single(Regex.Matches(t.Html, ">数学排课<"))
        t.ClickInRow(">数学排课<", "删除")
        Assert.DoesNotContain(">数学排课<", t.Html)
    End Sub

    <Fact>
    Public Sub StudentsAreAddedViewedEditedAndDeleted()
        ' An administrator saves a specialty before any student is added.
        Save(LogOn("admin", "123456"), "specialmanager.aspx", "txtSpecial", "先有专业")
        Dim t As Browser = NewTeacher("学生")
        AddStudent(t, "S1002", "李四")
        AddStudent(t, "S1001", "张三")
        Assert.EndsWith("/studentview.aspx", t.Url.AbsolutePath)
        Assert.Contains(">张三<", t.Html)
        Assert.Contains("SignIn.aspx?snum=S1001&amp;action=view", t.Html)
        ' Reusing S1001 must be refused with the duplicate-number message, leaving the first
        ' record as it is.
        AddStudent(t, "S1001", "重复")
        Assert.Equal("该学号已经存在！", t.TextOf(Lbl))

        t.Get("studentadd.aspx?action=edit&snum=S1001")
        Assert.Equal("张三", t.ValueOf("ctl00_ContentPlaceHolder1_txtName"))
        ' The edit form opens with Save disabled, and pressing Edit reloads it with state=edit in
        ' the query.
        Assert.Matches("<input[^>]*btnSave[^>]*disabled", t.Html)
        t.Post(New Dictionary(Of String, String), P & "btnEdit")
        Assert.Contains("state=edit", t.Url.Query)
        ' Another edit form opened meanwhile does not change which student this one saves.
        LogOn("t学生", "123456").Get("studentadd.aspx?state=edit&action=edit&snum=S1002")
        ' Checks at 47 and 48 confirm that S1001 was renamed and S1002 still has its old name,
        ' although another browser opened S1002's form after this one.
        t.Post(Browser.Form(P & "txtName", "张三丰"), P & "btnSave")
        Assert.Contains("alert('更新成功！')", t.Html)
        ' A class cookie set by the browser does not open the other classes.
        t.Cookies.Add(New Net.Cookie("class", "0", "/", SiteFixture.Root.Host))
        t.Get("studentview.aspx")
        Assert.Contains(">张三丰<", t.Html)
        Assert.Contains(">李四<", t.Html)
        ' With a class cookie of "0", the teacher's student list still shows no specialty filter.
        Assert.DoesNotContain("ddlspecial", t.Html)

        ' The administrator's edit form shows the student's own class, and the grade is kept by name.
        Dim admin As Browser = LogOn("admin", "123456")
        admin.Get("studentadd.aspx?action=edit&snum=S1001")
        Assert.Matches("<option selected=""selected""[^>]*>班级学生</option>", admin.Html)
        ' StrConn is shared state, so the test points it at the test database only while building
        ' StudentInfo and restores it in Finally, even if the assertion fails.
        Dim saved As String = ClsPublic.StrConn
        ClsPublic.StrConn = SiteFixture.ConnectionString
        Try
            Assert.Equal("24", New StudentInfo("S1001").gradename)
        Finally
            ClsPublic.StrConn = saved
        End Try
        t.ClickInRow(">张三丰<", "删除")
        Assert.DoesNotContain("S1001", t.Html)
    End Sub

    <Fact>
    Public Sub GradesAreEnteredUpdatedAndAveraged()
        Dim t As Browser = NewTeacher("成绩")
        Schedule(t, "数学成绩")
        Schedule(t, "英语成绩")
        AddStudent(t, "G1001", "甲")
        AddStudent(t, "G1002", "乙")
        ' The two values go to the two courses scheduled above, in the same pairs the averages at
        ' 92 and 93 rely on.
        EnterGrades(t, "G1001", "85", "70")
        Assert.Equal("保存成功", t.TextOf(Lbl))
        ' An empty box is marked and nothing is saved.
        EnterGrades(t, "G1001", "", "10")
        ' The rfvGrade validator's span must be rendered without a hidden style and show its
        ' asterisk.
        Assert.Matches("rfvGrade[^""]*""(?![^>]*hidden)[^>]*>\*<", t.Html)
        EnterGrades(t, "G1002", "60", "90")
        t.Get("gradeadd.aspx?snum=G1001")
        Assert.Contains("value=""85""", t.Html)
        Assert.Contains("value=""70""", t.Html)
        ' Saving G1001 again with 95 must replace the 85 rather than add a row.
        EnterGrades(t, "G1001", "95", "70")

        t.Get("gradeview.aspx")
        t.Post(Browser.Form(P & "ddlstudynum", "G1001", P & "txtStart", "2025"), P & "btnSearch")
        Assert.Contains(">95<", t.Html)
        Assert.DoesNotContain(">85<", t.Html)
        ' Two G1001 rows, one per course, show that the update at 82 did not add a third row.
        Assert.Equal(2, Regex.Matches(t.Html, ">G1001<").Count)

        t.Get("gradesView.aspx")
        ' (95 + 70) / 2 and (60 + 90) / 2, whole numbers as the database averages them.
        Assert.Matches(">G1001</td><td>甲</td><td>82</td>", t.Html)
        Assert.Matches(">G1002</td><td>乙</td><td>75</td>", t.Html)
    End Sub

    <Fact>
    Public Sub GradeViewNeedsAStudent()
        Dim t As Browser = NewTeacher("无生")
        t.Get("gradeview.aspx")
        ' Searching with only a start year and no student chosen must give the prompt.
        t.Post(Browser.Form(P & "txtStart", "2025"), P & "btnSearch")
        Assert.Equal("请选择需要查询的学生", t.TextOf(Lbl))
    End Sub

    <Fact>
    Public Sub AttendanceIsSavedThenUpdatedAndShownReadOnly()
        Dim t As Browser = NewTeacher("考勤")
        AddStudent(t, "K1001", "丙")
        t.Get("SignIn.aspx")
        t.Post(Browser.Form(P & "txtStart", "2025"), P & "btnNext")
        ' Going to the next step without a student uses Label1, not the usual status label.
        Assert.Equal("请先选择学生信息", t.TextOf("ctl00_ContentPlaceHolder1_Label1"))

        SaveMark(t, "2")
        Assert.Equal("保存成功", t.TextOf(Lbl))
        SaveMark(t, "3")
        t.Get("SignIn.aspx?snum=K1001&action=view")
        t.Post(Browser.Form(P & "txtStart", "2025"), P & "btnNext")
        ' In view mode the OK button is not rendered, so the stored mark of 3 is only shown.
        Assert.DoesNotContain("btnOk", t.Html)
        Assert.Contains("value=""3""", t.Html)
        ' The second save updated the 80 rows of the first instead of adding 80 more.
        Assert.Matches(">80</td><td>上课自习</td><td>第20周<", t.Html)
    End Sub

    Private Sub SaveMark(ByVal t As Browser, ByVal mark As String)
        t.Get("SignIn.aspx?snum=K1001")
        t.Post(Browser.Form(P & "txtStart", "2025"), P & "btnNext")
        ' Takes the name attribute of the first txtmark box, so each save changes just that one
        ' mark; the posted name is empty if no box is found.
        Dim firstBox As String = Regex.Match(t.Html, "name=""([^""]*txtmark)""").Groups(1).Value
        t.Post(Browser.Form(firstBox, mark), P & "btnOk")
    End Sub

    <Fact>
    Public Sub LeaveIsSavedListedAndDeleted()
        Dim t As Browser = NewTeacher("请假")
        AddStudent(t, "L1001", "丁")
        t.Get("leaveSchool.aspx?snum=L1001")
        ' Dates are posted as yyyy-MM-dd text.
        t.Post(Browser.Form(P & "txtstarttime", "2026-03-01", P & "txtendtime", "2026-03-02", P & "txtreason", "病假"), P & "btnOk")
        Assert.Equal("保存成功", t.TextOf(Lbl))
        t.Get("leaveschoolmanager.aspx")
        Assert.Contains(">病假<", t.Html)
        Assert.Contains(">丁<", t.Html)
        ' Deleting through the row's link must remove the reason from the manager list.
        t.ClickInRow(">病假<", "删除")
        Assert.DoesNotContain(">病假<", t.Html)
    End Sub
End Class
