' Reads and writes student records in tb_student, keyed by the student number. An instance holds
' one student: the String constructor loads it through getStudentInfo, and then saveStudentInfo
' inserts a row from the fields or UpdateStudentInfo rewrites it. Class, grade, specialty and
' nation names, and the grade and specialty ids, come only from lookup joins when loading. Saving
' writes just the ids and text stored on tb_student itself. The shared functions list, filter,
' test for and delete students without an instance.
Imports Microsoft.VisualBasic

Public Class StudentInfo

    ''' <summary>
    ''' Holds the student number, which is the key for loading, updating and deleting, and the value
    ''' tb_studygrade rows match on.
    ''' </summary>
    Private _studentNum As String
    Private _name As String
    Private _nation As String
    ''' <summary>
    ''' Holds the id of a tb_nation row; _nation holds the name read through that join and is never
    ''' written back.
    ''' </summary>
    Private _nationid As Integer
    Private _sex As Integer
    Private _birthday As Date
    Private _address As String
    Private _specialty As String
    Private _dorm As String
    Private _contact As String
    Private _familyinfo As String
    Private _familyads As String
    ''' <summary>
    ''' Holds tb_student's own grade column, not the gradename that the queries join from tb_grade.
    ''' </summary>
    Private _gradename As String
    Private _classid As Integer
    ''' <summary>
    ''' Filled only by loading, from tb_class, as are _specialty, _gradeid and _specialid; saving
    ''' ignores them.
    ''' </summary>
    Private _classname As String
    Private _gradeid As Integer
    Private _specialid As Integer
    Public Sub New()

    End Sub
    ''' <summary>
    ''' Loads the student whose number is strNum; with no match, every field keeps its default.
    ''' </summary>
    Public Sub New(ByVal strNum As String)
        Call getStudentInfo(strNum)
    End Sub
    Public Property studentNum() As String
        Get
            Return Me._studentNum
        End Get
        Set(ByVal value As String)
            Me._studentNum = value
        End Set
    End Property

    Public Property name() As String
        Get
            Return Me._name
        End Get
        Set(ByVal value As String)
            Me._name = value
        End Set
    End Property

    Public Property nation() As String
        Get
            Return Me._nation
        End Get
        Set(ByVal value As String)
            Me._nation = value
        End Set
    End Property

    Public Property nationid() As Integer
        Get
            Return Me._nationid
        End Get
        Set(ByVal value As Integer)
            Me._nationid = value
        End Set
    End Property

    Public Property sex() As Integer
        Get
            Return Me._sex
        End Get
        Set(ByVal value As Integer)
            Me._sex = value
        End Set
    End Property

    Public Property birthday() As Date
        Get
            Return Me._birthday
        End Get
        Set(ByVal value As Date)
            Me._birthday = value
        End Set
    End Property

    Public Property address() As String
        Get
            Return Me._address
        End Get
        Set(ByVal value As String)
            Me._address = value
        End Set
    End Property

    Public Property specialty() As String
        Get
            Return Me._specialty
        End Get
        Set(ByVal value As String)
            Me._specialty = value
        End Set
    End Property

    Public Property dorm() As String
        Get
            Return Me._dorm
        End Get
        Set(ByVal value As String)
            Me._dorm = value
        End Set
    End Property

    Public Property contact() As String
        Get
            Return Me._contact
        End Get
        Set(ByVal value As String)
            Me._contact = value
        End Set
    End Property

    Public Property familyinfo() As String
        Get
            Return Me._familyinfo
        End Get
        Set(ByVal value As String)
            Me._familyinfo = value
        End Set
    End Property

    Public Property familyads() As String
        Get
            Return Me._familyads
        End Get
        Set(ByVal value As String)
            Me._familyads = value
        End Set
    End Property

    Public Property gradename() As String
        Get
            Return Me._gradename
        End Get
        Set(ByVal value As String)
            Me._gradename = value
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

    Public Property classname() As String
        Get
            Return Me._classname
        End Get
        Set(ByVal value As String)
            Me._classname = value
        End Set
    End Property

    Public Property gradeid() As Integer
        Get
            Return Me._gradeid
        End Get
        Set(ByVal value As Integer)
            Me._gradeid = value
        End Set
    End Property

    Public Property specialid() As Integer
        Get
            Return Me._specialid
        End Get
        Set(ByVal value As Integer)
            Me._specialid = value
        End Set
    End Property
    ''' <summary>
    ''' Inserts a new row from the fields, with strings left as Nothing sent as empty strings. The
    ''' birthday goes as yyyy-MM-dd text formatted with the invariant culture, so the text sent does
    ''' not depend on the machine's regional settings. A birthday never set is sent as 0001-01-01.
    ''' </summary>
    Public Sub saveStudentInfo()
        Dim strsql As String = ""
        strsql = " insert into tb_student(studyNum,name,nationid,sex,birthday,address,classid,dorm,contact,familyinfo,familyads,grade)"
        strsql += " values(@studynum,@name,@nationid,@sex,@birthday"
        strsql += ",@address,@classid,@dorm,@contact,@familyinfo"
        strsql += ",@familyads,@grade) "
        SqlHelper.ExecuteNonQuery(ClsPublic.StrConn, CommandType.Text, strsql, _
            New SqlClient.SqlParameter("@studynum", If(Me._studentNum, "")), _
            New SqlClient.SqlParameter("@name", If(Me._name, "")), _
            New SqlClient.SqlParameter("@nationid", Me._nationid), _
            New SqlClient.SqlParameter("@sex", Me._sex), _
            New SqlClient.SqlParameter("@birthday", Me._birthday.ToString("yyyy-MM-dd", Globalization.CultureInfo.InvariantCulture)), _
            New SqlClient.SqlParameter("@address", If(Me._address, "")), _
            New SqlClient.SqlParameter("@classid", Me._classid), _
            New SqlClient.SqlParameter("@dorm", If(Me._dorm, "")), _
            New SqlClient.SqlParameter("@contact", If(Me._contact, "")), _
            New SqlClient.SqlParameter("@familyinfo", If(Me._familyinfo, "")), _
            New SqlClient.SqlParameter("@familyads", If(Me._familyads, "")), _
            New SqlClient.SqlParameter("@grade", If(Me._gradename, "")))
    End Sub
    ''' <summary>
    ''' Overwrites every stored column except the student number, which selects the row; a number
    ''' matching no row changes nothing. The same empty-string and date rules as saveStudentInfo
    ''' apply.
    ''' </summary>
    Public Sub UpdateStudentInfo()
        Dim strsql As String = ""
        strsql = " update tb_student set name=@name,nationid=@nationid,"
        strsql += "sex=@sex,birthday=@birthday,address=@address,classid=@classid,"
        strsql += "dorm=@dorm,contact=@contact,familyinfo=@familyinfo,"
        strsql += "familyads=@familyads,grade=@grade where studynum=@studynum"
        SqlHelper.ExecuteNonQuery(ClsPublic.StrConn, CommandType.Text, strsql, _
            New SqlClient.SqlParameter("@name", If(Me._name, "")), _
            New SqlClient.SqlParameter("@nationid", Me._nationid), _
            New SqlClient.SqlParameter("@sex", Me._sex), _
            New SqlClient.SqlParameter("@birthday", Me._birthday.ToString("yyyy-MM-dd", Globalization.CultureInfo.InvariantCulture)), _
            New SqlClient.SqlParameter("@address", If(Me._address, "")), _
            New SqlClient.SqlParameter("@classid", Me._classid), _
            New SqlClient.SqlParameter("@dorm", If(Me._dorm, "")), _
            New SqlClient.SqlParameter("@contact", If(Me._contact, "")), _
            New SqlClient.SqlParameter("@familyinfo", If(Me._familyinfo, "")), _
            New SqlClient.SqlParameter("@familyads", If(Me._familyads, "")), _
            New SqlClient.SqlParameter("@grade", If(Me._gradename, "")), _
            New SqlClient.SqlParameter("@studynum", If(Me._studentNum, "")))
    End Sub
    ''' <summary>
    ''' Deletes only the tb_student row; grade rows in tb_studygrade with the same number are not
    ''' touched here.
    ''' </summary>
    Public Shared Sub DeleteStudentInfo(ByVal strNum As String)
        Dim strsql As String = ""
        strsql = " delete from tb_student "
        strsql = strsql & " where studynum=@studynum"
        SqlHelper.ExecuteNonQuery(ClsPublic.StrConn, CommandType.Text, strsql, _
            New SqlClient.SqlParameter("@studynum", If(strNum, "")))
    End Sub
    ''' <summary>
    ''' Lists every student with class, nation, grade and specialty names. The left joins keep
    ''' students whose lookups are missing, and isnull turns those gaps into '' or 0. Rows come
    ''' ordered by specialty id.
    ''' </summary>
    Public Shared Function getStudentInfos() As DataSet
        Dim strsql As String = ""
        strsql = " select a.*,isnull(b.classname,'') as classname,isnull(f.nation,'') as nation, "
        strsql += " isnull(c.gradename,'') as gradename,isnull(d.specialty,'') as specialty, "
        strsql += " isnull(b.gradeid,0) as gradeid,isnull(b.specialid,0) as specialid "
        strsql += " from tb_student a "
        strsql += " left join tb_nation f on a.nationid=f.id "
        strsql += " left join tb_class b on a.classid=b.classid "
        strsql += " left join tb_grade c on b.gradeid=c.gradeid "
        strsql += " left join tb_specialty d on b.specialid=d.id "
        strsql += " order by d.id "
        Return SqlHelper.ExecuteDataset(ClsPublic.StrConn, CommandType.Text, strsql)
    End Function
    ''' <summary>
    ''' Returns the same columns as the parameterless overload, sorted by student number instead. An
    ''' empty or Nothing classid adds no filter and returns all students; any other value keeps only
    ''' that class.
    ''' </summary>
    Public Shared Function getStudentInfos(ByVal classid As String) As DataSet
        Dim strsql As String = ""
        Dim strwhere As String = ""
        Dim params As New List(Of SqlClient.SqlParameter)

        If classid <> "" Then
            strwhere = " and a.classid=@classid"
            params.Add(New SqlClient.SqlParameter("@classid", classid))
        End If

        strsql = " select a.*,isnull(b.classname,'') as classname,isnull(f.nation,'') as nation,  "
        strsql += " isnull(c.gradename,'') as gradename,isnull(d.specialty,'') as specialty, "
        strsql += " isnull(b.gradeid,0) as gradeid,isnull(b.specialid,0) as specialid "
        strsql += " from tb_student a "
        strsql += " left join tb_nation f on a.nationid=f.id "
        strsql += " left join tb_class b on a.classid=b.classid "
        strsql += " left join tb_grade c on b.gradeid=c.gradeid "
        strsql += " left join tb_specialty d on b.specialid=d.id "
        ' The "1=1" lets the optional condition begin with "and".
        strsql += " where 1=1 " & strwhere
        strsql += " order by a.studynum "
        Return SqlHelper.ExecuteDataset(ClsPublic.StrConn, CommandType.Text, strsql, params.ToArray())
    End Function
    ''' <summary>
    ''' Fetches every matching row into a DataSet and returns True when at least one came back.
    ''' </summary>
    Public Shared Function checkExistStudent(ByVal strNum As String) As Boolean
        Dim strsql As String = ""
        strsql = " select * from tb_student "
        strsql = strsql & " where studynum=@studynum"
        Dim dst As DataSet = SqlHelper.ExecuteDataset(ClsPublic.StrConn, CommandType.Text, strsql, _
            New SqlClient.SqlParameter("@studynum", If(strNum, "")))
        If dst.Tables(0).Rows.Count = 0 Then
            Return False
        Else
            Return True
        End If
    End Function
    ''' <summary>
    ''' Runs the same joined query as getStudentInfos for one student, and trims each text column.
    ''' nationid, sex and birthday are read as trimmed text and turned into Integer and Date fields
    ''' by Visual Basic's implicit conversion.
    ''' </summary>
    Private Sub getStudentInfo(ByVal strNum As String)
        Dim dr As SqlClient.SqlDataReader
        Dim strsql As String = ""
        strsql = " select a.*,isnull(b.classname,'') as classname,isnull(f.nation,'') as nation, "
        strsql += " isnull(c.gradename,'') as gradename,isnull(d.specialty,'') as specialty, "
        strsql += " isnull(b.gradeid,0) as gradeid,isnull(b.specialid,0) as specialid "
        strsql += " from tb_student a "
        strsql += " left join tb_nation f on a.nationid=f.id "
        strsql += " left join tb_class b on a.classid=b.classid "
        strsql += " left join tb_grade c on b.gradeid=c.gradeid "
        strsql += " left join tb_specialty d on b.specialid=d.id "
        strsql += " where a.studynum=@studynum"

        dr = SqlHelper.ExecuteReader(ClsPublic.StrConn, CommandType.Text, strsql, _
            New SqlClient.SqlParameter("@studynum", If(strNum, "")))

        If dr.Read Then
            Me._studentNum = dr("studynum").ToString.Trim
            Me._name = dr("name").ToString.Trim
            Me._nationid = dr("nationid").ToString.Trim
            Me._nation = dr("nation").ToString.Trim
            Me._sex = dr("sex").ToString.Trim
            Me._birthday = dr("birthday").ToString.Trim
            Me._address = dr("address").ToString.Trim
            ' Takes classid as stored, while specialid and gradeid come through isnull and are 0
            ' when the class has no tb_class row.
            Me._classid = dr("classid")
            Me._classname = dr("classname").ToString.Trim
            Me._specialty = dr("specialty").ToString.Trim
            Me._specialid = dr("specialid")
            Me._familyads = dr("familyads").ToString.Trim
            ' Reads tb_student.grade from a.*, the same column that saveStudentInfo and
            ' UpdateStudentInfo write from _gradename.
            Me._gradename = dr("grade").ToString.Trim
            Me._gradeid = dr("gradeid")
            Me._dorm = dr("dorm").ToString.Trim
            Me._contact = dr("contact").ToString.Trim
            Me._familyinfo = dr("familyinfo").ToString.Trim
        End If
        dr.Close()

    End Sub
End Class
