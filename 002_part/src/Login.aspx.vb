Imports System.Web
Imports System.Web.HttpApplication
Imports System.Web.HttpContext

Imports System.Web.HttpServerUtility
Imports System.Web.UI

Imports System.Web.UI.Page
Imports System.Web.UI.WebControls


Partial Class Login
    Inherits System.Web.UI.Page

    '用户登录
    Protected Sub BtnOk_Click(ByVal sender As Object, ByVal e As System.Web.UI.ImageClickEventArgs) Handles BtnOk.Click
        ' Both boxes are checked, since Or evaluates both sides. If either one is empty, the
        ' warning label is made visible and the handler stops before any account lookup.
        If TxtName.Text = "" Or Txtpassword.Text = "" Then
            Lblts.Visible = True
            Lblts.Text = "会员名或密码不能为空！"
            Exit Sub
        End If

        ' Apostrophes are removed from both inputs. A name typed as "o'neil" is therefore looked
        ' up and stored in the session as "oneil", and the stripped values are what login and
        ' getUser receive.
        Dim userName As String = TxtName.Text.Replace("'", "")
        Dim pwd As String = Txtpassword.Text.Replace("'", "")

        ' Only a login result of exactly 1 counts as success. Every other return value takes the
        ' error branch and leaves the session untouched.
        Dim account As UserInfo = New UserInfo()


        '检查密码有效性
        If account.login(userName, pwd) = 1 Then

            '用户名加入Session
            Dim cookieName As HttpCookie = New HttpCookie("name")
            ' Each value is wrapped in an HttpCookie object and stored in Session; none is added
            ' to the response. Other pages read the session entry and use its Value.
            cookieName.HttpOnly = True
            cookieName.Value = userName
            Session("name") = cookieName

            ' getUser fills specialid, specialty, gradeid, gradename, classid and classname on the
            ' account object, so it must run before those fields are read below.
            account.getUser(userName)

            '专业加入Session
            Dim cookiespecial As HttpCookie = New HttpCookie("special")
            cookiespecial.HttpOnly = True
            cookiespecial.Value = account.specialid
            Session("special") = cookiespecial
            '专业名称加入Session
            Dim cookiespecialname As HttpCookie = New HttpCookie("specialname")
            cookiespecialname.HttpOnly = True
            ' Display names are URL-encoded, and pages that show them, such as the roster page,
            ' call UrlDecode first. The id values are stored as they come.
            cookiespecialname.Value = Server.UrlEncode(account.specialty)
            Session("specialname") = cookiespecialname
            '年级加入Session
            Dim cookiegrade As HttpCookie = New HttpCookie("grade")
            cookiegrade.HttpOnly = True
            cookiegrade.Value = account.gradeid
            Session("grade") = cookiegrade
            '年级加入Session
            Dim cookiegradename As HttpCookie = New HttpCookie("gradename")
            cookiegradename.HttpOnly = True
            cookiegradename.Value = Server.UrlEncode(account.gradename)
            Session("gradename") = cookiegradename
            '班级加入Session
            Dim cookieclass As HttpCookie = New HttpCookie("class")
            cookieclass.HttpOnly = True
            cookieclass.Value = account.classid
            Session("class") = cookieclass
            '班级加入Session
            Dim cookieclassname As HttpCookie = New HttpCookie("classname")
            cookieclassname.HttpOnly = True
            cookieclassname.Value = Server.UrlEncode(account.classname)
            Session("classname") = cookieclassname


            '跳转网页
            Response.Redirect("index.aspx")
        Else
            Lblts.Text = "用户名或密码错误！"
        End If

    End Sub
End Class
