' Two data-access classes read and write school class records and specialty records in a SQL
' Server database through SqlHelper, building each statement as a text string and connecting with
' ClsPublic.StrConn. Shared methods list rows or delete a row by id, while instance methods work
' on the object's own fields: loading fills them from one row, and saving, updating and the
' duplicate checks write those fields back into the statement text. An instance must therefore be
' filled first, by the id constructor or by setting properties, before it is saved, updated or
' checked.
Imports System.Data
Imports System.Data.SqlClient
Imports Microsoft.VisualBasic

''' <summary>
''' Holds one class row plus the grade name, specialty name and class teacher name, which are looked
''' up from the related tables.
''' </summary>
Public Class ClassInfo
#Region " Private Members "
    Private _classid As Int32
    Private _classname As String
    Private _gradename As String
    Private _gradeid As Int32
    Private _specialty As String
    Private _specialid As Int32
    Private _classteacher As String
#End Region

#Region " Constructors and destructors "
    Public Sub New()
    End Sub
    ''' <summary>
    ''' Loads the row at once; if no class has this id, the fields keep their defaults of 0 and
    ''' Nothing.
    ''' </summary>
    Public Sub New(ByVal classid As String)
        getClass(classid)
    End Sub
#End Region

#Region " Public Properties "
    Public Property classid() As Int32
        Get
            Return _classid
        End Get
        Set(ByVal Value As Int32)
            _classid = Value
        End Set
    End Property
    Public Property classname() As String
        Get
            Return _classname
        End Get
        Set(ByVal Value As String)
            _classname = Value
        End Set
    End Property
    Public Property gradename() As String
        Get
            Return _gradename
        End Get
        Set(ByVal Value As String)
            _gradename = Value
        End Set
    End Property
    Public Property gradeid() As Int32
        Get
            Return _gradeid
        End Get
        Set(ByVal Value As Int32)
            _gradeid = Value
        End Set
    End Property
    Public Property specialty() As String
        Get
            Return _specialty
        End Get
        Set(ByVal Value As String)
            _specialty = Value
        End Set
    End Property
    Public Property specialid() As Int32
        Get
            Return _specialid
        End Get
        Set(ByVal Value As Int32)
            _specialid = Value
        End Set
    End Property
    Public Property classteacher() As String
        Get
            Return _classteacher
        End Get
        Set(ByVal Value As String)
            _classteacher = Value
        End Set
    End Property
#End Region

