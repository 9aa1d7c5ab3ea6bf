' Manages tb_ClassAndCourseAndTerm rows, each assigning a course to a class for a term year and
' term, with a teacher and phone. An instance is filled through its properties and written by
' saveCourseClass. The shared functions list, test for and delete rows without an instance. A
' row's id is the classcourseid that grade rows in tb_studygrade join on.
Imports Microsoft.VisualBasic

Public Class courseclass

    Private _courseid As Integer
    ''' <summary>
    ''' Holds the course name that getCourseClasses reads from tb_course; saveCourseClass writes
    ''' only _courseid.
    ''' </summary>
    Private _course As String
    Private _classid As Integer
    Private _termyear As String
    Private _termdate As String
    Private _teacher As String
    Private _telphone As String

    Public Property courseid() As Integer
        Get
            Return Me._courseid
        End Get
        Set(ByVal value As Integer)
            Me._courseid = value
        End Set
    End Property

    Public Property course() As String
        Get
            Return Me._course
        End Get
        Set(ByVal value As String)
            Me._course = value
        End Set
    End Property

    Public Property classid() As Integer
        Get
            Return Me._classid
        End Get
        Set(ByVal value As Integer)
            Me._classid = value
        End Set
    End Property

    Public Property termyear() As String
        Get
            Return Me._termyear
        End Get
        Set(ByVal value As String)
            Me._termyear = value
        End Set
    End Property

    Public Property termdate() As String
        Get
            Return Me._termdate
        End Get
        Set(ByVal value As String)
            Me._termdate = value
        End Set
    End Property

    Public Property teacher() As String
        Get
            Return Me._teacher
        End Get
        Set(ByVal value As String)
            Me._teacher = value
        End Set
    End Property

    Public Property telphone() As String
        Get
            Return Me._telphone
        End Get
        Set(ByVal value As String)
            Me._telphone = value
        End Set
    End Property
    ''' <summary>
    ''' Inserts a new assignment, sending Nothing strings as empty strings. No check for an
    ''' identical row is made here; IsExistCourseClass can test for one first.
    ''' </summary>
    Public Sub saveCourseClass()
        Dim strsql As String = ""
        strsql = " insert into tb_ClassAndCourseAndTerm(courseid,classid,termyear,termdate,teacher,telphone)"
        strsql += " values(@courseid,@classid,@termyear,@termdate,@teacher,@telphone) "
        SqlHelper.ExecuteNonQuery(ClsPublic.StrConn, CommandType.Text, strsql, _
            New SqlClient.SqlParameter("@courseid", Me._courseid), _
            New SqlClient.SqlParameter("@classid", Me._classid), _
            New SqlClient.SqlParameter("@termyear", If(Me._termyear, "")), _
            New SqlClient.SqlParameter("@termdate", If(Me._termdate, "")), _
            New SqlClient.SqlParameter("@teacher", If(Me._teacher, "")), _
            New SqlClient.SqlParameter("@telphone", If(Me._telphone, "")))
    End Sub
    ''' <summary>
    ''' Deletes the assignment by id. Grade rows pointing at it stay in tb_studygrade but no longer
    ''' match the joins in StudentGrades, so they drop out of its lists and averages.
    ''' </summary>
    Public Shared Sub DeleteCourseClass(ByVal strId As String)
        Dim strsql As String = ""
        strsql = " delete from tb_ClassAndCourseAndTerm "
        strsql = strsql & " where id=@id"
        SqlHelper.ExecuteNonQuery(ClsPublic.StrConn, CommandType.Text, strsql, _
            New SqlClient.SqlParameter("@id", If(strId, "")))
    End Sub
    ''' <summary>
    ''' Lists every assignment with its course name, or '' when the course id matches no tb_course
    ''' row.
    ''' </summary>
    Public Shared Function getCourseClasses() As DataSet
        Dim strsql As String = ""
        strsql = " select a.*,isnull(c.course,'') as course from tb_ClassAndCourseAndTerm a "
        strsql += " left join tb_class b on a.classid=b.classid "
        strsql += " left join tb_course c on a.courseid=c.id "
        Return SqlHelper.ExecuteDataset(ClsPublic.StrConn, CommandType.Text, strsql)
    End Function
    ''' <summary>
    ''' Returns the same listing for one class only.
    ''' </summary>
    Public Shared Function getCourseClasses(ByVal strClassid As String) As DataSet
        Dim strsql As String = ""
        strsql = " select a.*,isnull(c.course,'') as course from tb_ClassAndCourseAndTerm a "
        strsql += " left join tb_class b on a.classid=b.classid "
        strsql += " left join tb_course c on a.courseid=c.id "
        strsql += " where a.classid=@classid"
        Return SqlHelper.ExecuteDataset(ClsPublic.StrConn, CommandType.Text, strsql, _
            New SqlClient.SqlParameter("@classid", If(strClassid, "")))
    End Function

    ''' <summary>
    ''' Returns True when an assignment matches all five values, so the same course, class and term
    ''' with another teacher counts as a different row. All values are passed as text, and the
    ''' reader is closed before returning.
    ''' </summary>
    Public Shared Function IsExistCourseClass(ByVal strCourseId As String, ByVal strclassid As String, ByVal strTermY As String, ByVal strTermD As String, ByVal strTeacher As String) As Boolean
        Dim blopen As Boolean = False
        Dim strsql As String = ""
        strsql = "select * from tb_ClassAndCourseAndTerm "
        strsql += " where courseid=@courseid and classid=@classid"
        strsql += " and termyear=@termyear and termdate=@termdate and teacher=@teacher"
        Dim dr As SqlClient.SqlDataReader = SqlHelper.ExecuteReader(ClsPublic.StrConn, CommandType.Text, strsql, _
            New SqlClient.SqlParameter("@courseid", If(strCourseId, "")), _
            New SqlClient.SqlParameter("@classid", If(strclassid, "")), _
            New SqlClient.SqlParameter("@termyear", If(strTermY, "")), _
            New SqlClient.SqlParameter("@termdate", If(strTermD, "")), _
            New SqlClient.SqlParameter("@teacher", If(strTeacher, "")))
        If dr.Read Then
            blopen = True
        End If
        dr.Close()
        Return blopen
    End Function
End Class
