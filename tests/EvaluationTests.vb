''' <summary>The evaluation hub, its details, the five reports and the class tables.</summary>
<Collection("site")>
Public Class EvaluationTests
    Implements IClassFixture(Of EvaluationTests.ClassData)

    ''' <summary>
    ''' A class of four students with one graded course in 2025, 第一学期. Student E1 has one record
    ''' of each type 1-20 whose mark is its type number, and an attendance mark of 2.
    ''' </summary>
    Public Class ClassData
        ''' <summary>
        ''' Every test in the class drives this one logged-in browser. Because the chosen student
        ''' lives in its session, each test opens the hub again before reading a report.
        ''' </summary>
        Public ReadOnly Teacher As Browser

        Public Sub New()
            Teacher = NewTeacher("评测")
            Schedule(Teacher, "数学评测")
            ' The four students have grades 80, 90, 70 and 60. The name "丁&戊" checks that list
            ' pages HTML-encode the ampersand.
            For Each s As String() In {New String() {"E1", "甲", "80"}, New String() {"E2", "乙", "90"}, New String() {"E3", "丙", "70"}, New String() {"E4", "丁&戊", "60"}}
                AddStudent(Teacher, s(0), s(1))
                EnterGrades(Teacher, s(0), s(2))
            Next
            For stype As Integer = 1 To 20
                ' Each record's mark equals its type, so a report's sum equals the sum of its type
                ' numbers; types 1 to 7, for example, add 28.
                AddRecord("E1", stype, stype)
            Next
            ' E2's two records hold markup text and a mark of 0, so they leave E2's scores
            ' unchanged.
            AddRecord("E2", 1, 0, "<i>好</i>")
            AddRecord("E2", 9, 0, "<i>好</i>")
            Teacher.Get("SignIn.aspx?snum=E1")
            Teacher.Post(Browser.Form(P & "txtStart", "2025"), P & "btnNext")
            ' The full name of the mark box is read from the page, and that box gets the
            ' attendance mark of 2.
            Teacher.Post(Browser.Form(Regex.Match(Teacher.Html, "name=""([^""]*txtmark)""").Groups(1).Value, "2"), P & "btnOk")
        End Sub
    End Class

    Private ReadOnly t As Browser

    Public Sub New(ByVal data As ClassData)
        t = data.Teacher
    End Sub

    ''' <summary>Chooses the student, year and term on CommonPage.aspx and presses a button.</summary>
    Private Sub Open(ByVal button As String, Optional ByVal num As String = "E1")
        t.Get("CommonPage.aspx")
        ' The student, year and term chosen here stay in the session, and the report pages fetched
        ' afterwards show that choice.
        t.Post(Browser.Form(P & "ddlstudynum", num, P & "txtStart", "2025", P & "ddlTerm", "第一学期"), P & button)
    End Sub

    Private Function Report(ByVal page As String, ByVal label As String) As String
        Open("btnDetail")
        t.Get(page)
        Return t.TextOf(label)
    End Function

    ''' <summary>A figure of statistics.aspx: the cell in column (2 number, 3-7 the five parts, 9 total) of the student's row.</summary>
    Private Function Ranking(ByVal num As String, ByVal column As Integer) As String
        Open("btnStatistic")
        t.Get("statistics.aspx")
        For Each row As Match In Regex.Matches(t.Html, "<tr\b.*?</tr>", RegexOptions.Singleline)
            Dim cells As MatchCollection = Regex.Matches(row.Value, "<td\b.*?</td>", RegexOptions.Singleline)
            ' Cell indexes start at 0, and the student number is in cell 2. The count check skips
            ' rows that have no cells up to the requested column.
            If cells.Count > column AndAlso Regex.Replace(cells(2).Value, "<[^>]+>|\s", "") = num Then
                Return Regex.Replace(cells(column).Value, "<[^>]+>|\s", "")
            End If
        Next
        ' Nothing is returned when no row holds the student.
        Return Nothing
    End Function

    <Fact>
    Public Sub HubOpensTheReportsInNewWindows()
        Open("btnDetail")
        Assert.Contains("window.open('InfoDetails.aspx','_blank')", t.Html)
        Open("btnStatistic")
        Assert.Contains("window.open('statistics.aspx','_blank')", t.Html)
        Open("btnBurse")
        Assert.Contains("window.open('burse.aspx','_blank')", t.Html)
        Open("btnNoBurse")
        Assert.Contains("window.open('noburse.aspx','_blank')", t.Html)
    End Sub

    <Fact>
    Public Sub DetailsShowTheChosenPartAndPrintIt()
        Open("btnDetail")
        t.Get("InfoDetails.aspx")
        Assert.Contains("src=""politics.aspx""", t.Html)
        ' ddlType posts back on change, so it is sent as the target, and the page answers with the
        ' new frame source.
        t.Post(Browser.Form(P & "ddlType", "身心素质"), target:=P & "ddlType")
        Assert.Contains("src=""health.aspx""", t.Html)
        t.Post(Browser.Form(P & "ddlType", "附加部分"), P & "btnPrint")
        Assert.Contains("window.open('continuation.aspx?print=1','_blank')", t.Html)
    End Sub

    <Fact>
    Public Sub PoliticalReportMatchesTheRanking()
        ' 75 + (1 + 2 + ... + 7) = 103, and 20% of it.
        Assert.Equal("103", Report("politics.aspx", "Label1"))
        Assert.Contains("记录1", t.Html)
        ' 20% of 103 is 20.6, and the ranking's political column holds the same figure.
        Assert.Equal("20.6", t.TextOf("lbl7"))
        Assert.Equal("20.6", Ranking("E1", 3))
        ' Record text shows as text.
        Open("btnDetail", "E2")
        t.Get("politics.aspx")
        Assert.Contains("&lt;i&gt;好&lt;/i&gt;", t.Html)
    End Sub

    <Fact>
    Public Sub ReportsShowOnlyTheStudentChosenInTheirOwnSession()
        ' A second browser logged in as the same teacher has its own cookies. The reports
        ' therefore show E1 only in the session that chose E1.
        Dim other As Browser = LogOn("t评测", "123456")
        Open("btnDetail")
        For Each page As String In {"politics.aspx", "ability.aspx", "continuation.aspx", "education.aspx"}
            t.Get(page)
            other.Get(page)
            Assert.Contains("学号 E1", t.Html)
            Assert.DoesNotContain("学号 E1", other.Html)
        Next
    End Sub

    <Fact>
    Public Sub EducationReportMatchesTheRanking()
        ' average grade 80 + types 15, 16, 17 = 128, and 55% of it.
        Assert.Equal("80", Report("education.aspx", "Label1"))
        Assert.Equal("0", t.TextOf("Label2"))
        Assert.Equal("128", t.TextOf("Label5"))
        ' 55% of 128 is 70.4.
        Assert.Equal("70.4", t.TextOf("Label6"))
        Assert.Equal("70.4", Ranking("E1", 4))
    End Sub

    <Fact>
    Public Sub HealthReportMatchesTheRanking()
        ' 75 + types 8, 18, 19 = 120, and 10% of it.
        Assert.Equal("19", Report("health.aspx", "Label5"))
        Assert.Equal("120", t.TextOf("Label8"))
        ' 10% of 120 is 12.
        Assert.Equal("12", t.TextOf("Label9"))
        ' The morning mark of week 1 entered on SignIn.aspx.
        Assert.Matches("第1周</td>\s*<td[^>]*>\s*2</td>", t.Html)
        Assert.Equal("12", Ranking("E1", 5))
    End Sub

    <Fact>
    Public Sub AbilityReportMatchesTheRanking()
        ' 75 + types 9, 10, 11 = 105, and 15% of it.
        Assert.Equal("105", Report("ability.aspx", "Label4"))
        ' 15% of 105 is 15.75.
        Assert.Equal("15.75", t.TextOf("Label5"))
        Assert.Equal("15.75", Ranking("E1", 6))
        ' Record text shows as text, encoded once.
        Open("btnDetail", "E2")
        t.Get("ability.aspx")
        Assert.Contains(">&lt;i&gt;好&lt;/i&gt;<", t.Html)
    End Sub

    <Fact>
    Public Sub AdditionalReportGivesTheOverallScore()
        ' types 12, 13, 14 and 20; the overall score is 20.6 + 70.4 + 12 + 15.75 + 59.
        Assert.Equal("59", Report("continuation.aspx", "Label1"))
        Assert.Equal("20", t.TextOf("Label2"))
        ' 20.6 + 70.4 = 91, + 12 = 103, + 15.75 = 118.75, + 59 = 177.75.
        Assert.Equal("177.75", t.TextOf("lblsum"))
        Assert.Equal("59", Ranking("E1", 7))
        Assert.Equal("177.75", Ranking("E1", 9))
    End Sub

    <Fact>
    Public Sub RankingListsTheClassHighestFirst()
        Open("btnStatistic")
        t.Get("statistics.aspx")
        Assert.Contains("人数：4", t.Html)
        Assert.Contains("班主任：姓名t评测", t.Html)
        ' The totals work out to E1 177.75, E2 83.25, E3 15 + 38.5 + 7.5 + 11.25 = 72.25 and E4 15
        ' + 33 + 7.5 + 11.25 = 66.75. Their numbers must therefore appear in that order.
        Dim order As Integer() = {t.Html.IndexOf(">E1<"), t.Html.IndexOf(">E2<"), t.Html.IndexOf(">E3<"), t.Html.IndexOf(">E4<")}
        ' Requiring order(0) > 0 also checks that E1 was found at all, since IndexOf returns -1
        ' when the text is missing.
        Assert.True(order(0) > 0 AndAlso order(0) < order(1) AndAlso order(1) < order(2) AndAlso order(2) < order(3))
        ' E2: 15 + 90 * 0.55 + 7.5 + 11.25
        Assert.Equal("83.25", Ranking("E2", 9))
    End Sub

    <Fact>
    Public Sub ScholarshipListsHoldTheTopSeventyAndBottomThirtyPercent()
        ' 70% of 4 is 2.8, so 3 students receive scholarships: E1 to E3 by total. E4 appears only
        ' on the other list.
        Open("btnBurse")
        t.Get("burse.aspx")
        Assert.Contains(">E1<", t.Html)
        Assert.Contains(">E2<", t.Html)
        Assert.Contains(">E3<", t.Html)
        Assert.DoesNotContain(">E4<", t.Html)

        Open("btnNoBurse")
        t.Get("noburse.aspx")
        ' The name is shown HTML-encoded, with & written as &amp;.
        Assert.Contains(">丁&amp;戊<", t.Html)
        Assert.DoesNotContain(">甲<", t.Html)
        Assert.Equal("4", t.TextOf("lblAll"))
        Assert.Equal("1", t.TextOf("lblNo"))
    End Sub
End Class
