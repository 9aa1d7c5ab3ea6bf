Imports Microsoft.VisualBasic
Imports System.Data
Imports System.Data.SqlClient


''' <summary>
''' Holds one tb_nation row, its id and name. Instance methods act on the fields, and the shared
''' methods act on all rows or on an id.
''' </summary>
Public Class nationInfo

    Sub New()
        MyBase.New()
    End Sub
    ''' <summary>
    ''' Loads the row for this id through getNation. A missing id leaves id at 0 and nation as
    ''' Nothing.
    ''' </summary>
    Sub New(ByVal id As Integer)
        getNation(CType(id, String))
    End Sub

#Region "属性"
    Private _id As Integer
    Public Property id() As Integer
        Get
            Return _id
        End Get
        Set(ByVal Value As Integer)
            _id = Value
        End Set
    End Property

    Private _nation As String
    Public Property nation() As String
        Get
            Return _nation
        End Get
        Set(ByVal Value As String)
            _nation = Value
        End Set
    End Property
#End Region

    ''' <summary>
    ''' Returns every nation row, ordered by id.
    ''' </summary>
    Public Shared Function getNations() As DataSet
        Dim ds As DataSet
        Dim strsql As String = ""
        strsql = "select * from tb_nation order by id "
        ds = SqlHelper.ExecuteDataset(ClsPublic.StrConn, CommandType.Text, strsql)
        Return ds
    End Function
    ''' <summary>
    ''' Inserts only the name; id is not written here.
    ''' </summary>
    Public Sub saveNation()
        Dim strsql As String = ""
        strsql = " insert into tb_nation(nation)"
        strsql = strsql & " values('" & Replace(_nation, "'", "''") & "') "
        SqlHelper.ExecuteNonQuery(ClsPublic.StrConn, CommandType.Text, strsql)
    End Sub
    ''' <summary>
    ''' Renames the row identified by _id, so the instance must already hold that id.
    ''' </summary>
    Public Sub UpdateNation()
        Dim strsql As String = ""
        strsql = " update tb_nation set nation='" & Replace(_nation, "'", "''") & "' where id='" & _id & "'"
        SqlHelper.ExecuteNonQuery(ClsPublic.StrConn, CommandType.Text, strsql)
    End Sub
    Public Shared Sub DeleteNation(ByVal strId As String)
        Dim strsql As String = ""
        strsql = " delete from tb_nation "
        strsql = strsql & " where id='" & Replace(strId, "'", "''") & "'"
        SqlHelper.ExecuteNonQuery(ClsPublic.StrConn, CommandType.Text, strsql)
    End Sub
    ''' <summary>
    ''' Reads the first matching row into the fields. With no match, the fields keep whatever values
    ''' they had before.
    ''' </summary>
    Public Sub getNation(ByVal strId As String)
        Dim dr As SqlDataReader
        Dim strsql As String = ""
        strsql = "select * from tb_nation where id='" & Replace(strId, "'", "''") & "'"
        dr = SqlHelper.ExecuteReader(ClsPublic.StrConn, CommandType.Text, strsql)
        If dr.Read Then
            _id = CType(dr("id"), Integer)
            _nation = dr("nation").ToString.Trim
        End If
        dr.Close()
    End Sub
    ''' <summary>
    ''' Returns true when any row already has exactly this name, regardless of id. Renaming a row to
    ''' its current name therefore also reports true.
    ''' </summary>
    Public Function IsExistNation() As Boolean
        Dim dr As SqlDataReader
        Dim Isexist As Boolean = False
        Dim strSql As String = ""
        strSql = "select * from tb_nation where nation='" & Replace(_nation, "'", "''") & "'"
        dr = SqlHelper.ExecuteReader(ClsPublic.StrConn, CommandType.Text, strSql)
        If dr.Read Then
            Isexist = True
        End If
        dr.Close()
        Return Isexist
    End Function
End Class