#Region " Class Methods "
    ''' <summary>
    ''' Left joins keep classes whose grade or specialty row is missing, and isnull turns those
    ''' names into ''. Rows are sorted by specialty id and then grade id, so classes of one
    ''' specialty come out together.
    ''' </summary>
    Public Shared Function getClasses() As DataSet
        Dim strSelect As String = ""
        strSelect = " select a.*,isnull(b.gradename,'') as gradename,isnull(c.specialty,'') as specialty"
        strSelect = strSelect & " from tb_class a left join tb_grade b on a.gradeid=b.gradeid "
        strSelect = strSelect & " left join tb_specialty c on a.specialid=c.id "
        strSelect = strSelect & " order by c.id,b.gradeid "
        getClasses = SqlHelper.ExecuteDataset(ClsPublic.StrConn, CommandType.Text, strSelect)
    End Function
    Public Shared Function getClasses(ByVal specialid As String, ByVal gradeid As String) As DataSet
        Dim strSelect As String = ""
        strSelect = " select a.*,isnull(b.gradename,'') as gradename,isnull(c.specialty,'') as specialty"
        strSelect = strSelect & " from tb_class a left join tb_grade b on a.gradeid=b.gradeid "
        strSelect = strSelect & " left join tb_specialty c on a.specialid=c.id "
        ' Both ids are matched as quoted text after doubling any single quote, so an input of 1'2
        ' becomes '1''2'. Unlike the other overload, there is no order by here.
        strSelect = strSelect & " where a.gradeid='" & Replace(gradeid, "'", "''") & "' and a.specialid='" & Replace(specialid, "'", "''") & "'"
        getClasses = SqlHelper.ExecuteDataset(ClsPublic.StrConn, CommandType.Text, strSelect)
    End Function
    ''' <summary>
    ''' Reads _classname, _gradeid and _specialid, so those must be set first; classid is not listed
    ''' and is left to the database.
    ''' </summary>
    Public Sub saveClass()
        Dim strSql As String = ""
        strSql = " insert into tb_class(classname,gradeid,specialid)"
        ' Both ids are Int32, so the text is plain digits: grade 3 and specialty 5 give '3',5.
        strSql = strSql & " values('" & Replace(_classname, "'", "''") & "','" & _gradeid & "'," & _specialid & ") "
        SqlHelper.ExecuteNonQuery(ClsPublic.StrConn, CommandType.Text, strSql)
    End Sub
    ''' <summary>
    ''' Changes only the name, in the row picked by _classid, which must be set first by getClass or
    ''' the classid property.
    ''' </summary>
    Public Sub UpdateClass()
        Dim strUpdate As String = ""
        strUpdate = " update tb_class set classname='" & Replace(_classname, "'", "''") & "'"
        strUpdate = strUpdate & " where classid='" & _classid & "'"
        SqlHelper.ExecuteNonQuery(ClsPublic.StrConn, CommandType.Text, strUpdate)
    End Sub
    Public Shared Sub DeleteClass(ByVal strId As String)
        Dim strDelete As String = ""
        strDelete = " delete from tb_class "
        strDelete = strDelete & " where classid='" & Replace(strId, "'", "''") & "'"
        SqlHelper.ExecuteNonQuery(ClsPublic.StrConn, CommandType.Text, strDelete)
    End Sub
    Public Sub getClass(ByVal strId As String)
        Dim dataReader As SqlDataReader
        Dim strSELECT As String = ""
        strSELECT = " select a.*,isnull(d.realname,'') as classteacher,isnull(b.gradename,'') as gradename,isnull(c.specialty,'') as specialty "
        strSELECT = strSELECT & " from tb_class a left join tb_grade b on a.gradeid=b.gradeid "
        strSELECT = strSELECT & " left join tb_specialty c on a.specialid=c.id "
        ' Joining tb_admin on classid brings in the class teacher's realname, which isnull turns
        ' into '' when no admin row has this class.
        strSELECT = strSELECT & " left join tb_admin d on d.classid=a.classid "
        strSELECT = strSELECT & " where a.classid='" & Replace(strId, "'", "''") & "'"
        dataReader = SqlHelper.ExecuteReader(ClsPublic.StrConn, CommandType.Text, strSELECT)
        ' Only the first row is read, so if several admins share this classid, the teacher name
        ' comes from whichever row the database returns first. If no row matches, every field
        ' keeps its earlier value.
        If dataReader.Read Then
            ' CInt cannot convert a database null, so the classid, gradeid and specialid columns
            ' must hold values for this load to succeed.
            _classid = CInt(dataReader("classid"))
            _classname = dataReader("classname").ToString.Trim
            _gradeid = CInt(dataReader("gradeid"))
            _gradename = dataReader("gradename").ToString.Trim
            _specialid = CInt(dataReader("specialid"))
            _specialty = dataReader("specialty").ToString.Trim
            _classteacher = dataReader("classteacher").ToString.Trim
        End If
        dataReader.Close()
    End Sub
    ''' <summary>
    ''' A class counts as a duplicate only when the same name exists in the same grade and
    ''' specialty. For example, an existing Class 1 in grade 2 and specialty 1 does not block Class
    ''' 1 in grade 3.
    ''' </summary>
    Public Function IsExistClass() As Boolean
        Dim dataReader As SqlDataReader
        Dim isExists As Boolean = False
        Dim strSELECT As String = ""
        strSELECT = " select a.*,isnull(b.gradename,'') as gradename,isnull(c.specialty,'') as specialty "
        strSELECT = strSELECT & " from tb_class a left join tb_grade b on a.gradeid=b.gradeid "
        strSELECT = strSELECT & " left join tb_specialty c on a.specialid=c.id "
        strSELECT = strSELECT & " where a.classname='" & Replace(_classname, "'", "''") & "' and a.gradeid='" & _gradeid & "' and a.specialid='" & _specialid & "'"
        dataReader = SqlHelper.ExecuteReader(ClsPublic.StrConn, CommandType.Text, strSELECT)
        ' Only the presence of a row matters; none of the selected columns are read.
        If dataReader.Read Then isExists = True
        dataReader.Close()
        Return isExists
    End Function
