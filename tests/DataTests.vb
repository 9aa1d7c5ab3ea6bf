''' <summary>The data calls that no page makes, through the 001_part classes as the site calls them.</summary>
<Collection("db")>
Public Class DataTests
    ''' <summary>
    ''' Every course and record written here uses this year and the term below. Tests pass a
    ''' different year or term to show that rows are filtered by them.
    ''' </summary>
    Private Const Year As String = "2025-2026"
    Private Const Term As String = "上学期"

    ''' <summary>
    ''' Each test uses its own student numbers and class id, so the rows it counts are its own even
    ''' though all tests share one database.
    ''' </summary>
    Private Shared Sub AddStudent(ByVal num As String, ByVal classid As Integer)
        Dim s As New StudentInfo()
        s.studentNum = num
        s.name = "学生" & num
        s.classid = classid
        s.birthday = New Date(2005, 1, 2)
        s.saveStudentInfo()
    End Sub

    ''' <summary>Schedules a new course for the class and returns the class course id.</summary>
    Private Shared Function Schedule(ByVal courseName As String, ByVal classid As Integer) As Integer
        Dim course As New CourseInfo()
        course.course = courseName
        ' The course is saved and then found again by name to get its id. Each test uses a
        ' different course name, so the lookup finds the row just saved.
        course.saveCourse()
        Dim cc As New courseclass()
        cc.courseid = CourseIdOf(courseName)
        cc.classid = classid
        cc.termyear = Year
        cc.termdate = Term
        cc.teacher = "老师"
        cc.saveCourseClass()
        ' The class's course list is filtered in memory by course id, and the first match gives
        ' the class course id that grades refer to.
        Return CInt(courseclass.getCourseClasses(CStr(classid)).Tables(0).Select("courseid=" & cc.courseid)(0)("id"))
    End Function

    Private Shared Function CourseIdOf(ByVal courseName As String) As Integer
        ' The filter runs on the DataSet in memory. A name that is not found leaves no rows, so
        ' indexing (0) throws.
        Return CInt(CourseInfo.getCourses().Tables(0).Select("course='" & courseName & "'")(0)("id"))
    End Function

    Private Shared Sub Grade(ByVal num As String, ByVal classCourseId As Integer, ByVal mark As Integer)
        Dim g As New StudentGrades()
        g.studynum = num
        g.classcourseid = classCourseId
        g.grade = mark
        g.saveGrade()
    End Sub

    Private Shared Sub Record(ByVal num As String, ByVal stype As Integer, ByVal mark As Integer)
        Dim info As New CommonInfo()
        info.studynum = num
        info.stype = stype
        info.summark = mark
        info.content = "记录"
        ' The year goes into termdate and the term into term. The CommonInfo constructor and
        ' getCommonInfosSum are then queried with these values in that order.
        info.termdate = Year
        info.term = Term
        info.saveCommonInfo()
    End Sub

    <Fact>
    Public Sub CommonInfoIsSavedUpdatedListedAndDeleted()
        AddStudent("3201", 320)
        Record("3201", 3, 4)
        ' This loads the record by student, type, year and term. An id of 0 means nothing was
        ' found, which the last assertion relies on after the delete.
        Dim saved As New CommonInfo("3201", "3", Year, Term)
        Assert.NotEqual(0, saved.id)
        Assert.Equal("记录", saved.content)
        ' Given a type, the sum covers only that type's marks: 4, then 6 after the update, then
        ' "0" once the record is gone.
        Assert.Equal("4", CommonInfo.getCommonInfosSum("3201", Year, Term, "3"))
        Assert.Single(CommonInfo.getCommonInfos("3201", Year, Term, "3").Tables(0).Rows)
        ' The same student, type and term in another year lists nothing.
        Assert.Empty(CommonInfo.getCommonInfos("3201", "2024-2025", Term, "3").Tables(0).Rows)

        saved.summark = 6
        saved.content = "改过"
        saved.UpdateCommonInfo()
        Dim listed As DataRow = CommonInfo.getCommonInfo().Tables(0).Select("id=" & saved.id)(0)
        Assert.Equal("改过", listed("content").ToString())
        Assert.Equal("6", CommonInfo.getCommonInfosSum("3201", Year, Term, "3"))

        CommonInfo.DeleteCommonInfo(CStr(saved.id))
        Assert.Empty(CommonInfo.getCommonInfo().Tables(0).Select("id=" & saved.id))
        Assert.Equal("0", CommonInfo.getCommonInfosSum("3201", Year, Term, "3"))
        Assert.Equal(0, New CommonInfo("3201", "3", Year, Term).id)
    End Sub

    <Fact>
    Public Sub OverallScoreFollowsItsRule()
        AddStudent("3202", 321)
        Grade("3202", Schedule("评分课", 321), 80)
        ' With one grade of 80 and no records, the result is 75×20% + 80×55% + 75×10% + 75×15% =
        ' 15 + 44 + 7.5 + 11.25 = 77.75. The base of 75 and the weights match the report tests in
        ' EvaluationTests.
        Assert.Equal("77.75", CommonInfo.getCommonInfosSum("3202", Year, Term))
        Record("3202", 1, 5)
        Record("3202", 12, 2)
        ' The type 1 mark raises the first part to (75+5)×20% = 16, which adds 1, and the type 12
        ' mark adds its raw 2, giving 80.75. In the other year no grade counts, which leaves 15 +
        ' 7.5 + 11.25 = 33.75.
        Assert.Equal("80.75", CommonInfo.getCommonInfosSum("3202", Year, Term))
        ' Records of another term do not count, and an unknown student scores 0.
        Assert.Equal("33.75", CommonInfo.getCommonInfosSum("3202", "2024-2025", Term))
        Assert.Equal("0", CommonInfo.getCommonInfosSum("nobody", Year, Term))
    End Sub

    <Fact>
    Public Sub AverageOfWholeGradesIsWholeAndFailuresCountUngradedCourses()
        AddStudent("3203", 322)
        Grade("3203", Schedule("均分一", 322), 60)
        Grade("3203", Schedule("均分二", 322), 59)
        Schedule("均分三", 322)
        ' The ungraded course counts as 0: (60 + 59 + 0) / 3, cut to a whole number.
        Assert.Equal("39", StudentGrades.getAvgGrade("3203", Term, Year))
        ' 59 and the ungraded course fail; 60 passes.
        Assert.Equal("2", StudentGrades.getNoPassNum("3203", Term, Year))
        ' For the other term, both values are "0" because no course is scheduled there for this
        ' class.
        Assert.Equal("0", StudentGrades.getAvgGrade("3203", "下学期", Year))
        Assert.Equal("0", StudentGrades.getNoPassNum("3203", "下学期", Year))
    End Sub

    <Fact>
    Public Sub GradesAreFoundByNumberCourseAndTopGrade()
        AddStudent("7701", 323)
        AddStudent("7712", 323)
        Dim math As Integer = Schedule("查询数学", 323)
        Dim art As Integer = Schedule("查询美术", 323)
        Grade("7701", math, 90)
        Grade("7701", art, 70)
        Grade("7712", math, 65)

        Dim all As DataTable = StudentGrades.getGrades().Tables(0)
        ' 7701's average is (90 + 70) / 2 = 80.
        Assert.Equal("80", all.Select("studynum='7701'")(0)("avggrade").ToString())
        ' The number filter matches part of the student number: "701" finds only 7701, with its
        ' two grades.
        Dim byNumber As DataTable = StudentGrades.getGrades("701").Tables(0)
        Assert.Equal(2, byNumber.Rows.Count)
        ' "77" matches both students, and the course filter keeps their two mathematics grades.
        Dim byCourse As DataTable = StudentGrades.getGrades("77", CStr(CourseIdOf("查询数学"))).Tables(0)
        Assert.Equal(2, byCourse.Rows.Count)
        ' The third argument acts as an upper bound that includes its own value: 70 (7701, art)
        ' and 65 (7712, math) are kept, and 90 is dropped.
        Dim byTop As DataTable = StudentGrades.getGrades("77", "", "70").Tables(0)
        Assert.Equal(2, byTop.Rows.Count)
        Assert.True(byTop.Select("grade > 70").Length = 0)
    End Sub

    <Fact>
    Public Sub LeavesAreListedByStudentAndDeleted()
        AddStudent("3205", 324)
        Dim leave As New LeavesSchoolInfo()
        leave.studynum = "3205"
        leave.starttime = New Date(2026, 3, 1)
        leave.endtime = New Date(2026, 3, 3)
        leave.reason = "病假"
        Dim culture As Globalization.CultureInfo = Threading.Thread.CurrentThread.CurrentCulture
        ' The leave is saved under the de-DE culture. Reading the date back as "2026-03-01" shows
        ' the stored date does not follow the thread culture. The Finally block restores the
        ' culture for later tests.
        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("de-DE")
        Try
            leave.saveLeave()
        Finally
            Threading.Thread.CurrentThread.CurrentCulture = culture
        End Try
        Dim rows As DataTable = LeavesSchoolInfo.getLeaves("3205").Tables(0)
        Assert.Equal(1, rows.Rows.Count)
        Assert.Equal("2026-03-01", rows.Rows(0)("starttime").ToString())
        Assert.Equal("病假", rows.Rows(0)("reason").ToString())
        ' The name comes from the student saved by AddStudent, so the leave list carries the
        ' student's name along with the leave.
        Assert.Equal("学生3205", rows.Rows(0)("name").ToString())
        LeavesSchoolInfo.DeleteLeave(rows.Rows(0)("id").ToString())
        Assert.Equal(0, LeavesSchoolInfo.getLeaves("3205").Tables(0).Rows.Count)
    End Sub

    <Fact>
    Public Sub ScholarshipAndNoScholarshipListsShareTheClass()
        ' Class 327 holds only these five students, so both counts are exact.
        For Each num As String In {"3271", "3272", "3273", "3274", "3275"}
            AddStudent(num, 327)
        Next
        ' 70% of 5 rounds to 4, and the one other student goes without.
        Assert.Equal(4, ClsPublic.getBurses(Year, Term, "327").Tables(0).Rows.Count)
        Assert.Equal(1, ClsPublic.getNoBurses(Year, Term, "327").Tables(0).Rows.Count)
    End Sub

    <Fact>
    Public Sub LoginGivesItsConnectionBack()
        Dim saved As String = ClsPublic.StrConn
        ' With a pool of one connection and a three-second timeout, the second login can open a
        ' connection only if the first login has given its connection back. The Finally block
        ' restores the shared connection string.
        ClsPublic.StrConn = saved & ";Max Pool Size=1;Connect Timeout=3"
        Try
            Dim user As New UserInfo()
            ' Login returns 1 for a correct password and 4 for a wrong one.
            Assert.Equal(1, user.login("admin", "123456"))
            Assert.Equal(4, user.login("admin", "wrong"))
        Finally
            ClsPublic.StrConn = saved
        End Try
    End Sub

    <Fact>
    Public Sub WholeListsHoldWhatWasEntered()
        AddStudent("3206", 325)
        Dim classCourse As Integer = Schedule("全部课程", 325)
        Assert.Single(StudentInfo.getStudentInfos().Tables(0).Select("studynum='3206'"))
        ' The class course listing carries the course name next to its id, so the whole list can
        ' be filtered on both.
        Assert.Single(courseclass.getCourseClasses().Tables(0).Select("id=" & classCourse & " and course='全部课程'"))
        Assert.Single(ClsPublic.getCourse().Tables(0).Select("course='全部课程'"))
    End Sub
End Class
