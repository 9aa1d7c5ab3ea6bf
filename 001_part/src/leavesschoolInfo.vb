' Records student leave in tb_leave. An instance is filled through its properties and inserted
' with saveLeave, while shared methods delete a record by id or list records for one student or
' one class. Both list methods join tb_student to add the student's name, and there is no method
' here that changes a saved record.
Imports Microsoft.VisualBasic
Imports System.Data
Imports System.Data.SqlClient

Public Class LeavesSchoolInfo
    Private _id As Integer
    Private _studynum As String     '学号
    ''' <summary>
    ''' Date fields start at Date.MinValue, so a leave saved without setting them stores 0001-01-01.
    ''' </summary>
    Private _starttime As Date      '开始时间
    Private _endtime As Date        '截止时间
    Private _reason As String       '原因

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

    Public Property starttime() As Date
        Get
            Return _starttime
        End Get
        Set(ByVal value As Date)
            _starttime = value
        End Set
    End Property

    Public Property endtime() As Date
        Get
            Return _endtime
        End Get
        Set(ByVal value As Date)
            _endtime = value
        End Set
    End Property

    Public Property reason() As String
        Get
            Return _reason
        End Get
        Set(ByVal value As String)
            _reason = value
        End Set
    End Property

    ''' <summary>
    ''' 增加请假记录
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub saveLeave()
        ' The id column is not inserted, and _id is not set by the save.
        Dim strSql As String = ""
        strSql = " insert into tb_leave(studynum,starttime,endtime,reason)"
        strSql += " values(@studynum,@starttime,@endtime,@reason) "
        ' The dates are sent as yyyy-MM-dd text, whatever the current culture. A null studynum or
        ' reason is stored as an empty string.
        SqlHelper.ExecuteNonQuery(ClsPublic.StrConn, CommandType.Text, strSql,
            New SqlParameter("@studynum", If(_studynum, "")),
            New SqlParameter("@starttime", _starttime.ToString("yyyy-MM-dd", Globalization.CultureInfo.InvariantCulture)),
            New SqlParameter("@endtime", _endtime.ToString("yyyy-MM-dd", Globalization.CultureInfo.InvariantCulture)),
            New SqlParameter("@reason", If(_reason, "")))
    End Sub

    ''' <summary>
    ''' 删除请假记录
    ''' </summary>
    ''' <param name="strId"></param>
    ''' <remarks></remarks>
    Public Shared Sub DeleteLeave(ByVal strId As String)
        ' The id is passed as text, with Nothing sent as an empty string.
        Dim strSql As String = ""
        strSql = " delete from tb_leave "
        strSql += " where id=@strId"
        SqlHelper.ExecuteNonQuery(ClsPublic.StrConn, CommandType.Text, strSql,
            New SqlParameter("@strId", If(strId, "")))
    End Sub

    ''' <summary>
    ''' 获取请假记录信息集
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function getLeaves(ByVal studynum As String) As DataSet
        ' The left join keeps leave records whose study number has no student row, and for those
        ' the name comes back as an empty string.
        Dim ds As DataSet = Nothing
        Dim strSql As String = ""
        strSql = " select a.*,isnull(b.name,'') as name from tb_leave a "
        strSql += " left join tb_student b on a.studynum=b.studynum "
        strSql += " where a.studynum=@studynum"

        ds = SqlHelper.ExecuteDataset(ClsPublic.StrConn, CommandType.Text, strSql,
            New SqlParameter("@studynum", If(studynum, "")))
        Return ds
    End Function

    ''' <summary>
    ''' 获取班级的请假记录
    ''' </summary>
    ''' <param name="classid"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function getclassLeaves(ByVal classid As String) As DataSet
        ' Because the filter is on the student's classid, leave records with no matching student
        ' are left out; ordering by study number keeps each student's records together.
        Dim ds As DataSet = Nothing
        Dim strSql As String = ""
        strSql = " select a.*,isnull(b.name,'') as name from tb_leave a "
        strSql += " left join tb_student b on a.studynum=b.studynum "
        strSql += " where b.classid=@classid "
        strSql += " order by a.studynum "
        ds = SqlHelper.ExecuteDataset(ClsPublic.StrConn, CommandType.Text, strSql,
            New SqlParameter("@classid", If(classid, "")))
        Return ds
    End Function

End Class
