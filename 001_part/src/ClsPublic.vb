Imports Microsoft.VisualBasic
Imports System.Data
Imports System.Data.SqlClient
Imports System.Configuration
Imports System.Web.UI


''' <summary>
''' Base page class and a set of shared query helpers. Pages that derive from it get Alert and
''' OpenNewWindow, and the shared functions need no instance. Every data class in these files reads
''' its connection string from StrConn here.
''' </summary>
Public Class ClsPublic
    Inherits System.Web.UI.Page
    ''' <summary>
    ''' Read once, when the type is first used. If the configuration has no "strconn" entry,
    ''' ToString is called on Nothing and the type initializer fails, so every member here that
    ''' touches StrConn fails with it.
    ''' </summary>
    Public Shared StrConn As String = ConfigurationManager.ConnectionStrings("strconn").ToString()
    ''' <summary>
    ''' Protected, so the class can only be created as the base of a derived page.
    ''' </summary>
    Protected Sub New()
        MyBase.New()
    End Sub
    Private Sub Page_Init(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Init
        If IsPostBack Then

        End If
    End Sub
    ''' <summary>
    ''' Upsert of the single parameter row keyed by the type literal. A reader first checks whether
    ''' that row exists, then an UPDATE or INSERT is built. Single quotes in the name are doubled so
    ''' the value stays inside its SQL literal, e.g. O'Neil becomes O''Neil. If several rows carry
    ''' that type, the UPDATE changes all of them.
    ''' </summary>
    Public Shared Sub setSchool(ByVal schoolname As String)
        Dim dr As SqlDataReader
        Dim strSql As String
        strSql = ""
        strSql = " select * from tb_paras where type='学院名称'"
        dr = SqlHelper.ExecuteReader(ClsPublic.StrConn, CommandType.Text, strSql)
        If dr.Read() Then
            strSql = " update tb_paras set content='" + Replace(schoolname, "'", "''") + "' where type='学院名称' "
        Else
            strSql = " insert into  tb_paras(content,type)"
            strSql = strSql & "values('" + Replace(schoolname, "'", "''") + "','学院名称') "
        End If
        ' The reader is closed before the write, which runs through its own ExecuteNonQuery call.
        dr.Close()
        SqlHelper.ExecuteNonQuery(ClsPublic.StrConn, CommandType.Text, strSql)

    End Sub


    ''' <summary>
    ''' Returns every course row ordered by id, unfiltered, as table 0 of the DataSet.
    ''' </summary>
    Public Shared Function getCourse() As DataSet
        Dim ds As DataSet
        Dim strsql As String
        strsql = ""
        strsql = "select * from tb_course order by id "
        ds = SqlHelper.ExecuteDataset(ClsPublic.StrConn, CommandType.Text, strsql)
        Return ds
    End Function

    ''' <summary>
    ''' Returns the trimmed content of the first parameter row with the same type literal that
    ''' setSchool writes, or an empty string when no such row exists.
    ''' </summary>
    Public Shared Function getSchool() As String
        Dim ds As DataSet
        Dim strsql, schoolname As String
        strsql = ""
        schoolname = ""
        strsql = "select * from tb_paras where type='学院名称' "
        ds = SqlHelper.ExecuteDataset(ClsPublic.StrConn, CommandType.Text, strsql)
        If ds.Tables(0).Rows.Count > 0 Then
            schoolname = ds.Tables(0).Rows(0)("content").ToString.Trim
        End If
        Return schoolname
    End Function

    ''' <summary>
    ''' Returns one row per distinct teacher realname joined from tb_admin, with the count of that
    ''' class's student rows. Because of the left join, a class with no matching admin still gives
    ''' one row whose teacher is an empty string. A class with no students gives no rows at all.
    ''' Example: 30 students and one admin in the class give a single row (30, that admin's
    ''' realname). getBurses and getNoBurses read only the first row's studentNum.
    ''' </summary>
    Public Shared Function getGradeInfo(ByVal strclassid As String) As DataSet
        Dim ds As DataSet
        Dim strsql As String
        strsql = ""
        strsql = "select isnull(count(a.studynum),0) as studentNum,isnull(b.realname,'') as teacher "
        strsql = strsql & " from tb_student a "
        strsql = strsql & " left join tb_admin b on a.classid=b.classid "
        strsql = strsql & " where a.classid='" & Replace(strclassid, "'", "''") & "' "
        strsql = strsql & " group by b.realname "
        ds = SqlHelper.ExecuteDataset(ClsPublic.StrConn, CommandType.Text, strsql)
        Return ds
    End Function
    ''' <summary>
    ''' Shows a browser alert when the response renders. The message goes into the script unchanged,
    ''' between single quotes.
    ''' </summary>
    Protected Sub Alert(ByVal msg As String)
        ' The panel is never added to the page; it is created only so its type can serve as the
        ' registration key type.
        Dim up As New UpdatePanel
        Dim script As String = String.Format("javascript:alert('{0}');{1}", msg, vbCrLf)
        ' Mono's ScriptManager.RegisterStartupScript drops the script on a page without a ScriptManager.
        If ScriptManager.GetCurrent(Me) Is Nothing Then ClientScript.RegisterStartupScript(up.GetType, "AlertMessage", script, True)
        ' Runs in both cases with the same type and key as the call above. When the page has a
        ' ScriptManager this is the only registration, and it also covers partial postbacks.
        ScriptManager.RegisterStartupScript(Me, up.GetType, "AlertMessage", script, True)
    End Sub


    ''' <summary>
    ''' Opens windowName in a new browser window when the response renders. It is registered the
    ''' same way as Alert but under its own key, so an alert and a window can both be queued on one
    ''' response.
    ''' </summary>
    Protected Sub OpenNewWindow(ByVal windowName As String)
        Dim up As New UpdatePanel
        Dim script As String = String.Format("javascript:window.open('{0}','_blank');{1}", windowName, vbCrLf)
        If ScriptManager.GetCurrent(Me) Is Nothing Then ClientScript.RegisterStartupScript(up.GetType, "OpenNewWindow", script, True)
        ScriptManager.RegisterStartupScript(Me, up.GetType, "OpenNewWindow", script, True)
    End Sub

    ''' <summary>
    ''' Builds a ranked score sheet for every student of one class in one term. strTerm is matched
    ''' against tb_politics.term and tb_classandcourseandterm.termdate, and strStart against
    ''' tb_politics.termdate and termyear. Each left-joined subquery sums summark per student over a
    ''' fixed stype set, and a missing sum counts as 0. Rows come highest total first.
    ''' </summary>
    Public Shared Function getStatistics(ByVal strStart As String, ByVal strTerm As String, ByVal strClassid As String) As DataSet
        Dim ds As DataSet
        Dim strSql As String = ""
        strStart = Replace(strStart, "'", "''")
        strTerm = Replace(strTerm, "'", "''")
        strClassid = Replace(strClassid, "'", "''")
        ' The total is 0.20×(75+mark1 sum) + 0.55×(average grade + mark2 sum) + 0.10×(75+mark3
        ' sum) + 0.15×(75+mark4 sum) + the mark5 sum unweighted. Example: sums 5, 0, 0, 0, 2 and
        ' an average grade of 80 give 16 + 44 + 7.5 + 11.25 + 2 = 80.75. A student with no records
        ' still scores 15 + 0 + 7.5 + 11.25 = 33.75, because three parts start from 75.
        strSql = strSql & "select distinct a.studynum,a.name,(75+isnull(c.mark1,0))*0.20 as mark1," & vbCrLf
        strSql = strSql & " (isnull(h.avggrade,0)+isnull(d.mark2,0))*0.55 as mark2," & vbCrLf
        strSql = strSql & " (75+isnull(e.mark3,0))*0.10 as mark3," & vbCrLf
        strSql = strSql & " (75+isnull(f.mark4,0))*0.15 as mark4,isnull(g.mark5,0)as mark5,isnull(h.avggrade,0)as avggrade," & vbCrLf
        strSql = strSql & "(75+isnull(c.mark1,0))*0.20+(isnull(h.avggrade,0)+isnull(d.mark2,0))*0.55+(75+isnull(e.mark3,0))*0.10+(75+isnull(f.mark4,0))*0.15+isnull(g.mark5,0) as total" & vbCrLf
        strSql = strSql & "from tb_student a " & vbCrLf
        strSql = strSql & "left join (select sum(summark) as mark1,studynum from tb_politics " & vbCrLf
        strSql = strSql & "where stype in ('1','2','3','4','5','6','7') and term='" & strTerm & "' and termdate='" & strStart & "' " & vbCrLf
        strSql = strSql & "group by studynum) as c on a.studynum=c.studynum" & vbCrLf
        strSql = strSql & "left join (select sum(summark) as mark2,studynum from tb_politics " & vbCrLf
        strSql = strSql & "where stype in ('15','16','17') and term='" & strTerm & "' and termdate='" & strStart & "'" & vbCrLf
        strSql = strSql & "group by studynum)  as d on a.studynum=d.studynum" & vbCrLf
        strSql = strSql & "left join (select sum(summark) as mark3,studynum from tb_politics " & vbCrLf
        strSql = strSql & "where stype in ('8','18','19') and term='" & strTerm & "' and termdate='" & strStart & "' " & vbCrLf
        strSql = strSql & "group by studynum)as e on a.studynum=e.studynum" & vbCrLf
        strSql = strSql & "left join (select sum(summark) as mark4,studynum from tb_politics " & vbCrLf
        strSql = strSql & "where stype in ('9','10','11') and term='" & strTerm & "' and termdate='" & strStart & "' " & vbCrLf
        strSql = strSql & "group by studynum)as f on a.studynum=f.studynum " & vbCrLf
        strSql = strSql & "left join (select sum(summark) as mark5,studynum from tb_politics " & vbCrLf
        strSql = strSql & "where stype in ('12','13','14','20') and term='" & strTerm & "' and termdate='" & strStart & "' " & vbCrLf
        strSql = strSql & "group by studynum)as g on a.studynum=g.studynum " & vbCrLf
        ' Averages all of a student's grades across every course row of this term. Students with
        ' no grades get 0 through the isnull calls above.
        strSql = strSql & "left join (select avg(p.grade) as avggrade,p.studynum from tb_studygrade p " & vbCrLf
        strSql = strSql & " join  tb_classandcourseandterm q on p.classcourseid=q.id " & vbCrLf
        strSql = strSql & " where q.termdate='" + strTerm + "' and q.termyear='" & strStart & "' " & vbCrLf
        strSql = strSql & " group by p.studynum)as h on a.studynum=h.studynum " & vbCrLf
        ' Only students of the given class are listed. Each subquery is grouped by studynum, so
        ' each join adds at most one row per student.
        strSql = strSql & " where a.classid='" & strClassid & "'"
        strSql = strSql & " order by total desc "
        ds = SqlHelper.ExecuteDataset(ClsPublic.StrConn, CommandType.Text, strSql)
        Return ds
    End Function

    ''' <summary>
    ''' Same score sheet as getStatistics, limited to the top 70 percent of the class by total. The
    ''' row count comes from the first row of getGradeInfo for the same class id.
    ''' </summary>
    Public Shared Function getBurses(ByVal strStart As String, ByVal strTerm As String, ByVal strclassid As String) As DataSet
        Dim dss As DataSet
        Dim ds As DataSet
        Dim strSql As String = ""
        Dim num As Integer
        dss = getGradeInfo(strclassid)
        If dss.Tables(0).Rows.Count > 0 Then
            ' The count arrives as a string and is converted implicitly to Integer. If
            ' getGradeInfo returns no row, num stays 0 and TOP 0 yields an empty table.
            num = dss.Tables(0).Rows(0)("studentnum").ToString.Trim
        End If
        ' Conversion to Integer rounds to the nearest whole number, with halves going to even. So
        ' 10 students give 7, 15 give 10.5 and so 10, and 5 give 3.5 and so 4.
        num = CType(num * 0.7, Integer)
        strStart = Replace(strStart, "'", "''")
        strTerm = Replace(strTerm, "'", "''")
        strclassid = Replace(strclassid, "'", "''")
        strSql = strSql & "select distinct  top " & num & "  a.studynum,a.name,(75+isnull(c.mark1,0))*0.20 as mark1," & vbCrLf
        strSql = strSql & " (isnull(h.avggrade,0)+isnull(d.mark2,0))*0.55 as mark2," & vbCrLf
        strSql = strSql & " (75+isnull(e.mark3,0))*0.10 as mark3," & vbCrLf
        strSql = strSql & " (75+isnull(f.mark4,0))*0.15 as mark4,isnull(g.mark5,0)as mark5,isnull(h.avggrade,0)as avggrade," & vbCrLf
        strSql = strSql & "(75+isnull(c.mark1,0))*0.20+(isnull(h.avggrade,0)+isnull(d.mark2,0))*0.55+(75+isnull(e.mark3,0))*0.10+(75+isnull(f.mark4,0))*0.15+isnull(g.mark5,0) as total" & vbCrLf
        strSql = strSql & "from tb_student a " & vbCrLf
        strSql = strSql & "left join (select sum(summark) as mark1,studynum from tb_politics " & vbCrLf
        strSql = strSql & "where stype in ('1','2','3','4','5','6','7') and term='" & strTerm & "' and termdate='" & strStart & "' " & vbCrLf
        strSql = strSql & "group by studynum) as c on a.studynum=c.studynum" & vbCrLf
        strSql = strSql & "left join (select sum(summark) as mark2,studynum from tb_politics " & vbCrLf
        strSql = strSql & "where stype in ('15','16','17') and term='" & strTerm & "' and termdate='" & strStart & "' " & vbCrLf
        strSql = strSql & "group by studynum)  as d on a.studynum=d.studynum" & vbCrLf
        strSql = strSql & "left join (select sum(summark) as mark3,studynum from tb_politics " & vbCrLf
        strSql = strSql & "where stype in ('8','18','19') and term='" & strTerm & "' and termdate='" & strStart & "'  " & vbCrLf
        strSql = strSql & "group by studynum)as e on a.studynum=e.studynum" & vbCrLf
        strSql = strSql & "left join (select sum(summark) as mark4,studynum from tb_politics " & vbCrLf
        strSql = strSql & "where stype in ('9','10','11') and term='" & strTerm & "' and termdate='" & strStart & "' " & vbCrLf
        strSql = strSql & "group by studynum)as f on a.studynum=f.studynum" & vbCrLf
        strSql = strSql & "left join (select sum(summark) as mark5,studynum from tb_politics " & vbCrLf
        strSql = strSql & "where stype in ('12','13','14','20') and term='" & strTerm & "' and termdate='" & strStart & "'  " & vbCrLf
        strSql = strSql & "group by studynum)as g on a.studynum=g.studynum" & vbCrLf
        strSql = strSql & "left join (select avg(p.grade) as avggrade,p.studynum from tb_studygrade p " & vbCrLf
        strSql = strSql & " join  tb_classandcourseandterm q on p.classcourseid=q.id " & vbCrLf
        strSql = strSql & " where q.termdate='" + strTerm + "' and q.termyear='" & strStart & "' " & vbCrLf
        strSql = strSql & " group by p.studynum)as h on a.studynum=h.studynum " & vbCrLf
        ' TOP is applied after ORDER BY total desc, so the highest totals are the ones kept.
        strSql = strSql & " where a.classid='" & strclassid & "' order by total desc "
        ds = SqlHelper.ExecuteDataset(ClsPublic.StrConn, CommandType.Text, strSql)
        Return ds
    End Function

    ''' <summary>
    ''' Complement of getBurses: the remaining students, lowest total first. Example: 10 students
    ''' give 10 − 7 = 3 rows and 15 give 15 − 10 = 5, so the two lists together match the count from
    ''' getGradeInfo.
    ''' </summary>
    Public Shared Function getNoBurses(ByVal strStart As String, ByVal strTerm As String, ByVal strClassid As String) As DataSet
        Dim dss As DataSet
        Dim ds As DataSet
        Dim strSql As String = ""
        Dim num As Integer
        dss = getGradeInfo(strClassid)
        If dss.Tables(0).Rows.Count > 0 Then
            num = dss.Tables(0).Rows(0)("studentnum").ToString.Trim
        End If
        ' Uses the same rounded 70 percent as getBurses, so the two counts add up to num.
        num = num - CType(num * 0.7, Integer)
        strStart = Replace(strStart, "'", "''")
        strTerm = Replace(strTerm, "'", "''")
        strClassid = Replace(strClassid, "'", "''")
        strSql = strSql & "select distinct  top " & num & "  a.studynum,a.name,(75+isnull(c.mark1,0))*0.20 as mark1," & vbCrLf
        strSql = strSql & " (isnull(h.avggrade,0)+isnull(d.mark2,0))*0.55 as mark2," & vbCrLf
        strSql = strSql & " (75+isnull(e.mark3,0))*0.10 as mark3," & vbCrLf
        strSql = strSql & " (75+isnull(f.mark4,0))*0.15 as mark4,isnull(g.mark5,0)as mark5,isnull(h.avggrade,0)as avggrade," & vbCrLf
        strSql = strSql & "(75+isnull(c.mark1,0))*0.20+(isnull(h.avggrade,0)+isnull(d.mark2,0))*0.55+(75+isnull(e.mark3,0))*0.10+(75+isnull(f.mark4,0))*0.15+isnull(g.mark5,0) as total" & vbCrLf
        strSql = strSql & "from tb_student a " & vbCrLf
        strSql = strSql & "left join (select sum(summark) as mark1,studynum from tb_politics " & vbCrLf
        strSql = strSql & "where stype in ('1','2','3','4','5','6','7') and term='" & strTerm & "' and termdate='" & strStart & "'  " & vbCrLf
        strSql = strSql & "group by studynum) as c on a.studynum=c.studynum" & vbCrLf
        strSql = strSql & "left join (select sum(summark) as mark2,studynum from tb_politics " & vbCrLf
        strSql = strSql & "where stype in ('15','16','17') and term='" & strTerm & "' and termdate='" & strStart & "'  " & vbCrLf
        strSql = strSql & "group by studynum)  as d on a.studynum=d.studynum" & vbCrLf
        strSql = strSql & "left join (select sum(summark) as mark3,studynum from tb_politics " & vbCrLf
        strSql = strSql & "where stype in ('8','18','19') and term='" & strTerm & "' and termdate='" & strStart & "' " & vbCrLf
        strSql = strSql & "group by studynum)as e on a.studynum=e.studynum" & vbCrLf
        strSql = strSql & "left join (select sum(summark) as mark4,studynum from tb_politics " & vbCrLf
        strSql = strSql & "where stype in ('9','10','11') and term='" & strTerm & "' and termdate='" & strStart & "' " & vbCrLf
        strSql = strSql & "group by studynum)as f on a.studynum=f.studynum" & vbCrLf
        strSql = strSql & "left join (select sum(summark) as mark5,studynum from tb_politics " & vbCrLf
        strSql = strSql & "where stype in ('12','13','14','20') and term='" & strTerm & "' and termdate='" & strStart & "' " & vbCrLf
        strSql = strSql & "group by studynum)as g on a.studynum=g.studynum" & vbCrLf
        strSql = strSql & "left join (select avg(p.grade) as avggrade,p.studynum from tb_studygrade p " & vbCrLf
        strSql = strSql & " join  tb_classandcourseandterm q on p.classcourseid=q.id " & vbCrLf
        strSql = strSql & " where q.termdate='" + strTerm + "' and q.termyear='" & strStart & "' " & vbCrLf
        strSql = strSql & " group by p.studynum)as h on a.studynum=h.studynum " & vbCrLf
        ' Ascending order here, so TOP keeps the lowest totals rather than the highest.
        strSql = strSql & " where a.classid='" & strClassid & "' order by total "
        ds = SqlHelper.ExecuteDataset(ClsPublic.StrConn, CommandType.Text, strSql)
        Return ds
    End Function

    ''' <summary>
    ''' Returns the trimmed author value of the tb_admin row with exactly this username, or an empty
    ''' string when no row matches.
    ''' </summary>
    Public Shared Function getAuthor(ByVal username As String) As String
        Dim dr As SqlDataReader
        Dim strSql As String = ""
        Dim retvalue As String = ""
        strSql = "select author from tb_admin where username ='" & Replace(username, "'", "''") & "'"
        dr = SqlHelper.ExecuteReader(ClsPublic.StrConn, CommandType.Text, strSql)
        If dr.Read() Then
            retvalue = dr("author").ToString.Trim
        End If
        dr.Close()
        Return retvalue
    End Function

End Class
