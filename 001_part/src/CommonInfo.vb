' Holds one tb_politics record for a student and moves it to and from the database through
' SqlHelper, using the connection string ClsPublic.StrConn. An instance is either filled through
' its properties and inserted with saveCommonInfo, or loaded by the four-argument constructor from
' the first row matching a student, type, term date and term. After loading, UpdateCommonInfo
' writes the editable columns back to the row chosen by id. Shared methods list, delete and total
' records. The three-argument getCommonInfosSum combines several stype groups with an average
' grade from tb_studygrade into one weighted score, and null string arguments are sent as empty
' strings throughout.
Imports Microsoft.VisualBasic
Imports System.Data
Imports System.Text
Imports System.Data.SqlClient

''' <summary>
''' 常规信息项
''' </summary>
''' <remarks></remarks>
Public Class CommonInfo
    ''' <summary>
    ''' Database key; it stays 0 unless set through the id property or loaded by the four-argument
    ''' constructor, and UpdateCommonInfo uses it to choose the row to change.
    ''' </summary>
    Private _id As Integer
    Private _studynum As String     '学号
    Private _datedo As String       '日期
    Private _level As String        '等级
    Private _content As String      '内容
    Private _title As String         '称号
    Private _duty As String         '职务
    Private _prover As String       '证明人
    Private _addmark As Integer     '加分
    Private _submark As Integer     '扣分
    ''' <summary>
    ''' Stored as given; no code here derives it from _addmark and _submark, yet it is the column
    ''' that both getCommonInfosSum overloads add up.
    ''' </summary>
    Private _summark As Integer     '分数
    ''' <summary>
    ''' Selects the record group: getCommonInfos orders type 5 differently from the rest, and the
    ''' three-argument getCommonInfosSum places each type code in one of five weighted groups.
    ''' </summary>
    Private _stype As Integer       '类型
    ''' <summary>
    ''' Together with _studynum and _stype, this and _term are the keys used by the lookup
    ''' constructor and by the sum queries.
    ''' </summary>
    Private _termdate As String   '学期
    Private _term As String    '上下期

    Sub New()
        _id = 0
        _studynum = ""
        _datedo = ""
        _level = ""
        _content = ""
        _title = ""
        _duty = ""
        _prover = ""
        _addmark = 0
        _submark = 0
        _summark = 0
        _stype = 0
        _termdate = ""
        _term = ""
    End Sub

    ''' <summary>
    ''' Resets every field first, then loads the first tb_politics row matching the four keys; when
    ''' no row matches, the object keeps these defaults, so an id of 0 shows that nothing was found.
    ''' </summary>
    Sub New(ByVal strNum As String, ByVal strType As String, ByVal strTermDate As String, ByVal strTerm As String)
        _id = 0
        _studynum = ""
        _datedo = ""
        _level = ""
        _content = ""
        _title = ""
        _duty = ""
        _prover = ""
        _addmark = 0
        _submark = 0
        _summark = 0
        _stype = 0
        _termdate = ""
        _term = ""
        getCommonInfo(strNum, strType, strTermDate, strTerm)
    End Sub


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

    Public Property datedo() As String
        Get
            Return _datedo
        End Get
        Set(ByVal value As String)
            _datedo = value
        End Set
    End Property

    Public Property level() As String
        Get
            Return _level
        End Get
        Set(ByVal value As String)
            _level = value
        End Set
    End Property

    Public Property content() As String
        Get
            Return _content
        End Get
        Set(ByVal value As String)
            _content = value
        End Set
    End Property

    Public Property title() As String
        Get
            Return _title
        End Get
        Set(ByVal value As String)
            _title = value
        End Set
    End Property

    Public Property duty() As String
        Get
            Return _duty
        End Get
        Set(ByVal value As String)
            _duty = value
        End Set
    End Property

    Public Property prover() As String
        Get
            Return _prover
        End Get
        Set(ByVal value As String)
            _prover = value
        End Set
    End Property

    Public Property addmark() As Integer
        Get
            Return _addmark
        End Get
        Set(ByVal value As Integer)
            _addmark = value
        End Set
    End Property

    Public Property submark() As Integer
        Get
            Return _submark
        End Get
        Set(ByVal value As Integer)
            _submark = value
        End Set
    End Property

    Public Property summark() As Integer
        Get
            Return _summark
        End Get
        Set(ByVal value As Integer)
            _summark = value
        End Set
    End Property

    Public Property stype() As Integer
        Get
            Return _stype
        End Get
        Set(ByVal value As Integer)
            _stype = value
        End Set
    End Property

    Public Property termdate() As String
        Get
            Return _termdate
        End Get
        Set(ByVal value As String)
            _termdate = value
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
    ''' 保存政治思想其他情况集信息
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub saveCommonInfo()
        ' Inserts a new row from the thirteen fields other than id; id is left out of the column
        ' list, and _id on this object is not changed by the insert.
        Dim strsql As New StringBuilder
        strsql.Append("insert into tb_politics(")
        strsql.Append("studynum,datedo,level,content,title,duty,prover,addmark,submark,summark,stype,termdate,term)")

        strsql.Append(" values (")
        strsql.Append("@studynum,@datedo,@level,@content,@title,@duty")
        strsql.Append(",@prover,@addmark,@submark,@summark,@stype")
        strsql.Append(",@termdate,@term)")

        ' The @summark value comes from the public summark property, which returns _summark
        ' unchanged, so it matches the other fields read directly.
        SqlHelper.ExecuteNonQuery(ClsPublic.StrConn, CommandType.Text, strsql.ToString.Trim,
            New SqlParameter("@studynum", If(_studynum, "")),
            New SqlParameter("@datedo", If(_datedo, "")),
            New SqlParameter("@level", If(_level, "")),
            New SqlParameter("@content", If(_content, "")),
            New SqlParameter("@title", If(_title, "")),
            New SqlParameter("@duty", If(_duty, "")),
            New SqlParameter("@prover", If(_prover, "")),
            New SqlParameter("@addmark", _addmark),
            New SqlParameter("@submark", _submark),
            New SqlParameter("@summark", summark),
            New SqlParameter("@stype", _stype),
            New SqlParameter("@termdate", If(_termdate, "")),
            New SqlParameter("@term", If(_term, "")))
    End Sub

    ''' <summary>
    ''' 更新政治思想其他情况集信息
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub UpdateCommonInfo()
        ' Rewrites the nine detail columns of the row whose id equals _id. Because studynum,
        ' stype, termdate and term are not in the SET list, a record cannot be moved to another
        ' student, type or term this way.
        Dim strsql As New StringBuilder

        strsql.Append("update tb_politics set ")
        strsql.Append("datedo=@datedo,")
        strsql.Append("level=@level,")
        strsql.Append("content=@content,")
        strsql.Append("title=@title,")
        strsql.Append("duty=@duty,")
        strsql.Append("prover=@prover,")
        strsql.Append("addmark=@addmark,")
        strsql.Append("submark=@submark,")
        strsql.Append("summark=@summark")
        strsql.Append(" where id=@id ")

        SqlHelper.ExecuteNonQuery(ClsPublic.StrConn, CommandType.Text, strsql.ToString.Trim,
            New SqlParameter("@datedo", If(_datedo, "")),
            New SqlParameter("@level", If(_level, "")),
            New SqlParameter("@content", If(_content, "")),
            New SqlParameter("@title", If(_title, "")),
            New SqlParameter("@duty", If(_duty, "")),
            New SqlParameter("@prover", If(_prover, "")),
            New SqlParameter("@addmark", _addmark),
            New SqlParameter("@submark", _submark),
            New SqlParameter("@summark", _summark),
            New SqlParameter("@id", _id))
    End Sub

    ''' <summary>
    ''' 删除政治思想其他情况集信息
    ''' </summary>
    ''' <remarks></remarks>
    Public Shared Sub DeleteCommonInfo(ByVal strId As String)
        ' The id arrives as text and is passed as a parameter, with Nothing sent as an empty
        ' string.
        Dim strsql As String = ""
        strsql = " delete from tb_politics "
        strsql += " where id=@strId"
        SqlHelper.ExecuteNonQuery(ClsPublic.StrConn, CommandType.Text, strsql,
            New SqlParameter("@strId", If(strId, "")))
    End Sub

    ''' <summary>
    ''' 获取政治思想其他情况集信息集
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function getCommonInfo() As DataSet
        ' Returns every tb_politics row, unfiltered, ordered by id.
        Dim ds As DataSet = Nothing
        Dim strsql As String = ""
        strsql = " select * from tb_politics order by id "
        ds = SqlHelper.ExecuteDataset(ClsPublic.StrConn, CommandType.Text, strsql)
        Return ds
    End Function

    ''' <summary>
    ''' Backs the lookup constructor; it shares its name with the shared parameterless getCommonInfo
    ''' but is a private instance overload.
    ''' </summary>
    Private Sub getCommonInfo(ByVal strNum As String, ByVal strType As String, ByVal strTermDate As String, ByVal strTerm As String)
        Dim objread As SqlDataReader
        Dim strsql As String = ""
        strsql = " select * from tb_politics "
        strsql += " where studynum=@strNum and stype=@strType "
        strsql += " and termdate=@strTermDate and term=@strTerm"
        objread = SqlHelper.ExecuteReader(ClsPublic.StrConn, CommandType.Text, strsql,
            New SqlParameter("@strNum", If(strNum, "")),
            New SqlParameter("@strType", If(strType, "")),
            New SqlParameter("@strTermDate", If(strTermDate, "")),
            New SqlParameter("@strTerm", If(strTerm, "")))
        ' Only the first matching row is read; any further rows with the same four keys are
        ' ignored.
        If objread.Read Then
            ' Each column is read as trimmed text; for the Integer fields (_id, the three marks
            ' and _stype) that text is converted implicitly to Integer on assignment.
            _id = objread("id").ToString.Trim
            _studynum = objread("studynum").ToString.Trim
            _datedo = objread("datedo").ToString.Trim
            _level = objread("level").ToString.Trim
            _content = objread("content").ToString.Trim
            _title = objread("title").ToString.Trim
            _duty = objread("duty").ToString.Trim
            _prover = objread("prover").ToString.Trim
            _addmark = objread("addmark").ToString.Trim
            _submark = objread("submark").ToString.Trim
            _summark = objread("summark").ToString.Trim
            _stype = objread("stype").ToString.Trim
            _termdate = objread("termdate").ToString.Trim
            _term = objread("term").ToString.Trim
        End If
        ' Closed after the single Read, whether or not it found a row.
        objread.Close()
    End Sub

    ''' <summary>
    ''' 获取政治思想其他情况集信息集
    ''' </summary>
    ''' <returns></returns>
    ''' <param name="strType">信息类型</param>
    ''' <remarks></remarks>
    Public Shared Function getCommonInfos(ByVal strNum As String, ByVal strTermDate As String, ByVal strTerm As String, ByVal strType As String) As DataSet
        ' Joins students to their tb_politics rows and returns one row per matching record, with
        ' the student's name; isnull turns null detail columns into '' or 0.
        Dim ds As DataSet = Nothing
        Dim strsql As String = ""
        strsql = " select b.id,a.name,a.studynum,isnull(b.datedo,'') as datedo,isnull(b.level,'') as level,isnull(b.content,'') as content," & vbCrLf
        strsql += " isnull(b.title,'') as title,isnull(b.duty,'') as duty,isnull(b.prover,'') as prover, " & vbCrLf
        strsql += " isnull(b.addmark,0) as addmark,isnull(b.submark,0)as submark,isnull(b.summark,0) as summark," & vbCrLf
        strsql += " isnull(b.stype,'') as stype,isnull(b.termdate,'') as termdate,isnull(b.term,'') as term " & vbCrLf
        strsql += " from tb_student a " & vbCrLf
        strsql += " left join tb_politics b on a.studynum=b.studynum " & vbCrLf
        strsql += " where 1=1 " & vbCrLf
        ' These conditions test columns of b, so a student with no tb_politics row for this term
        ' date, term and type yields no rows at all rather than one row of defaults.
        strsql += " and b.termdate=@strTermDate and b.term=@strTerm  and b.stype=@strType" & vbCrLf
        strsql += " and a.studynum=@strNum "

        ' Type "5" lists records in id order; every other type lists them by datedo, newest first.
        If strType = "5" Then
            strsql += " order by b.id"
        Else
            strsql += " order by b.datedo desc "
        End If

        ds = SqlHelper.ExecuteDataset(ClsPublic.StrConn, CommandType.Text, strsql,
            New SqlParameter("@strTermDate", If(strTermDate, "")),
            New SqlParameter("@strTerm", If(strTerm, "")),
            New SqlParameter("@strType", If(strType, "")),
            New SqlParameter("@strNum", If(strNum, "")))
        Return ds
    End Function

    ''' <summary>
    ''' 获取政治思想其他情况集信息总分
    ''' </summary>
    ''' <returns></returns>
    ''' <param name="strType">信息类型</param>
    ''' <remarks></remarks>
    Public Shared Function getCommonInfosSum(ByVal strNum As String, ByVal strStart As String, ByVal strTerm As String, ByVal strType As String) As String
        ' Adds up summark over one student's records of one type in one term.
        Dim ds As DataSet = Nothing
        Dim strsql As String = ""
        Dim strResult As String
        Dim strMark As String = ""
        strsql += " select sum(summark) as summark from tb_politics "
        strsql += " where termdate=@strStart  "
        strsql += " and term=@strTerm  and stype=@strType and studynum=@strNum"
        ds = SqlHelper.ExecuteDataset(ClsPublic.StrConn, CommandType.Text, strsql,
            New SqlParameter("@strStart", If(strStart, "")),
            New SqlParameter("@strTerm", If(strTerm, "")),
            New SqlParameter("@strType", If(strType, "")),
            New SqlParameter("@strNum", If(strNum, "")))
        ' SUM over no matching rows still returns one row holding NULL, whose ToString is empty,
        ' so the result becomes "0". Example: no records gives NULL, then "", then "0"; two
        ' records with summark 5 and 3 give "8".
        If ds.Tables(0).Rows.Count > 0 Then
            strMark = IIf(IsDBNull(ds.Tables(0).Rows(0)("summark").ToString.Trim), "0", ds.Tables(0).Rows(0)("summark").ToString.Trim)
            If strMark = "" Then
                strResult = "0"
            Else
                strResult = strMark
            End If
        Else
            strResult = "0"
        End If
        Return strResult
    End Function

    ''' <summary>
    ''' 按照新的计算方法获取政治思想其他情况集信息总分
    ''' </summary>
    ''' <param name="strNum"></param>
    ''' <param name="strStart"></param>
    ''' <param name="strTerm"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function getCommonInfosSum(ByVal strNum As String, ByVal strStart As String, ByVal strTerm As String) As String
        ' Computes a weighted term score for one student from five stype groups in tb_politics and
        ' the average grade from tb_studygrade, returned as text.
        Dim ds As DataSet = Nothing
        Dim strsql As String = ""
        Dim strResult As String
        Dim strMark As String = ""

        strsql = "select distinct a.studynum,a.name," & vbCrLf
        ' Groups one, three and four are each added to a base of 75, and group two to the average
        ' grade. These four terms are weighted 0.20, 0.55, 0.10 and 0.15, which sum to 1.00, and
        ' group five is added unweighted. Example: with no records and no grades, 75*0.20 + 0*0.55
        ' + 75*0.10 + 75*0.15 + 0 = 15 + 0 + 7.5 + 11.25 = 33.75; a group-one sum of 10 raises
        ' this by 2.
        strsql += "(75+isnull(c.mark1,0))*0.20+(isnull(h.avggrade,0)+isnull(d.mark2,0))*0.55+(75+isnull(e.mark3,0))*0.10+(75+isnull(f.mark4,0))*0.15+isnull(g.mark5,0) as summark" & vbCrLf
        strsql += "from tb_student a " & vbCrLf
        ' Each derived table sums summark per student for a fixed list of stype codes in the
        ' chosen term and term date; a student with no rows in a group gets NULL, which isnull in
        ' the formula turns into 0.
        strsql += "left join (select sum(summark) as mark1,studynum from tb_politics " & vbCrLf
        strsql += "where stype in ('1','2','3','4','5','6','7') and term=@strTerm and termdate=@strStart  " & vbCrLf
        strsql += "group by studynum) as c on a.studynum=c.studynum" & vbCrLf
        strsql += "left join (select sum(summark) as mark2,studynum from tb_politics " & vbCrLf
        strsql += "where stype in ('15','16','17') and term=@strTerm and termdate=@strStart " & vbCrLf
        strsql += "group by studynum)  as d on a.studynum=d.studynum" & vbCrLf
        strsql += "left join (select sum(summark) as mark3,studynum from tb_politics " & vbCrLf
        strsql += "where stype in ('8','18','19') and term=@strTerm and termdate=@strStart " & vbCrLf
        strsql += "group by studynum)as e on a.studynum=e.studynum" & vbCrLf
        strsql += "left join (select sum(summark) as mark4,studynum from tb_politics " & vbCrLf
        strsql += "where stype in ('9','10','11') and term=@strTerm and termdate=@strStart " & vbCrLf
        strsql += "group by studynum)as f on a.studynum=f.studynum " & vbCrLf
        strsql += "left join (select sum(summark) as mark5,studynum from tb_politics " & vbCrLf
        strsql += "where stype in ('12','13','14','20') and term=@strTerm and termdate=@strStart " & vbCrLf
        strsql += "group by studynum)as g on a.studynum=g.studynum " & vbCrLf
        ' The term parameters swap roles here: tb_classandcourseandterm matches termdate to
        ' strTerm and termyear to strStart, while tb_politics matches termdate to strStart and
        ' term to strTerm.
        strsql += "left join (select avg(p.grade) as avggrade,p.studynum from tb_studygrade p " & vbCrLf
        strsql += " join  tb_classandcourseandterm q on p.classcourseid=q.id " & vbCrLf
        strsql += " where q.termdate=@strTerm and q.termyear=@strStart " & vbCrLf
        strsql += " group by p.studynum)as h on a.studynum=h.studynum " & vbCrLf
        ' Only the requested student is selected; an unknown study number gives no row, and the
        ' method then returns "0".
        strsql += " where a.studynum=@strNum"
        ds = SqlHelper.ExecuteDataset(ClsPublic.StrConn, CommandType.Text, strsql,
            New SqlParameter("@strTerm", If(strTerm, "")),
            New SqlParameter("@strStart", If(strStart, "")),
            New SqlParameter("@strNum", If(strNum, "")))
        ' When a row exists, the score is returned as the text of the computed decimal, and an
        ' empty text is replaced by "0".
        If ds.Tables(0).Rows.Count > 0 Then
            strMark = IIf(IsDBNull(ds.Tables(0).Rows(0)("summark").ToString.Trim), "0", ds.Tables(0).Rows(0)("summark").ToString.Trim)
            If strMark = "" Then
                strResult = "0"
            Else
                strResult = strMark
            End If
        Else
            strResult = "0"
        End If
        Return strResult
    End Function


End Class
