' Reads and writes course names in tb_course through SqlHelper. An instance holds one id and name
' and can insert, rename or reload it, while shared methods list all courses, delete one by id, or
' test whether a name already exists.
Imports Microsoft.VisualBasic
Imports System.Data
Imports System.Data.SqlClient

Public Class CourseInfo
    Private _id As Integer
    Private _course As String

    Sub New()

    End Sub

    ''' <summary>
    ''' Loads the course with this id; if none matches, _id stays 0 and _course stays Nothing.
    ''' </summary>
    Sub New(ByVal strId As String)
        getCourse(strId)
    End Sub

    Public Property id() As Integer
        Get
            Return _id
        End Get
        Set(ByVal value As Integer)
            _id = value
        End Set
    End Property

    Public Property course() As String
        Get
            Return _course
        End Get
        Set(ByVal value As String)
            _course = value
        End Set
    End Property

    ''' <summary>
    ''' 增加课程信息
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub saveCourse()
        ' Inserts only the name; _id is not written and is not updated by the insert, and a null
        ' name is stored as an empty string.
        Dim strSql As String = ""
        strSql = " insert into tb_course(course)"
        strSql += " values(@course) "
        SqlHelper.ExecuteNonQuery(ClsPublic.StrConn, CommandType.Text, strSql,
            New SqlParameter("@course", If(_course, "")))
    End Sub

    ''' <summary>
    ''' 更新课程信息
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub UpdateCourse()
        ' Renames the row whose id equals _id, so _id must first hold an existing course id, for
        ' example one loaded by getCourse.
        Dim strSql As String = ""
        strSql = " update tb_course set course=@course where id=@id"
        SqlHelper.ExecuteNonQuery(ClsPublic.StrConn, CommandType.Text, strSql,
            New SqlParameter("@course", If(_course, "")),
            New SqlParameter("@id", _id))
    End Sub

    ''' <summary>
    ''' 删除课程信息
    ''' </summary>
    ''' <param name="strId"></param>
    ''' <remarks></remarks>
    Public Shared Sub DeleteCourse(ByVal strId As String)
        Dim strSql As String = ""
        strSql = " delete from tb_course "
        strSql += " where id=@strId"
        SqlHelper.ExecuteNonQuery(ClsPublic.StrConn, CommandType.Text, strSql,
            New SqlParameter("@strId", If(strId, "")))
    End Sub

    ''' <summary>
    ''' 获取所有课程信息
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function getCourses() As DataSet
        ' Returns all courses with no ordering.
        Dim ds As DataSet = Nothing
        Dim strSql As String = ""
        strSql = "select * from tb_course "
        ds = SqlHelper.ExecuteDataset(ClsPublic.StrConn, CommandType.Text, strSql)
        Return ds
    End Function

    ''' <summary>
    ''' 获取指定课程信息
    ''' </summary>
    ''' <param name="strId"></param>
    ''' <remarks></remarks>
    Public Sub getCourse(ByVal strId As String)
        ' Public, so it can also reload an existing instance; when no row matches, the fields keep
        ' whatever values they already had.
        Dim objread As SqlDataReader
        Dim strSql As String = ""
        strSql = "select * from tb_course where id=@strId"
        objread = SqlHelper.ExecuteReader(ClsPublic.StrConn, CommandType.Text, strSql,
            New SqlParameter("@strId", If(strId, "")))
        If objread.Read Then
            _id = CInt(objread("id"))
            _course = objread("course").ToString.Trim
        End If
        objread.Close()
    End Sub


    ''' <summary>
    ''' 是否已经存在该值
    ''' </summary>
    ''' <param name="strCourse"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function IsExistCourse(ByVal strCourse As String) As Boolean
        ' Returns True as soon as one row has exactly this name, and a null argument is tested as
        ' an empty string. saveCourse does not call it, so any duplicate check before inserting is
        ' left to the caller.
        Dim objread As SqlDataReader
        Dim bFlag As Boolean = False
        Dim strSql As String = ""
        strSql = "select * from tb_course where course=@strCourse"
        objread = SqlHelper.ExecuteReader(ClsPublic.StrConn, CommandType.Text, strSql,
            New SqlParameter("@strCourse", If(strCourse, "")))
        If objread.Read Then
            bFlag = True
        End If
        objread.Close()
        Return bFlag
    End Function

End Class