#End Region
End Class

#Region " specialty "
''' <summary>
''' Holds one tb_specialty row; in this table the key column is id, not specialid.
''' </summary>
Public Class specialty
    Private _specialid As Int32
    Private _specialty As String

#Region " Constructors and destructors "
    Public Sub New()
    End Sub
    Public Sub New(ByVal specialid As Int32)
        ' The Int32 id is turned into text because getSpecialty takes its id as a string.
        getSpecialty(CStr(specialid))
    End Sub
#End Region

#Region " Public Properties "
    Public Property specialid() As Int32
        Get
            Return _specialid
        End Get
        Set(ByVal Value As Int32)
            _specialid = Value
        End Set
    End Property
    ''' <summary>
    ''' Exposes the _specialty field, which is stored in and loaded from the specialty column.
    ''' </summary>
    Public Property specialtyname() As String
        Get
            Return _specialty
        End Get
        Set(ByVal Value As String)
            _specialty = Value
        End Set
    End Property
#End Region

#Region " Class Methods "
    Public Shared Function getSpecialtys() As DataSet
        Dim strSelect As String = ""
        strSelect = "select * from tb_specialty order by id "
        getSpecialtys = SqlHelper.ExecuteDataset(ClsPublic.StrConn, CommandType.Text, strSelect)
    End Function
    Public Sub saveSpecialty()
        Dim strSql As String = ""
        strSql = " insert into tb_specialty(specialty)"
        strSql = strSql & " values('" & Replace(_specialty, "'", "''") & "') "
        SqlHelper.ExecuteNonQuery(ClsPublic.StrConn, CommandType.Text, strSql)
    End Sub
    Public Sub UpdateSpecialty()
        Dim strUpdate As String = ""
        ' Renames the row whose id equals _specialid, so that field must be set before this is
        ' called.
        strUpdate = " update tb_specialty set specialty='" & Replace(_specialty, "'", "''") & "' where id='" & _specialid & "'"
        SqlHelper.ExecuteNonQuery(ClsPublic.StrConn, CommandType.Text, strUpdate)
    End Sub
    Public Shared Sub DeleteSpecialty(ByVal strId As String)
        Dim strDelete As String = ""
        strDelete = " delete from tb_specialty "
        strDelete = strDelete & " where id='" & Replace(strId, "'", "''") & "'"
        SqlHelper.ExecuteNonQuery(ClsPublic.StrConn, CommandType.Text, strDelete)
    End Sub
    ''' <summary>
    ''' If no row matches, both fields keep their earlier values.
    ''' </summary>
    Public Sub getSpecialty(ByVal strId As String)
        Dim dataReader As SqlDataReader
        Dim strSELECT As String = ""
        strSELECT = "select * from tb_specialty where id='" & Replace(strId, "'", "''") & "'"
        dataReader = SqlHelper.ExecuteReader(ClsPublic.StrConn, CommandType.Text, strSELECT)
        If dataReader.Read Then
            _specialid = CInt(dataReader("id"))
            _specialty = dataReader("specialty").ToString.Trim
        End If
        dataReader.Close()
    End Sub
    ''' <summary>
    ''' Unlike the class check, this looks for the name across the whole table, so a specialty name
    ''' can appear only once overall.
    ''' </summary>
    Public Function IsExistSpecialty() As Boolean
        Dim dataReader As SqlDataReader
        Dim isExists As Boolean = False
        Dim strSELECT As String = ""
        strSELECT = "select * from tb_specialty where specialty='" & Replace(_specialty, "'", "''") & "'"
        dataReader = SqlHelper.ExecuteReader(ClsPublic.StrConn, CommandType.Text, strSELECT)
        If dataReader.Read Then isExists = True
        dataReader.Close()
        Return isExists
    End Function
#End Region
End Class
#End Region
