' Stores attendance marks in tb_signin, one row per student, sign-in type, week, school year and
' term. saveSignIn inserts a row, and UpdateSignIn changes only its mark, chosen by id. The two
' getSignIns overloads build a grid from tb_paras that pairs every sign-in type, or one chosen
' type, with every week, filling in the stored mark where a record exists; cells with no record
' show id 0. IsExistSignIn reports whether a student has any record at all for a given year and
' term.
Imports Microsoft.VisualBasic
Imports System.Data
Imports System.Data.SqlClient

Public Class SigninInfo
    Private _id As Integer
    Private _studynum As String     '学号
    Private _type As String         '类型
    Private _week As String         '周次
    ''' <summary>
    ''' The only column UpdateSignIn changes; the other fields cannot be changed by any method here
    ''' once a row is inserted.
    ''' </summary>
    Private _mark As Integer        '出勤应得分
    Private _termyear As String     '学年
    Private _term As String         '学期

    Public Property id() As Integer
        Get
            Return _id
        End Get
        Set(ByVal value As Integer)
            _id = value
        End Set
    End Property

    Public Property studynum() As String
        Get
            Return _studynum
        End Get
        Set(ByVal value As String)
            _studynum = value
        End Set
    End Property

    Public Property type() As String
        Get
            Return _type
        End Get
        Set(ByVal value As String)
            _type = value
        End Set
    End Property

    Public Property week() As String
        Get
            Return _week
        End Get
        Set(ByVal value As String)
            _week = value
        End Set
    End Property

    Public Property mark() As Integer
        Get
            Return _mark
        End Get
        Set(ByVal value As Integer)
            _mark = value
        End Set
    End Property

    Public Property termyear() As String
        Get
            Return _termyear
        End Get
        Set(ByVal value As String)
            _termyear = value
        End Set
    End Property

    Public Property term() As String
        Get
            Return _term
        End Get
        Set(ByVal value As String)
            _term = value
        End Set
    End Property

    ''' <summary>
    ''' 增加签到记录
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub saveSignIn()
        ' Inserts one record; _id is not written and is not updated by the save, and null strings
        ' are stored as empty strings.
        Dim strSql As String = ""
        strSql = " insert into tb_signin(studynum,type,week,mark,termyear,term)"
        strSql += " values(@studynum,@type,@week,@mark,@termyear,@term) "
        SqlHelper.ExecuteNonQuery(ClsPublic.StrConn, CommandType.Text, strSql,
            New SqlParameter("@studynum", If(_studynum, "")),
            New SqlParameter("@type", If(_type, "")),
            New SqlParameter("@week", If(_week, "")),
            New SqlParameter("@mark", _mark),
            New SqlParameter("@termyear", If(_termyear, "")),
            New SqlParameter("@term", If(_term, "")))
    End Sub


    ''' <summary>
    ''' 更新签到记录
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub UpdateSignIn()
        ' Changes only mark for the row whose id equals _id, so _id must first be set to a real
        ' record id, such as a non-zero id from a getSignIns row.
        Dim strSql As String = ""
        strSql = " update tb_signin set mark=@mark "
        strSql += " where id=@id"
        SqlHelper.ExecuteNonQuery(ClsPublic.StrConn, CommandType.Text, strSql,
            New SqlParameter("@mark", _mark),
            New SqlParameter("@id", _id))
    End Sub

    ''' <summary>
    ''' 删除签到记录
    ''' </summary>
    ''' <param name="strId"></param>
    ''' <remarks></remarks>
    Public Shared Sub DeleteSignIn(ByVal strId As String)
        ' The id is passed as text, with Nothing sent as an empty string.
        Dim strSql As String = ""
        strSql = " delete from tb_signin "
        strSql += " where id=@strId"
        SqlHelper.ExecuteNonQuery(ClsPublic.StrConn, CommandType.Text, strSql,
            New SqlParameter("@strId", If(strId, "")))
    End Sub

    ''' <summary>
    ''' 获取签到记录信息集
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function getSignIns(ByVal studynum As String, ByVal strStart As String, ByVal strTerm As String) As DataSet
        Dim ds As DataSet = Nothing
        Dim strsql As String = ""
        ' Joins the student to every tb_paras row of type 'signtype' and every row of type 'week'
        ' with no condition linking them, giving one row per type-and-week pair; for example, 2
        ' sign-in types and 18 weeks give 36 rows for one student.
        strsql = "select a.studynum,a.name,isnull(d.id,0) as id,isnull(b.content,'') as signtype,"
        strsql += " isnull(c.content,'') as signweek,isnull(d.mark,0) as mark from tb_student a "
        strsql += " left join tb_paras b on b.type='signtype' "
        strsql += " left join tb_paras c on c.type='week' "

        '取条件信息
        strsql += " left join tb_signin d on rtrim(d.week)=rtrim(c.content) "
        ' A tb_signin row fills a cell only when week (compared without trailing spaces), year,
        ' term, student and type all match; otherwise id and mark come back as 0 while the type
        ' and week names still show.
        strsql += " and d.termyear=@strStart  and d.term=@strTerm "
        strsql += " and a.studynum=d.studynum and b.content=d.type"
        strsql += " where a.studynum=@studynum "
        ' Rows follow the week parameters' id order; the order of types within a week is not fixed
        ' by this clause.
        strsql += " order by c.id "

        ds = SqlHelper.ExecuteDataset(ClsPublic.StrConn, CommandType.Text, strsql,
            New SqlParameter("@strStart", If(strStart, "")),
            New SqlParameter("@strTerm", If(strTerm, "")),
            New SqlParameter("@studynum", If(studynum, "")))
        Return ds
    End Function

    ''' <summary>
    ''' 根据签到类型获取签到记录信息集
    ''' </summary>
    ''' <returns></returns>
    ''' <param name="strType">签到类型</param>
    ''' <remarks></remarks>
    Public Shared Function getSignIns(ByVal studynum As String, ByVal strType As String, ByVal strStart As String, ByVal strTerm As String) As DataSet
        ' Builds the same grid limited to one sign-in type, giving at most one row per week for
        ' each matching type parameter.
        Dim ds As DataSet = Nothing
        Dim strsql As String = ""
        strsql = "select a.studynum,a.name,isnull(d.id,0) as id,isnull(b.content,'') as signtype,"
        strsql += " isnull(c.content,'') as signweek,isnull(d.mark,0) as mark from tb_student a "
        ' If strType matches no 'signtype' parameter, b's columns are null, signtype comes back as
        ' '', and no tb_signin row can match, so every week shows id 0 and mark 0.
        strsql += " left join tb_paras b on b.type='signtype' and b.content=@strType"
        strsql += " left join tb_paras c on c.type='week' "

        '取条件信息
        strsql += " left join tb_signin d on rtrim(d.week)=rtrim(c.content) "
        strsql += " and d.termyear=@strStart  and d.term=@strTerm "
        strsql += " and a.studynum=d.studynum and b.content=d.type"
        ' There is no ORDER BY here, so the order of the weeks is left to the database.
        strsql += " where a.studynum=@studynum "

        ds = SqlHelper.ExecuteDataset(ClsPublic.StrConn, CommandType.Text, strsql,
            New SqlParameter("@strType", If(strType, "")),
            New SqlParameter("@strStart", If(strStart, "")),
            New SqlParameter("@strTerm", If(strTerm, "")),
            New SqlParameter("@studynum", If(studynum, "")))
        Return ds
    End Function

    ''' <summary>
    ''' 是否已经有该学生的该学段的出勤记录
    ''' </summary>
    ''' <param name="studynum"></param>
    ''' <param name="strStart"></param>
    ''' <param name="strTerm"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function IsExistSignIn(ByVal studynum As String, ByVal strStart As String, ByVal strTerm As String) As Boolean
        ' Returns True if the student has any record for this year and term, whatever its type or
        ' week; it reads only the first row.
        Dim objread As SqlDataReader
        Dim bFlag As Boolean = False
        Dim strsql As String = ""
        strsql = "select * from tb_signin where studynum=@studynum and termyear=@strStart and term=@strTerm"
        objread = SqlHelper.ExecuteReader(ClsPublic.StrConn, CommandType.Text, strsql,
            New SqlParameter("@studynum", If(studynum, "")),
            New SqlParameter("@strStart", If(strStart, "")),
            New SqlParameter("@strTerm", If(strTerm, "")))
        If objread.Read Then
            bFlag = True
        End If
        objread.Close()
        Return bFlag
    End Function
End Class
