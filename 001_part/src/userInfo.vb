Imports Microsoft.VisualBasic
Imports System.Data
Imports System.Data.SqlClient

''' <summary>
''' Holds one tb_admin account plus its class, grade and specialty names. getUser fills it, saveUser
''' and UpdateUser write it back, and the shared members act on all accounts or by adm_id.
''' </summary>
Public Class UserInfo

    Sub New()
        MyBase.New()
    End Sub
    Public Sub New(ByVal username As String)
    End Sub

#Region "属性"
    Private _UserId As Integer
    Public Property Userid() As Integer
        Get
            Return _UserId
        End Get
        Set(ByVal Value As Integer)
            _UserId = Value
        End Set
    End Property

    Private _UserName As String
    Public Property UserName() As String
        Get
            Return _UserName
        End Get
        Set(ByVal Value As String)
            _UserName = Value
        End Set
    End Property

    Private _Userpassword As String
    Public Property UserPassword() As String
        Get
            Return _Userpassword
        End Get
        Set(ByVal Value As String)
            _Userpassword = Value
        End Set
    End Property

    Private _realname As String
    Public Property realname() As String
        Get
            Return _realname
        End Get
        Set(ByVal Value As String)
            _realname = Value
        End Set
    End Property

    Private _address As String
    Public Property address() As String
        Get
            Return _address
        End Get
        Set(ByVal Value As String)
            _address = Value
        End Set
    End Property
    Private _author As String
    Public Property author() As String
        Get
            Return _author
        End Get
        Set(ByVal Value As String)
            _author = Value
        End Set
    End Property
    Private _classid As Integer
    Public Property classid() As Integer
        Get
            Return _classid
        End Get
        Set(ByVal Value As Integer)
            _classid = Value
        End Set
    End Property
    Private _classname As String
    Public Property classname() As String
        Get
            Return _classname
        End Get
        Set(ByVal Value As String)
            _classname = Value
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

    Private _gradeid As Integer
    Public Property gradeid() As Integer
        Get
            Return _gradeid
        End Get
        Set(ByVal Value As Integer)
            _gradeid = Value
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
    ''' Compares the given name and password directly with the username and pwd columns. A matching
    ''' row gives 1 and anything else gives 4. The object's own fields are neither read nor filled.
    ''' </summary>
    Public Function login(ByVal username As String, ByVal userpassword As String) As Integer
        Dim dr As SqlDataReader
        Dim retResult As Integer
        Dim strSql As String = "select * from tb_admin where username='" + Replace(username, "'", "''") + "' and pwd='" + Replace(userpassword, "'", "''") + "'"
        dr = SqlHelper.ExecuteReader(ClsPublic.StrConn, CommandType.Text, strSql)
        If dr.Read() Then
            retResult = 1 '-用户存在                     
        Else
            retResult = 4  '-用户不存
        End If
        dr.Close()
        Return retResult
    End Function

    ''' <summary>
    ''' Writes the new pwd to every row with this username. It returns True whenever the statement
    ''' runs, including when no row matched, and False only when the call throws.
    ''' </summary>
    Public Function Changepassword(ByVal pwd As String, ByVal username As String) As Boolean
        Dim strSql As String
        Try
            strSql = "update tb_admin set pwd='" + Replace(pwd, "'", "''") + "' where username='" + Replace(username, "'", "''") + "'"
            SqlHelper.ExecuteNonQuery(ClsPublic.StrConn, CommandType.Text, strSql)
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Returns all accounts except the one named admin, with class, grade and specialty names from
    ''' three left joins. A missing name comes back as an empty string, and a missing gradeid or
    ''' specialid as null.
    ''' </summary>
    Public Shared Function getUsers() As DataSet
        Dim ds As DataSet
        Dim strsql As String = ""
        strsql = " select a.*,isnull(b.classname,'') as classname,b.gradeid,b.specialid, "
        strsql = strsql & " isnull(c.gradename,'') as gradename,isnull(d.specialty,'') as specialty "
        strsql = strsql & " from tb_admin a"
        strsql = strsql & " left join tb_class b on a.classid=b.classid "
        strsql = strsql & " left join tb_grade c on c.gradeid=b.gradeid "
        strsql = strsql & " left join tb_specialty d on d.id=b.specialid "
        strsql = strsql & " where a.username<>'admin'"
        ds = SqlHelper.ExecuteDataset(ClsPublic.StrConn, CommandType.Text, strsql)
        Return ds
    End Function
    ''' <summary>
    ''' Inserts username, password, real name, address, class id and author from the fields; adm_id
    ''' is not written. The matching existence check is IsExistUser.
    ''' </summary>
    Public Sub saveUser()
        Dim strsql As String = ""
        strsql = " insert into tb_admin(username,pwd,realname,address,classid,author)"
        strsql = strsql & " values('" & Replace(_UserName, "'", "''") & "','" & Replace(_Userpassword, "'", "''") & "','" & Replace(_realname, "'", "''") & "',"
        ' classid is written as a quoted literal, although the field is an integer.
        strsql = strsql & "'" & Replace(_address, "'", "''") & "','" & _classid & "','" & Replace(_author, "'", "''") & "') "
        SqlHelper.ExecuteNonQuery(ClsPublic.StrConn, CommandType.Text, strsql)
    End Sub
    ''' <summary>
    ''' Changes only realname and address. The username is the key, so it cannot be renamed here.
    ''' </summary>
    Public Sub UpdateUser()
        Dim strsql As String = ""
        strsql = " update tb_admin set realname='" & Replace(_realname, "'", "''") & "',address='" & Replace(_address, "'", "''") & "'"
        strsql = strsql & " where username='" & Replace(_UserName, "'", "''") & "'"
        SqlHelper.ExecuteNonQuery(ClsPublic.StrConn, CommandType.Text, strsql)
    End Sub
    ''' <summary>
    ''' Sets the password of the account with this adm_id back to a fixed literal value.
    ''' </summary>
    Public Shared Sub pwdReset(ByVal strid As String)
        Dim strsql As String = ""
        strsql = " update tb_admin set pwd='123456' "
        strsql = strsql & " where adm_id='" & Replace(strid, "'", "''") & "'"
        SqlHelper.ExecuteNonQuery(ClsPublic.StrConn, CommandType.Text, strsql)
    End Sub
    ''' <summary>
    ''' Removes the account by adm_id and touches no other table.
    ''' </summary>
    Public Shared Sub DeleteUser(ByVal strid As String)
        Dim strsql As String = ""
        strsql = " delete from tb_admin "
        strsql = strsql & " where adm_id='" & Replace(strid, "'", "''") & "'"
        SqlHelper.ExecuteNonQuery(ClsPublic.StrConn, CommandType.Text, strsql)
    End Sub
    ''' <summary>
    ''' Loads the first account with this username. Class, grade and specialty come through left
    ''' joins, so an account without a class gets empty names and 0 ids.
    ''' </summary>
    Public Sub getUser(ByVal strusername As String)
        Dim dr As SqlDataReader
        Dim strsql As String = ""
        strsql = " select a.*,isnull(b.classname,'') as classname,isnull(b.gradeid,0) as gradeid,isnull(b.specialid,0) as specialid, "
        strsql = strsql & " isnull(c.gradename,'') as gradename,isnull(d.specialty,'') as specialty "
        strsql = strsql & " from tb_admin a"
        strsql = strsql & " left join tb_class b on a.classid=b.classid "
        strsql = strsql & " left join tb_grade c on c.gradeid=b.gradeid "
        strsql = strsql & " left join tb_specialty d on d.id=b.specialid "
        strsql = strsql & " where a.username='" & Replace(strusername, "'", "''") & "'"
        dr = SqlHelper.ExecuteReader(ClsPublic.StrConn, CommandType.Text, strsql)
        If dr.Read Then
            _UserName = dr("username").ToString.Trim
            ' classid is not wrapped in isnull in the SQL, so a null is turned into 0 here. IIf
            ' reads dr("classid") in both cases, but the conversion only runs on the branch IIf
            ' picks.
            _classid = CType(IIf(IsDBNull(dr("classid")), 0, dr("classid")), Integer)
            _classname = dr("classname").ToString.Trim
            _gradename = dr("gradename").ToString.Trim
            _specialty = dr("specialty").ToString.Trim
            _realname = dr("realname").ToString.Trim
            _address = dr("address").ToString.Trim
            ' author is converted without Trim, so any trailing spaces stay.
            _author = CType(dr("author"), String)
            ' gradeid and specialid arrive as 0 through isnull in the SQL when the class row or
            ' its values are missing, so these conversions receive a number.
            _gradeid = CType(dr("gradeid"), Integer)
            _specialid = CType(dr("specialid"), Integer)
            _UserId = CType(dr("adm_id"), Integer)
        End If
        dr.Close()
    End Sub
    ''' <summary>
    ''' Returns true when any tb_admin row has this username. The joins only add columns and never
    ''' change whether a row is found.
    ''' </summary>
    Public Function IsExistUser() As Boolean
        Dim dr As SqlDataReader
        Dim Isexist As Boolean = False
        Dim strSql As String = ""
        strSql = " select a.*,isnull(b.classname,'') as classname, "
        strSql = strSql & " isnull(c.gradename,'') as gradename,isnull(d.specialty,'') as specialty "
        strSql = strSql & " from tb_admin a"
        strSql = strSql & " left join tb_class b on a.classid=b.classid "
        strSql = strSql & " left join tb_grade c on c.gradeid=b.gradeid "
        strSql = strSql & " left join tb_specialty d on d.id=b.specialid "
        strSql = strSql & " where a.username='" & Replace(_UserName, "'", "''") & "'"
        dr = SqlHelper.ExecuteReader(ClsPublic.StrConn, CommandType.Text, strSql)
        If dr.Read Then
            Isexist = True
        End If
        dr.Close()
        Return Isexist
    End Function
End Class
