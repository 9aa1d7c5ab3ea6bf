' Stores and reads grade rows in tb_studygrade, where each row ties a student number to one entry
' of tb_classandcourseandterm. An instance mirrors one grade row: the String constructor fills it
' by id through getGrade, and then saveGrade inserts a row from the fields or UpdateGrade rewrites
' one. The shared functions start from tb_student and left-join the student's class-course entries
' and their grades, so an entry with no grade row still appears, with its grade read as 0. Every
' query goes through SqlHelper with ClsPublic.StrConn and named parameters.
Imports Microsoft.VisualBasic

Public Class StudentGrades

    Private _id As Integer
    Private _studynum As String
    ''' <summary>
    ''' Holds the id of a tb_classandcourseandterm row, the key the shared queries join grades on
    ''' (d.classcourseid=b.id).
    ''' </summary>
    Private _classcourseid As Integer
    Private _grade As Integer
    Public Sub New()

    End Sub

    ''' <summary>
    ''' Loads the row whose id is strID; if none matches, the fields keep their defaults of 0 and
    ''' Nothing.
    ''' </summary>
    Public Sub New(ByVal strID As String)
        Call getGrade(strID)
    End Sub
    Public Property id() As Integer
        Get
            Return Me._id
        End Get
        Set(ByVal value As Integer)
            Me._id = value
        End Set
    End Property

    Public Property studynum() As String
        Get
            Return Me._studynum
        End Get
        Set(ByVal value As String)
            Me._studynum = value
        End Set
    End Property

    Public Property classcourseid() As Integer
        Get
            Return Me._classcourseid
        End Get
        Set(ByVal value As Integer)
            Me._classcourseid = value
        End Set
    End Property

    Public Property grade() As Integer
        Get
            Return Me._grade
        End Get
        Set(ByVal value As Integer)
            Me._grade = value
        End Set
    End Property
    ''' <summary>
    ''' Inserts a new row from the student number, class course and grade; _id is not sent. A
    ''' Nothing student number goes as an empty string.
    ''' </summary>
    Public Sub saveGrade()
        Dim strsql As String = ""
        strsql = " insert into tb_studygrade(studyNum,classcourseid,grade)" & vbCrLf
        strsql += " values(@studynum,@courseid,@grade) "
        SqlHelper.ExecuteNonQuery(ClsPublic.StrConn, CommandType.Text, strsql, _
            New SqlClient.SqlParameter("@studynum", If(Me._studynum, "")), _
            New SqlClient.SqlParameter("@courseid", Me._classcourseid), _
            New SqlClient.SqlParameter("@grade", Me._grade))
    End Sub
    ''' <summary>
    ''' Rewrites only the grade of the row whose id equals _id; the student number and class course
    ''' stay as stored. The parameterless constructor leaves _id at 0, so set it or load the row
    ''' first.
    ''' </summary>
    Public Sub UpdateGrade()
        Dim strsql As String = ""
        strsql = " update tb_studygrade set grade=@grade"
        strsql += " where id=@id"
        SqlHelper.ExecuteNonQuery(ClsPublic.StrConn, CommandType.Text, strsql, _
            New SqlClient.SqlParameter("@grade", Me._grade), _
            New SqlClient.SqlParameter("@id", Me._id))
    End Sub
    ''' <summary>
    ''' Averages each student's grade over every class-course entry of the student's class, counting
    ''' a missing grade as 0: three entries with grades 80 and 70 recorded give (80+70+0)/3 = 50. A
    ''' class with no entries still gives its students one row, with average 0.
    ''' </summary>
    Public Shared Function getGrades() As DataSet
        Dim strsql As String = ""
        strsql = " select a.studynum,a.name,avg(isnull(d.grade,0)) as avggrade from tb_student a " & vbCrLf
        strsql += " left join tb_classandcourseandterm b on a.classid=b.classid " & vbCrLf
        strsql += " left join tb_studygrade d on d.classcourseid=b.id and a.studynum=d.studynum " & vbCrLf
        strsql += " group by a.studynum,a.name " & vbCrLf
        strsql += " order by a.studynum "

        Return SqlHelper.ExecuteDataset(ClsPublic.StrConn, CommandType.Text, strsql)
    End Function
    ''' <summary>
    ''' Computes the same average as the parameterless getGrades, but only for students whose
    ''' classid equals strClassid.
    ''' </summary>
    Public Shared Function getClassGrades(ByVal strClassid As String) As DataSet
        Dim strsql As String = ""
        strsql = " select a.studynum,a.name,avg(isnull(d.grade,0)) as avggrade from tb_student a " & vbCrLf
        strsql += " left join tb_classandcourseandterm b on a.classid=b.classid " & vbCrLf
        strsql += " left join tb_studygrade d on d.classcourseid=b.id and a.studynum=d.studynum " & vbCrLf
        strsql += " where a.classid=@classid" & vbCrLf
        strsql += " group by a.studynum,a.name " & vbCrLf
        strsql += " order by a.studynum "
        Return SqlHelper.ExecuteDataset(ClsPublic.StrConn, CommandType.Text, strsql, _
            New SqlClient.SqlParameter("@classid", If(strClassid, "")))
    End Function
    ''' <summary>
    ''' Returns one row per class-course entry of the student's class in the given term year and
    ''' term. The term test sits in the join, so a student with no entries in that term still gets
    ''' one row with null course fields and grade 0. The id is 0 where no grade row exists, which
    ''' tells a grade to add through saveGrade apart from one to change through UpdateGrade.
    ''' </summary>
    Public Shared Function getStudentGrades(ByVal strNum As String, ByVal strTerm As String, ByVal strTermYear As String) As DataSet
        Dim strsql As String = ""
        strsql = "select a.studynum,a.name,isnull(d.id,0) as id,b.id as classcourseid,b.termyear,b.termdate,c.course,isnull(d.grade,0) as grade from tb_student a " & vbCrLf
        strsql += " left join tb_classandcourseandterm b on a.classid=b.classid and b.termyear=@termyear and b.termdate=@termdate" & vbCrLf
        strsql += " left join tb_course c on b.courseid=c.id " & vbCrLf
        strsql += " left join tb_studygrade d on d.classcourseid=b.id and a.studynum=d.studynum " & vbCrLf
        strsql += " where a.studynum=@studynum " & vbCrLf
        strsql += " order by b.termyear,b.termdate desc " & vbCrLf

        Return SqlHelper.ExecuteDataset(ClsPublic.StrConn, CommandType.Text, strsql, _
            New SqlClient.SqlParameter("@termyear", If(strTermYear, "")), _
            New SqlClient.SqlParameter("@termdate", If(strTerm, "")), _
            New SqlClient.SqlParameter("@studynum", If(strNum, "")))
    End Function
    ''' <summary>
    ''' Returns the same rows as the term overload, across every term of the student's class.
    ''' </summary>
    Public Shared Function getStudentGrades(ByVal strNum As String) As DataSet
        Dim strsql As String = ""
        strsql = "select a.studynum,a.name,isnull(d.id,0) as id,b.id as classcourseid,b.termyear,b.termdate,c.course,isnull(d.grade,0) as grade from tb_student a " & vbCrLf
        strsql += " left join tb_classandcourseandterm b on a.classid=b.classid " & vbCrLf
        strsql += " left join tb_course c on b.courseid=c.id " & vbCrLf
        strsql += " left join tb_studygrade d on d.classcourseid=b.id and a.studynum=d.studynum " & vbCrLf
        strsql += " where a.studynum=@studynum " & vbCrLf
        strsql += " order by b.termyear,b.termdate desc " & vbCrLf

        Return SqlHelper.ExecuteDataset(ClsPublic.StrConn, CommandType.Text, strsql, _
            New SqlClient.SqlParameter("@studynum", If(strNum, "")))
    End Function

    ''' <summary>
    ''' Returns True as soon as one grade row exists for the number; only the first row is read, and
    ''' the reader is closed before returning.
    ''' </summary>
    Public Shared Function IsExistGrades(ByVal strNum As String) As Boolean
        Dim strsql As String = ""
        Dim blopen As Boolean = False
        strsql = "select * from tb_studygrade "
        strsql += " where studynum=@studynum "
        Dim dr As SqlClient.SqlDataReader = SqlHelper.ExecuteReader(ClsPublic.StrConn, CommandType.Text, strsql, _
            New SqlClient.SqlParameter("@studynum", If(strNum, "")))
        If dr.Read Then
            blopen = True
        End If
        dr.Close()
        Return blopen
    End Function

    ''' <summary>
    ''' Each filter left empty, or Nothing, which equals "" in a Visual Basic comparison, adds no
    ''' condition. strNum matches any student number containing it, and strCourseId keeps one
    ''' course.
    ''' </summary>
    Public Shared Function getGrades(ByVal strNum As String, Optional ByVal strCourseId As String = "", Optional ByVal strGrade As String = "") As DataSet
        Dim strsql As String = ""
        Dim params As New List(Of SqlClient.SqlParameter)

        Dim strwhere As String = ""
        If strNum <> "" Then
            strwhere = strwhere & " and a.studynum like '%' + @studynum + '%'"
            params.Add(New SqlClient.SqlParameter("@studynum", strNum))
        End If

        If strGrade <> "" Then
            ' A missing grade row makes d.grade null, so with this filter on, ungraded courses
            ' drop out even though the select shows their grade as 0.
            strwhere = strwhere & " and d.grade <=@grade"
            params.Add(New SqlClient.SqlParameter("@grade", strGrade))
        End If

        If strCourseId <> "" Then
            strwhere = strwhere & " and c.id = @courseid"
            params.Add(New SqlClient.SqlParameter("@courseid", strCourseId))
        End If

        ' d.id is not wrapped in isnull here, so ungraded rows carry a null id rather than 0.
        strsql = "select a.studynum,a.name,d.id,b.termyear,b.termdate,c.course,isnull(d.grade,0) as grade from tb_student a " & vbCrLf
        strsql += " left join tb_classandcourseandterm b on a.classid=b.classid " & vbCrLf
        strsql += " left join tb_course c on b.courseid=c.id " & vbCrLf
        strsql += " left join tb_studygrade d on d.classcourseid=b.id and a.studynum=d.studynum " & vbCrLf
        ' The "1=1" lets each optional condition be appended with a leading "and".
        strsql += " where 1=1 " & vbCrLf
        strsql += strwhere & vbCrLf
        strsql += " order by b.termyear,b.termdate desc" & vbCrLf
        Return SqlHelper.ExecuteDataset(ClsPublic.StrConn, CommandType.Text, strsql, params.ToArray())
    End Function
    ''' <summary>
    ''' Copies the first matching row into the fields; the values are converted implicitly to the
    ''' field types.
    ''' </summary>
    Private Sub getGrade(ByVal strID As String)
        Dim dr As SqlClient.SqlDataReader
        Dim strsql As String = ""
        strsql = " select * from tb_studygrade " & vbCrLf
        strsql += " where id=@id"
        dr = SqlHelper.ExecuteReader(ClsPublic.StrConn, CommandType.Text, strsql, _
            New SqlClient.SqlParameter("@id", If(strID, "")))
        If dr.Read Then
            Me._id = dr("id")
            Me._studynum = dr("studynum")
            Me._classcourseid = dr("classcourseid")
            Me._grade = dr("grade")
        End If
        dr.Close()
    End Sub
    ''' <summary>
    ''' Returns the student's average for one term as trimmed text, counting an entry with no grade
    ''' row as 0: grades 90 and 60 in a two-course term give "75". The term test is in the where
    ''' clause, so a term with no entries yields no row and the Else branch returns 0 as text.
    ''' </summary>
    Public Shared Function getAvgGrade(ByVal strNum As String, ByVal strterm As String, ByVal strTermyear As String) As String
        Dim strsql As String = ""
        Dim dst As DataSet
        strsql = " select a.studynum,a.name,avg(isnull(d.grade,0)) as avggrade from tb_student a " & vbCrLf
        strsql += " left join tb_classandcourseandterm b on a.classid=b.classid " & vbCrLf
        strsql += " left join tb_studygrade d on d.classcourseid=b.id and a.studynum=d.studynum " & vbCrLf
        strsql += " where a.studynum=@studynum and b.termdate=@termdate and b.termyear=@termyear" & vbCrLf
        strsql += " group by a.studynum,a.name " & vbCrLf
        dst = SqlHelper.ExecuteDataset(ClsPublic.StrConn, CommandType.Text, strsql, _
            New SqlClient.SqlParameter("@studynum", If(strNum, "")), _
            New SqlClient.SqlParameter("@termdate", If(strterm, "")), _
            New SqlClient.SqlParameter("@termyear", If(strTermyear, "")))

        If dst.Tables(0).Rows.Count > 0 Then
            Return IIf(IsDBNull(dst.Tables(0).Rows(0)("avggrade").ToString.Trim), "0", dst.Tables(0).Rows(0)("avggrade").ToString.Trim)
        Else
            Return 0
        End If

    End Function
    Public Shared Function getNoPassNum(ByVal strNum As String, ByVal strterm As String, ByVal strTermyear As String) As String
        Dim strsql As String = ""
        Dim dst As DataSet
        strsql = " select count(m.grade) as nopass from " & vbCrLf
        strsql += " (select a.studynum,a.name,isnull(d.id,0) as id,b.id as classcourseid,b.termyear,b.termdate,c.course,isnull(d.grade,0) as grade from tb_student a " & vbCrLf
        strsql += " left join tb_classandcourseandterm b on a.classid=b.classid and b.termyear=@termyear and b.termdate=@termdate" & vbCrLf
        strsql += " left join tb_course c on b.courseid=c.id " & vbCrLf
        strsql += " left join tb_studygrade d on d.classcourseid=b.id and a.studynum=d.studynum " & vbCrLf
        ' A class course with no grade record counts as failed, because its grade is taken as 0;
        ' the empty row of a term with no class course counts for nothing.
        ' The pass mark is 60, so 59 fails and 60 passes.
        strsql += " where a.studynum=@studynum and b.id is not null and isnull(d.grade,0)<60) as m" & vbCrLf
        dst = SqlHelper.ExecuteDataset(ClsPublic.StrConn, CommandType.Text, strsql, _
            New SqlClient.SqlParameter("@termyear", If(strTermyear, "")), _
            New SqlClient.SqlParameter("@termdate", If(strterm, "")), _
            New SqlClient.SqlParameter("@studynum", If(strNum, "")))
        ' An aggregate without group by yields exactly one row, so this branch is taken, and a
        ' student with no failures gets "0" from the count.
        If dst.Tables(0).Rows.Count > 0 Then
            Return IIf(IsDBNull(dst.Tables(0).Rows(0)("nopass").ToString.Trim), "0", dst.Tables(0).Rows(0)("nopass").ToString.Trim)
        Else
            Return 0
        End If
    End Function
End Class
