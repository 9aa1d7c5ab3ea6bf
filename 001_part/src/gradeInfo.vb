Imports Microsoft.VisualBasic
Imports System.Data
Imports System.Data.SqlClient


''' <summary>
''' Holds one tb_grade row and its specialty name. Instance methods read and write that row through
''' the private fields, while the shared methods work on all rows or on an id without an instance.
''' </summary>
Public Class gradeInfo

    Sub New()
        MyBase.New()
    End Sub
    ''' <summary>
    ''' The untyped parameter is converted to a string and loaded through getGrade. When no grade
    ''' matches, the properties keep their defaults of 0 and Nothing.
    ''' </summary>
    Sub New(ByVal gradeid)
        getGrade(CType(gradeid, String))
    End Sub
#Region "属性"
    Private _gradeid As Integer
    Public Property gradeid() As Integer
        Get
            Return _gradeid
        End Get
        Set(ByVal Value As Integer)
            _gradeid = Value
        End Set
    End Property

    Private _gradename As String
    Public Property gradename() As String
        Get
            Return _gradename
        End Get
        Set(ByVal Value As String)
            _gradename = Value
        End Set
    End Property

    Private _specialty As String
    Public Property specialty() As String
        Get
            Return _specialty
        End Get
        Set(ByVal Value As String)
            _specialty = Value
        End Set
    End Property

    Private _specialid As Integer
    Public Property specialid() As Integer
        Get
            Return _specialid
        End Get
        Set(ByVal Value As Integer)
            _specialid = Value
        End Set
    End Property
#End Region
    ''' <summary>
    ''' Returns all grades with their specialty name, ordered by specialid. A grade whose specialid
    ''' has no tb_specialty row still appears, with a null specialty.
    ''' </summary>
    Public Shared Function getGrades() As DataSet
        Dim ds As DataSet
        Dim strsql As String = ""
        strsql = " select a.*,b.specialty from tb_grade a "
        strsql = strsql & " left join tb_specialty b on b.id=a.specialid order by a.specialid "
        ds = SqlHelper.ExecuteDataset(ClsPublic.StrConn, CommandType.Text, strsql)
        Return ds
    End Function
    ''' <summary>
    ''' Overload limited to one specialid, which is passed as a quoted literal and compared with
    ''' a.specialid.
    ''' </summary>
    Public Shared Function getGrades(ByVal specialid As String) As DataSet
        Dim ds As DataSet
        Dim strsql As String = ""
        strsql = " select a.*,b.specialty from tb_grade a "
        strsql = strsql & " left join tb_specialty b on b.id=a.specialid  "
        strsql = strsql & " where a.specialid='" & Replace(specialid, "'", "''") & "'"
        ds = SqlHelper.ExecuteDataset(ClsPublic.StrConn, CommandType.Text, strsql)
        Return ds
    End Function
    ''' <summary>
    ''' Inserts gradename and specialid from the current fields; gradeid is not written. Nothing
    ''' here checks for duplicates, so IsExistGrade is the check to run first.
    ''' </summary>
    Public Sub saveGrade()
        Dim strsql As String = ""
        strsql = " insert into tb_grade(gradename,specialid)"
        strsql = strsql & " values('" & Replace(_gradename, "'", "''") & "','" & _specialid & "') "
        SqlHelper.ExecuteNonQuery(ClsPublic.StrConn, CommandType.Text, strsql)
    End Sub
    ''' <summary>
    ''' Changes only the name. The row is picked by _gradeid, so the instance must already carry a
    ''' gradeid, for example one loaded by getGrade.
    ''' </summary>
    Public Sub UpdateGrade()
        Dim strsql As String = ""
        strsql = " update tb_grade set gradename='" & Replace(_gradename, "'", "''") & "' where gradeid='" & _gradeid & "'"
        SqlHelper.ExecuteNonQuery(ClsPublic.StrConn, CommandType.Text, strsql)
    End Sub
    ''' <summary>
    ''' Deletes by id without loading the object first.
    ''' </summary>
    Public Shared Sub DeleteGrade(ByVal strId As String)
        Dim strsql As String = ""
        strsql = " delete from tb_grade "
        strsql = strsql & " where gradeid='" & Replace(strId, "'", "''") & "'"
        SqlHelper.ExecuteNonQuery(ClsPublic.StrConn, CommandType.Text, strsql)
    End Sub
    ''' <summary>
    ''' Fills all four fields from the first matching row. A missing specialty reads as an empty
    ''' string, because ToString on a database null returns one.
    ''' </summary>
    Public Sub getGrade(ByVal strId As String)
        Dim dr As SqlDataReader
        Dim strsql As String = ""
        strsql = " select a.*,b.specialty from tb_grade a "
        strsql = strsql & " left join tb_specialty b on b.id=a.specialid  "
        strsql = strsql & " where a.gradeid='" & Replace(strId, "'", "''") & "'"
        dr = SqlHelper.ExecuteReader(ClsPublic.StrConn, CommandType.Text, strsql)
        If dr.Read Then
            _gradeid = CType(dr("gradeid"), Integer)
            _gradename = dr("gradename").ToString.Trim
            _specialty = dr("specialty").ToString.Trim
            _specialid = CType(dr("specialid"), Integer)
        End If
        dr.Close()
    End Sub
    ''' <summary>
    ''' Returns true when a grade with the same name exists under the same specialid. The joined
    ''' specialty column does not affect the result.
    ''' </summary>
    Public Function IsExistGrade() As Boolean
        Dim dr As SqlDataReader
        Dim Isexist As Boolean = False
        Dim strSql As String = ""
        strSql = " select a.gradeid,a.gradename,b.specialty from tb_grade a "
        strSql = strSql & " left join tb_specialty b on b.id=a.specialid "
        strSql = strSql & " where a.gradename='" & Replace(_gradename, "'", "''") & "' and a.specialid=" & _specialid
        dr = SqlHelper.ExecuteReader(ClsPublic.StrConn, CommandType.Text, strSql)
        If dr.Read Then
            Isexist = True
        End If
        dr.Close()
        Return Isexist
    End Function
End Class
