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
        Dim value As String = Regex.Match(b.Html, "<option[^>]*value=""([^""]*)""[^>]*>" & text & "</option>").Groups(1).Value
        b.Post(Browser.Form(P & list, value), target:=P & list)
    End Sub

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
End Module
