''' <summary>Login, logout, menus and the administrator's pages, through the running site.</summary>
<Collection("site")>
Public Class AdminPagesTests
    ''' <summary>
    ''' Logs in as admin and checks both that the site lands on index.aspx and that the password
    ''' text appears nowhere in the cookies the browser holds for the site root.
    ''' </summary>
    <Fact>
    Public Sub LoginOpensIndexAndSendsNoPasswordBack()
        Dim b As Browser = LogOn("admin", "123456")
        Assert.EndsWith("/index.aspx", b.Url.AbsolutePath)
        Assert.DoesNotContain("123456", b.Cookies.GetCookieHeader(SiteFixture.Root))
    End Sub

    <Fact>
    Public Sub LoginRefusesEmptyAndWrongInput()
        ' An empty password and a wrong one are refused with different messages in the Lblts
        ' label, both tried with the same account name.
        Dim b As Browser = LogOn("admin", "")
        Assert.Equal("会员名或密码不能为空！", b.TextOf("Lblts"))
        b = LogOn("admin", "wrong")
        Assert.Equal("用户名或密码错误！", b.TextOf("Lblts"))
        Assert.EndsWith("/login.aspx", b.Url.AbsolutePath)
    End Sub

    <Fact>
    Public Sub LogoutReturnsToLogin()
        Dim b As Browser = LogOn("admin", "123456")
        b.Get("loginout.aspx")
        Assert.EndsWith("/login.aspx", b.Url.AbsolutePath)
    End Sub

    <Fact>
    Public Sub MenusFollowTheRoleAndNeedALogin()
        ' A fresh Browser carries no session, so both index.aspx and CommonPage.aspx must send it
        ' to login.aspx.
        Dim anonymous As New Browser()
        anonymous.Get("index.aspx")
        Assert.EndsWith("/login.aspx", anonymous.Url.AbsolutePath)
        anonymous.Get("CommonPage.aspx")
        Assert.EndsWith("/login.aspx", anonymous.Url.AbsolutePath)
        ' A name cookie set by the browser itself is no login.
        anonymous.Cookies.Add(New Net.Cookie("name", "admin", "/", SiteFixture.Root.Host))
        anonymous.Get("index.aspx")
        Assert.EndsWith("/login.aspx", anonymous.Url.AbsolutePath)

        Dim admin As Browser = LogOn("admin", "123456")
        admin.Get("index.aspx")
        ' The admin menu holds the manager and paraDefine items and a logout link, but not the
        ' infoManager item a teacher gets.
        Assert.Contains("id=""ctl00_manager""", admin.Html)
        Assert.Contains("id=""ctl00_paraDefine""", admin.Html)
        Assert.DoesNotContain("id=""ctl00_infoManager""", admin.Html)
        Assert.Contains("loginout.aspx", admin.Html)

        ' A class is created before the user because adding a user needs a class in its specialty,
        ' as UserNeedsAClass shows.
        AddClass(admin, "菜单专业", "21", "菜单一班")
        AddUser(admin, "菜单专业", "menuteacher", "否")
        ' The new account logs in with 123456, the password these tests expect a freshly added
        ' user to have, and its menu is the reverse of the admin's.
        Dim teacher As Browser = LogOn("menuteacher", "123456")
        Assert.Contains("id=""ctl00_infoManager""", teacher.Html)
        Assert.DoesNotContain("id=""ctl00_manager""", teacher.Html)
        Assert.Contains("CommonPage.aspx", teacher.Html)
    End Sub

    <Fact>
    Public Sub SchoolNameIsSavedAndShown()
        Dim b As Browser = LogOn("admin", "123456")
        b.Get("paras.aspx")
        ' The posted school name must come back both in the paras.aspx text box and in the master
        ' page's lblschool label.
        b.Post(Browser.Form(P & "txtschool", "第一职业学院"), P & "btnSave")
        Assert.Equal("第一职业学院", b.ValueOf("ctl00_ContentPlaceHolder1_txtschool"))
        Assert.Equal("第一职业学院", b.TextOf("ctl00_lblschool"))
    End Sub

    <Fact>
    Public Sub PasswordChangeChecksOldAndNewAndResetRestoresIt()
        Dim admin As Browser = LogOn("admin", "123456")
        ' A separate user is changed here so that the admin password every other test logs in with
        ' stays 123456.
        AddClass(admin, "密码专业", "22", "密码一班")
        AddUser(admin, "密码专业", "pwduser", "否")
        Dim b As Browser = LogOn("pwduser", "123456")
        b.Get("admin_ChangePwd.aspx")
        ' Each post tests one rule: a wrong old password with matching new ones, then a right old
        ' password with differing new ones, then a valid change.
        b.Post(Browser.Form(P & "TxtPwdOld", "bad", P & "TxtPwdNew1", "n1", P & "TxtPwdNew2", "n1"), P & "BtnModySec")
        Assert.Equal("原密码错误!", b.TextOf("ctl00_ContentPlaceHolder1_lblTs"))
        b.Post(Browser.Form(P & "TxtPwdOld", "123456", P & "TxtPwdNew1", "n1", P & "TxtPwdNew2", "n2"), P & "BtnModySec")
        Assert.Equal("新密码不一致!", b.TextOf("ctl00_ContentPlaceHolder1_lblTs"))
        b.Post(Browser.Form(P & "TxtPwdOld", "123456", P & "TxtPwdNew1", "n1", P & "TxtPwdNew2", "n1"), P & "BtnModySec")
        Assert.Equal("修改成功！", b.TextOf("ctl00_ContentPlaceHolder1_lblTs"))
        ' The old password is the current one, also for a second change in the same login.
        b.Post(Browser.Form(P & "TxtPwdOld", "n1", P & "TxtPwdNew1", "n1", P & "TxtPwdNew2", "n1"), P & "BtnModySec")
        Assert.Equal("修改成功！", b.TextOf("ctl00_ContentPlaceHolder1_lblTs"))
        ' A fresh login with n1 reaching index.aspx proves the change was stored, not only
        ' reported.
        Assert.EndsWith("/index.aspx", LogOn("pwduser", "n1").Url.AbsolutePath)

        admin.Get("usermanager.aspx")
        ' The id read from pwduser's row in the user list is what the reset link carries.
        Dim id As String = admin.IdInRow(">pwduser<")
        ' A reset link opened from another site resets nothing; the one in the list does.
        admin.Url = New Uri("http://elsewhere.invalid/")
        ' The browser's current address was just set to a foreign site, so this absolute request
        ' arrives as though opened from there.
        admin.Get(New Uri(SiteFixture.Root, "usermanager.aspx?id=" & id).ToString())
        ' Still being on login.aspx means the password stayed n1, so the request from the other
        ' site reset nothing.
        Assert.EndsWith("/login.aspx", LogOn("pwduser", "123456").Url.AbsolutePath)
        admin.Get("usermanager.aspx?id=" & id)
        ' Now 123456 works again, so the same link opened from the user list reset the password.
        Assert.EndsWith("/index.aspx", LogOn("pwduser", "123456").Url.AbsolutePath)
    End Sub

    <Fact>
    Public Sub UsersAreAddedWithAClassAndDeleted()
        Dim admin As Browser = LogOn("admin", "123456")
        AddClass(admin, "用户专业", "23", "用户一班")
        AddUser(admin, "用户专业", "teacher1", "否")
        Assert.Contains("用户一班", admin.Html)
        Assert.Contains("teacher1", admin.Html)
        Dim teacher As Browser = LogOn("teacher1", "123456")
        teacher.Get("studentview.aspx")
        Assert.DoesNotContain("ddlspecial", teacher.Html)

        ' Adding the same user name a second time is refused with the duplicate message.
        AddUser(admin, "用户专业", "teacher1", "否")
        Assert.Equal("该用户名已经存在", admin.TextOf("ctl00_ContentPlaceHolder1_lblts"))

        admin.ClickInRow("teacher1", "删除")
        Assert.DoesNotContain("teacher1", admin.Html)
    End Sub

    <Fact>
    Public Sub UserNeedsAClass()
        Dim admin As Browser = LogOn("admin", "123456")
        ' The specialty is saved without any class, so the user form has no class to offer and
        ' must refuse the user.
        Save(admin, "specialmanager.aspx", "txtSpecial", "无班专业")
        AddUser(admin, "无班专业", "noclass", "否")
        Assert.Equal("请选择班级!", admin.TextOf("ctl00_ContentPlaceHolder1_lblts"))
    End Sub

    <Fact>
    Public Sub SpecialtiesAreAddedRenamedAndDeleted()
        Dim b As Browser = LogOn("admin", "123456")
        ' Matching on >name< looks for an element whose whole text is that name, not the text
        ' inside a field value or a message.
        Save(b, "specialmanager.aspx", "txtSpecial", "计算机")
        Assert.Contains(">计算机<", b.Html)
        Save(b, "specialmanager.aspx", "txtSpecial", "计算机")
        Assert.Equal("该专业已经存在", b.TextOf("ctl00_ContentPlaceHolder1_Lblts"))
        Dim id As String = b.IdInRow(">计算机<")
        ' The edit link must fill the text box with the stored name before the rename is posted.
        b.Get("specialmanager.aspx?action=edit&id=" & id)
        Assert.Equal("计算机", b.ValueOf("ctl00_ContentPlaceHolder1_txtSpecial"))
        b.Post(Browser.Form(P & "txtSpecial", "软件技术"), P & "btnSave")
        Assert.Contains(">软件技术<", b.Html)
        Assert.DoesNotContain(">计算机<", b.Html)
        b.ClickInRow(">软件技术<", "删除")
        Assert.DoesNotContain(">软件技术<", b.Html)
    End Sub

    <Fact>
    Public Sub GradesAreAddedCheckedRenamedAndDeleted()
        Dim b As Browser = LogOn("admin", "123456")
        Save(b, "specialmanager.aspx", "txtSpecial", "年级专业")
        b.Get("grademanager.aspx")
        ' The specialty's id is read from its option in the drop-down; for an option written
        ' value="5">年级专业< the group gives "5".
        Dim special As String = Regex.Match(b.Html, "value=""(\d+)"">年级专业<").Groups(1).Value
        b.Post(Browser.Form(P & "ddlspecial", special, P & "txtgrade", "2024"), P & "btnSave")
        ' A four-digit year is refused because a grade must be two digits; 41 is then accepted.
        Assert.Equal("年级为两位年", b.TextOf("ctl00_ContentPlaceHolder1_Lblts"))
        b.Post(Browser.Form(P & "ddlspecial", special, P & "txtgrade", "41"), P & "btnSave")
        Assert.Contains(">41<", b.Html)
        b.Post(Browser.Form(P & "ddlspecial", special, P & "txtgrade", "41"), P & "btnSave")
        Assert.Equal("该年级已经存在", b.TextOf("ctl00_ContentPlaceHolder1_Lblts"))
        b.Get("grademanager.aspx?action=edit&id=" & b.IdInRow(">41<"))
        b.Post(Browser.Form(P & "txtgrade", "42"), P & "btnSave")
        Assert.Contains(">42<", b.Html)
        Assert.DoesNotContain(">41<", b.Html)
        b.ClickInRow(">42<", "删除")
        Assert.DoesNotContain(">42<", b.Html)
    End Sub

    <Fact>
    Public Sub ClassesAreAddedRenamedAndDeleted()
        Dim b As Browser = LogOn("admin", "123456")
        ' A class whose specialty is not the first in the list keeps its grade when renamed.
        Save(b, "specialmanager.aspx", "txtSpecial", "班级前专业")
        AddClass(b, "班级专业", "26", "网络一班")
        Assert.Contains(">网络一班<", b.Html)
        Assert.Contains(">班级专业<", b.Html)
        b.Get("classmanager.aspx")
        ' The same specialty is picked again before the same class name is posted, and this must
        ' be refused as a duplicate.
        Choose(b, "ddlspecial", "班级专业")
        b.Post(Browser.Form(P & "txtclass", "网络一班"), P & "btnSave")
        Assert.Equal("该班级已经存在", b.TextOf("ctl00_ContentPlaceHolder1_lblts"))
        b.Get("classmanager.aspx?action=edit&id=" & b.IdInRow(">网络一班<"))
        Assert.Equal("网络一班", b.ValueOf("ctl00_ContentPlaceHolder1_txtclass"))
        b.Post(Browser.Form(P & "txtclass", "网络二班"), P & "btnSave")
        Assert.Contains(">网络二班<", b.Html)
        Assert.DoesNotContain(">网络一班<", b.Html)
        b.ClickInRow(">网络二班<", "删除")
        Assert.DoesNotContain(">网络二班<", b.Html)
    End Sub

    <Fact>
    Public Sub NationsAreAddedRenamedAndDeleted()
        Dim b As Browser = LogOn("admin", "123456")
        ' Nations go through the same add, duplicate, rename and delete cycle as specialties, with
        ' the duplicate message in the Lblts label.
        Save(b, "nationmanager.aspx", "txtNation", "汉族")
        Assert.Contains(">汉族<", b.Html)
        Save(b, "nationmanager.aspx", "txtNation", "汉族")
        Assert.Equal("该民族已经存在", b.TextOf("ctl00_ContentPlaceHolder1_Lblts"))
        b.Get("nationmanager.aspx?action=edit&id=" & b.IdInRow(">汉族<"))
        b.Post(Browser.Form(P & "txtNation", "回族"), P & "btnSave")
        Assert.Contains(">回族<", b.Html)
        Assert.DoesNotContain(">汉族<", b.Html)
        b.ClickInRow(">回族<", "删除")
        Assert.DoesNotContain(">回族<", b.Html)
    End Sub

    <Fact>
    Public Sub CoursesAreAddedRenamedAndDeleted()
        Dim b As Browser = LogOn("admin", "123456")
        ' Courses report a duplicate through an alert script in the page rather than a label, so
        ' the HTML is searched for that alert call.
        Save(b, "courseview.aspx", "txtCourse", "高等数学")
        Assert.Contains(">高等数学<", b.Html)
        Save(b, "courseview.aspx", "txtCourse", "高等数学")
        Assert.Contains("alert('该科目已经存在')", b.Html)
        b.Get("courseview.aspx?action=edit&id=" & b.IdInRow(">高等数学<"))
        Assert.Equal("高等数学", b.ValueOf("ctl00_ContentPlaceHolder1_txtCourse"))
        b.Post(Browser.Form(P & "txtCourse", "线性代数"), P & "btnSave")
        Assert.Contains(">线性代数<", b.Html)
        Assert.DoesNotContain(">高等数学<", b.Html)
        b.ClickInRow(">线性代数<", "删除")
        Assert.DoesNotContain(">线性代数<", b.Html)
    End Sub
End Class
