Imports System.Data.SqlClient
Imports System.Text

Partial Public Class continuation
    Inherits System.Web.UI.Page
    '连续三年班干部服务情况
    Protected strNum As String = "" '学号
    ''' <summary>
    ''' strStart is passed unchanged as the second argument to every CommonInfo call below, and it
    ''' must hold integer text because Page_Load also does arithmetic on it to derive strEnd. These
    ''' fields are Protected, so the page's markup can also read them, since the class generated
    ''' from the markup derives from this one.
    ''' </summary>
    Protected strStart As String = "" '起始学年
    Protected strTerm As String = "" '学期
    ''' <summary>
    ''' Page_Load fills this with strStart plus one, so a start year of "2008" gives "2009".
    ''' </summary>
    Protected strEnd As String = "" '终止学年
    ''' <summary>
    ''' Running total of the page. getPapers, getGood, getCompetition and getTeacherMark each add
    ''' one whole-number amount to it. Page_Load writes the final value into Label1 only after all
    ''' four have run.
    ''' </summary>
    Protected DblSum As Double = 0


    ''' <summary>
    ''' Runs on every request, including postbacks, because there is no IsPostBack check. Each load
    ''' reads the student, start year and term from session, rebuilds the three section tables into
    ''' td1, td2 and td3, and recomputes both displayed totals.
    ''' </summary>
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' When there is no student number in session, the handler returns at once. No tables are
        ' built, and Label1, Label2 and lblsum keep whatever their markup declares.
        If Session("studynum") Is Nothing Then
            ' Only studynum is checked here; startyear and term are read below without their own
            ' null test.
            Exit Sub
        End If
        ' The three session values are read through ToString, so startyear and term must be
        ' present whenever studynum is. If either is missing, a NullReferenceException is raised
        ' here instead of an early exit.
        strNum = Session("studynum").ToString.Trim
        strStart = Session("startyear").ToString.Trim
        strTerm = Session("term").ToString.Trim
        ' CInt requires startyear to be numeric text. For example, "2008" becomes 2008, plus one
        ' gives 2009, and this is stored back as "2009". A non-numeric value such as "2008-2009"
        ' throws InvalidCastException before any section is built.
        strEnd = (CInt(strStart) + 1).ToString.Trim
        ' Reset to zero, so the total holds only the amounts added by the four calls below in this
        ' request.
        DblSum = 0
        ' Call order matters only for DblSum. The first four calls each add to it, while getSum
        ' fills lblsum and leaves DblSum alone. As a result, Label1 and lblsum show two separately
        ' computed totals.
        Call getPapers()
        Call getGood()
        Call getCompetition()
        ' The teacher mark must be added before Label1 is set; it is the last contribution to
        ' DblSum.
        Call getTeacherMark()
        ' getSum has no dependency on the earlier calls and could run in any position without
        ' changing either label.
        Call getSum()

        ' Every addition goes through CInt, so DblSum holds a whole number by this point. Label1
        ' therefore shows, for example, "17" rather than a fraction.
        Label1.Text = DblSum.ToString.Trim
    End Sub

    ''' <summary>
    ''' Builds the first section. It fetches category 12 records, writes a header row and then one
    ''' row per record, and places the table in td1. It then adds that category's separately queried
    ''' total to DblSum.
    ''' </summary>
    Private Sub getPapers()
        Dim ds As DataSet
        Dim sb As New StringBuilder
        ' The loop below reads Tables(0) without a check. If this call yields Nothing or a DataSet
        ' with no tables, the method throws before td1 is filled.
        ds = CommonInfo.getCommonInfos(strNum, strStart, strTerm, 12) '班干部任职
        ' Every piece of markup is appended as a fixed-width padded literal. The padding only adds
        ' whitespace between tags, which the browser collapses, and the final Trim strips the
        ' padding at the start and end of the whole string.
        sb.Append("<table width='100%' class='MsoNormalTable' border='1' cellspacing='0' cellpadding='0' style='border-style:solid; border-width:1px; border-collapse: collapse; padding-left:4px; padding-right:4px; padding-top:1px; padding-bottom:1px' id='table2' bordercolor='#000000'>     ")
        ' The header row has five cells, each spanning four columns, and none of them carries
        ' caption text. The last four hold only a full-width space character.
        sb.Append("		<tr>                                                                                                                                                                                                                                                                    ")
        sb.Append("				<td valign='top' style='border-left: medium none; border-right: 1.0pt solid black; border-top: 1.0pt solid black; border-bottom: 1.0pt solid black; padding-left: 5.4pt; padding-right: 5.4pt; padding-top: 0cm; padding-bottom: 0cm' colspan='4'>              ")
        sb.Append("				</td>                                                                                                                                                                                                                                                           ")
        sb.Append("				<td valign='top' style='border-left: medium none; border-right: 1.0pt solid black; border-top: 1.0pt solid black; border-bottom: 1.0pt solid black; padding-left: 5.4pt; padding-right: 5.4pt; padding-top: 0cm; padding-bottom: 0cm; width: 19px;' colspan='4'>")
        sb.Append("                                                                                                                                                                                                                                                                               ")
        sb.Append("				　</td>                                                                                                                                                                                                                                                         ")
        sb.Append("				<td valign='top' style='border-left: medium none; border-right: 1.0pt solid black; border-top: 1.0pt solid black; border-bottom: 1.0pt solid black; padding-left: 5.4pt; padding-right: 5.4pt; padding-top: 0cm; padding-bottom: 0cm; width: 22px;' colspan='4'>")
        sb.Append("                                                                                                                                                                                                                                                                               ")
        sb.Append("				　</td>                                                                                                                                                                                                                                                         ")
        sb.Append("				<td valign='top' style='border-left: medium none; border-right: 1.0pt solid black; border-top: 1.0pt solid black; border-bottom: 1.0pt solid black; padding-left: 5.4pt; padding-right: 5.4pt; padding-top: 0cm; padding-bottom: 0cm' colspan='4'>              ")
        sb.Append("                                                                                                                                                                                                                                                                               ")
        sb.Append("				　</td>                                                                                                                                                                                                                                                         ")
        sb.Append("				<td valign='top' style='border-left: medium none; border-right: 1.0pt solid black; border-top: 1.0pt solid black; border-bottom: 1.0pt solid black; padding-left: 5.4pt; padding-right: 5.4pt; padding-top: 0cm; padding-bottom: 0cm' colspan='4' width='23%'>  ")
        sb.Append("                                                                                                                                                                                                                                                                               ")
        sb.Append("				　</td>                                                                                                                                                                                                                                                         ")
        sb.Append("                                                                                                                                                                                                                                                                               ")
        sb.Append("		</tr>                                                                                                                                                                                                                                                                   ")

        ' Each record becomes one row in the same five-cell layout as the header. When the query
        ' returns no rows, the table still renders, holding only the header row.
        For i As Integer = 0 To ds.Tables(0).Rows.Count - 1
            sb.Append("		<tr>                                                                                                                                                                                                                                                                    ")
            sb.Append("				<td valign='top' style='border-left: medium none; border-right: 1.0pt solid black; border-top: 1.0pt solid black; border-bottom: 1.0pt solid black; padding-left: 5.4pt; padding-right: 5.4pt; padding-top: 0cm; padding-bottom: 0cm' colspan='4'>              ")
            ' Values are HtmlEncoded because InnerHtml inserts the string as raw markup. A duty
            ' such as "A&B <x>" is therefore shown literally instead of being parsed as a tag.
            ' Columns are read by name, so a result table lacking duty, content, title, level or
            ' summark throws ArgumentException.
            sb.Append("				" & Server.HtmlEncode(ds.Tables(0).Rows(i)("duty").ToString.Trim) & "</td>                                                                                                                                                                                                                                                           ")
            sb.Append("				<td valign='top' style='border-left: medium none; border-right: 1.0pt solid black; border-top: 1.0pt solid black; border-bottom: 1.0pt solid black; padding-left: 5.4pt; padding-right: 5.4pt; padding-top: 0cm; padding-bottom: 0cm; width: 19px;' colspan='4'>")
            sb.Append("                 " & Server.HtmlEncode(ds.Tables(0).Rows(i)("content").ToString.Trim) & "                                                                                                                                                                                                                                                              ")
            sb.Append("				　</td>                                                                                                                                                                                                                                                         ")
            sb.Append("				<td valign='top' style='border-left: medium none; border-right: 1.0pt solid black; border-top: 1.0pt solid black; border-bottom: 1.0pt solid black; padding-left: 5.4pt; padding-right: 5.4pt; padding-top: 0cm; padding-bottom: 0cm; width: 22px;' colspan='4'>")
            sb.Append("                   " & Server.HtmlEncode(ds.Tables(0).Rows(i)("title").ToString.Trim) & "                                                                                                                                                                                                                                                            ")
            sb.Append("				　</td>                                                                                                                                                                                                                                                         ")
            sb.Append("				<td valign='top' style='border-left: medium none; border-right: 1.0pt solid black; border-top: 1.0pt solid black; border-bottom: 1.0pt solid black; padding-left: 5.4pt; padding-right: 5.4pt; padding-top: 0cm; padding-bottom: 0cm' colspan='4'>              ")
            sb.Append("                      " & Server.HtmlEncode(ds.Tables(0).Rows(i)("level").ToString.Trim) & "                                                                                                                                                                                                                                                         ")
            sb.Append("				　</td>                                                                                                                                                                                                                                                         ")
            sb.Append("				<td valign='top' style='border-left: medium none; border-right: 1.0pt solid black; border-top: 1.0pt solid black; border-bottom: 1.0pt solid black; padding-left: 5.4pt; padding-right: 5.4pt; padding-top: 0cm; padding-bottom: 0cm' colspan='4' width='23%'>  ")
            ' The per-record summark is only displayed here. The amount added to DblSum comes from
            ' the separate getCommonInfosSum call, not from adding up these cells, so the two
            ' agree only as far as that query matches these rows.
            sb.Append("                         " & Server.HtmlEncode(ds.Tables(0).Rows(i)("summark").ToString.Trim) & "                                                                                                                                                                                                                                                      ")
            sb.Append("				　</td>                                                                                                                                                                                                                                                         ")
            sb.Append("                                                                                                                                                                                                                                                                               ")
            sb.Append("		</tr>                                                                                                                                                                                                                                                                   ")
        Next
        ' The closing tag carries trailing padding like every other literal; the Trim on the next
        ' line removes it.
        sb.Append("</table>                                                                                                                                                                                                                                                                       ")
        ' td1 must be a server-side element declared in the markup. Assigning InnerHtml replaces
        ' whatever it held, so repeated loads do not accumulate tables.
        td1.InnerHtml = sb.ToString.Trim

        ' CInt rounds to the nearest whole number, with ties going to the even number. A section
        ' sum of 2.5 therefore adds 2, and 3.5 adds 4. A non-numeric or DBNull value throws
        ' InvalidCastException, and Label1 is never set.
        DblSum += CInt(CommonInfo.getCommonInfosSum(strNum, strStart, strTerm, 12)) '班干部任职情况
    End Sub

    ''' <summary>
    ''' Builds the second section from category 13 records, using the same pattern as getPapers. The
    ''' header row has one captioned cell and two blank cells. Each record row shows content, level
    ''' and summark. The result goes into td2, and the category total is added to DblSum.
    ''' </summary>
    Private Sub getGood()
        Dim ds As DataSet
        Dim sb As New StringBuilder
        ' As in getPapers, Tables(0) is read below without a check, so the query result must
        ' contain at least one table.
        ds = CommonInfo.getCommonInfos(strNum, strStart, strTerm, 13) '评优秀集体
        ' The table id differs from the other two sections, because all three tables end up in the
        ' same page.
        sb.Append("<table width='100%' class='MsoNormalTable' border='1' cellspacing='0' cellpadding='0' style='border-style:solid; border-width:1px; border-collapse: collapse; padding-left:4px; padding-right:4px; padding-top:1px; padding-bottom:1px' id='table3' bordercolor='#000000'>                                ")
        sb.Append("	<tr>                                                                                                                                                                                                                                                                                                   ")
        sb.Append("		<td valign='top' style='border-left: medium none; border-right: 1.0pt solid black; border-top: 1.0pt solid black; border-bottom: 1.0pt solid black; padding-left: 5.4pt; padding-right: 5.4pt; padding-top: 0cm; padding-bottom: 0cm; height: 18px; width: 306px; text-align: center;' colspan='2'>")
        sb.Append("            <span style='font-size: 10.5pt; font-family: 宋体; mso-bidi-font-size: 11.0pt; mso-ascii-font-family: Calibri;                                                                                                                                                                                ")
        sb.Append("                mso-hansi-font-family: Calibri; mso-bidi-font-family: 'Times New Roman'; mso-font-kerning: 1.0pt;                                                                                                                                                                                         ")
        sb.Append("                mso-ansi-language: EN-US; mso-fareast-language: ZH-CN; mso-bidi-language: AR-SA'>                                                                                                                                                                                                         ")
        ' Only this first header cell carries a caption. It spans two columns and sits above the
        ' content values; the level and summark columns have blank headers.
        sb.Append("                被评为先进或优秀的全称</span></td>                                                                                                                                                                                                                                                        ")
        sb.Append("		<td valign='top' style='border-left: medium none; border-right: 1.0pt solid black; border-top: 1.0pt solid black; border-bottom: 1.0pt solid black; padding-left: 5.4pt; padding-right: 5.4pt; padding-top: 0cm; padding-bottom: 0cm; height: 18px; width: 98px;'>                                 ")
        sb.Append("		　</td>                                                                                                                                                                                                                                                                                            ")
        sb.Append("		<td valign='top' style='border-left: medium none; border-right: 1.0pt solid black; border-top: 1.0pt solid black; border-bottom: 1.0pt solid black; padding-left: 5.4pt; padding-right: 5.4pt; padding-top: 0cm; padding-bottom: 0cm; height: 18px;' width='19%'>                                  ")
        sb.Append("		　</td>                                                                                                                                                                                                                                                                                            ")
        sb.Append("	</tr>                                                                                                                                                                                                                                                                                                  ")
        ' Zero records leave just the header row. Otherwise there is one row per record, in query
        ' order.
        For i As Integer = 0 To ds.Tables(0).Rows.Count - 1
            sb.Append("	<tr>                                                                                                                                                                                                                                                                                                   ")
            sb.Append("		<td valign='top' style='border-left: medium none; border-right: 1.0pt solid black; border-top: 1.0pt solid black; border-bottom: 1.0pt solid black; padding-left: 5.4pt; padding-right: 5.4pt; padding-top: 0cm; padding-bottom: 0cm; height: 18px; width: 306px; text-align: center;' colspan='2'>")
            sb.Append("            <span style='font-size: 10.5pt; font-family: 宋体; mso-bidi-font-size: 11.0pt; mso-ascii-font-family: Calibri;                                                                                                                                                                                ")
            sb.Append("                mso-hansi-font-family: Calibri; mso-bidi-font-family: 'Times New Roman'; mso-font-kerning: 1.0pt;                                                                                                                                                                                         ")
            sb.Append("                mso-ansi-language: EN-US; mso-fareast-language: ZH-CN; mso-bidi-language: AR-SA'>                                                                                                                                                                                                         ")
            ' The content text is encoded and placed inside the span, so it picks up the span's
            ' font styling just as the caption does.
            sb.Append("               " & Server.HtmlEncode(ds.Tables(0).Rows(i)("content").ToString.Trim) & "</span></td>                                                                                                                                                                                                                                                        ")
            sb.Append("		<td valign='top' style='border-left: medium none; border-right: 1.0pt solid black; border-top: 1.0pt solid black; border-bottom: 1.0pt solid black; padding-left: 5.4pt; padding-right: 5.4pt; padding-top: 0cm; padding-bottom: 0cm; height: 18px; width: 98px;'>                                 ")
            ' Level and summark are each prefixed with a full-width space, matching the blank
            ' header cells above them.
            sb.Append("		　" & Server.HtmlEncode(ds.Tables(0).Rows(i)("level").ToString.Trim) & "</td>                                                                                                                                                                                                                                                                                            ")
            sb.Append("		<td valign='top' style='border-left: medium none; border-right: 1.0pt solid black; border-top: 1.0pt solid black; border-bottom: 1.0pt solid black; padding-left: 5.4pt; padding-right: 5.4pt; padding-top: 0cm; padding-bottom: 0cm; height: 18px;' width='19%'>                                  ")
            sb.Append("		　" & Server.HtmlEncode(ds.Tables(0).Rows(i)("summark").ToString.Trim) & "</td>                                                                                                                                                                                                                                                                                            ")
            sb.Append("	</tr>                                                                                                                                                                                                                                                                                                  ")
        Next
        ' The padded closing tag is trimmed along with everything else when the string is
        ' assigned.
        sb.Append("</table>                                                                                                                                                                                                                                                                       ")

        ' td2 is fully replaced on every load, including postbacks, because the whole table is
        ' rebuilt each time.
        td2.InnerHtml = sb.ToString.Trim

        ' The same CInt rounding applies as in getPapers: a category total of 1.5 adds 2, and 0.5
        ' adds 0.
        DblSum += CInt(CommonInfo.getCommonInfosSum(strNum, strStart, strTerm, 13)) '评优秀集体
    End Sub

    ''' <summary>
    ''' Builds the third section from category 14 records and places it in td3. The header captions
    ''' the first two columns and leaves the last two blank. Each record row shows title, content,
    ''' level and summark, in that order. The category total is then added to DblSum.
    ''' </summary>
    Private Sub getCompetition()
        Dim ds As DataSet
        Dim sb As New StringBuilder
        ' Tables(0) is again read without a check, so the result must contain at least one table.
        ds = CommonInfo.getCommonInfos(strNum, strStart, strTerm, 14) '参加并获奖
        sb.Append("<table width='100%' class='MsoNormalTable' border='1' cellspacing='0' cellpadding='0' style='border-style:solid; border-width:1px; border-collapse: collapse; padding-left:4px; padding-right:4px; padding-top:1px; padding-bottom:1px' id='table4' bordercolor='#000000'>                ")
        sb.Append("	<tr>                                                                                                                                                                                                                                                                                   ")
        sb.Append("	<td valign='top' style='border-left: medium none; border-right: 1.0pt solid black; border-top: 1.0pt solid black; border-bottom: 1.0pt solid black; padding-left: 5.4pt; padding-right: 5.4pt; padding-top: 0cm; padding-bottom: 0cm; width: 171px; height: 18px; text-align: center;'>")
        sb.Append("        <span style='font-size: 10.5pt; font-family: 宋体; mso-bidi-font-size: 11.0pt; mso-ascii-font-family: Calibri;                                                                                                                                                                    ")
        sb.Append("            mso-hansi-font-family: Calibri; mso-bidi-font-family: 'Times New Roman'; mso-font-kerning: 1.0pt;                                                                                                                                                                             ")
        sb.Append("            mso-ansi-language: EN-US; mso-fareast-language: ZH-CN; mso-bidi-language: AR-SA'>                                                                                                                                                                                             ")
        ' The first two header cells are captioned, sitting above the title and content values;
        ' the level and summark headers are blank.
        sb.Append("            项目</span></td>                                                                                                                                                                                                                                                              ")
        sb.Append("	<td valign='top' style='border-left: medium none; border-right: 1.0pt solid black; border-top: 1.0pt solid black; border-bottom: 1.0pt solid black; padding-left: 5.4pt; padding-right: 5.4pt; padding-top: 0cm; padding-bottom: 0cm; height: 18px; width: 168px; text-align: center;'>")
        sb.Append("        <span style='font-size: 10.5pt; font-family: 宋体; mso-bidi-font-size: 11.0pt; mso-ascii-font-family: Calibri;                                                                                                                                                                    ")
        sb.Append("            mso-hansi-font-family: Calibri; mso-bidi-font-family: 'Times New Roman'; mso-font-kerning: 1.0pt;                                                                                                                                                                             ")
        sb.Append("            mso-ansi-language: EN-US; mso-fareast-language: ZH-CN; mso-bidi-language: AR-SA'>                                                                                                                                                                                             ")
        sb.Append("            获奖情况</span></td>                                                                                                                                                                                                                                                          ")
        sb.Append("    <td valign='top' style='border-left: medium none; border-right: 1.0pt solid black; border-top: 1.0pt solid black; border-bottom: 1.0pt solid black; padding-left: 5.4pt; padding-right: 5.4pt; padding-top: 0cm; padding-bottom: 0cm; height: 18px; width: 107px;'>                   ")
        sb.Append("                                                                                                                                                                                                                                                                                          ")
        sb.Append("				　</td>                                                                                                                                                                                                                                                                    ")
        sb.Append("    <td valign='top' style='border-left: medium none; border-right: 1.0pt solid black; border-top: 1.0pt solid black; border-bottom: 1.0pt solid black; padding-left: 5.4pt; padding-right: 5.4pt; padding-top: 0cm; padding-bottom: 0cm; height: 18px;' width='19%'>                     ")
        sb.Append("                                                                                                                                                                                                                                                                                          ")
        sb.Append("				　</td>                                                                                                                                                                                                                                                                    ")
        sb.Append("                                                                                                                                                                                                                                                                                          ")
        sb.Append("	</tr>                                                                                                                                                                                                                                                                                  ")
        ' Rows follow query order. Here title comes before content, unlike getPapers, where
        ' content precedes title, so a column change must be made in the header and the row loop
        ' together.
        For i As Integer = 0 To ds.Tables(0).Rows.Count - 1
            sb.Append("	<tr>                                                                                                                                                                                                                                                                                   ")
            sb.Append("	<td valign='top' style='border-left: medium none; border-right: 1.0pt solid black; border-top: 1.0pt solid black; border-bottom: 1.0pt solid black; padding-left: 5.4pt; padding-right: 5.4pt; padding-top: 0cm; padding-bottom: 0cm; width: 171px; height: 18px; text-align: center;'>")
            sb.Append("        <span style='font-size: 10.5pt; font-family: 宋体; mso-bidi-font-size: 11.0pt; mso-ascii-font-family: Calibri;                                                                                                                                                                    ")
            sb.Append("            mso-hansi-font-family: Calibri; mso-bidi-font-family: 'Times New Roman'; mso-font-kerning: 1.0pt;                                                                                                                                                                             ")
            sb.Append("            mso-ansi-language: EN-US; mso-fareast-language: ZH-CN; mso-bidi-language: AR-SA'>                                                                                                                                                                                             ")
            ' Title and content are HtmlEncoded inside styled spans. Level and summark are encoded
            ' into plain cells followed by a full-width space.
            sb.Append("            " & Server.HtmlEncode(ds.Tables(0).Rows(i)("title").ToString.Trim) & "</span></td>                                                                                                                                                                                                                                                              ")
            sb.Append("	<td valign='top' style='border-left: medium none; border-right: 1.0pt solid black; border-top: 1.0pt solid black; border-bottom: 1.0pt solid black; padding-left: 5.4pt; padding-right: 5.4pt; padding-top: 0cm; padding-bottom: 0cm; height: 18px; width: 168px; text-align: center;'>")
            sb.Append("        <span style='font-size: 10.5pt; font-family: 宋体; mso-bidi-font-size: 11.0pt; mso-ascii-font-family: Calibri;                                                                                                                                                                    ")
            sb.Append("            mso-hansi-font-family: Calibri; mso-bidi-font-family: 'Times New Roman'; mso-font-kerning: 1.0pt;                                                                                                                                                                             ")
            sb.Append("            mso-ansi-language: EN-US; mso-fareast-language: ZH-CN; mso-bidi-language: AR-SA'>                                                                                                                                                                                             ")
            sb.Append("            " & Server.HtmlEncode(ds.Tables(0).Rows(i)("content").ToString.Trim) & "</span></td>                                                                                                                                                                                                                                                          ")
            sb.Append("    <td valign='top' style='border-left: medium none; border-right: 1.0pt solid black; border-top: 1.0pt solid black; border-bottom: 1.0pt solid black; padding-left: 5.4pt; padding-right: 5.4pt; padding-top: 0cm; padding-bottom: 0cm; height: 18px; width: 107px;'>                   ")
            sb.Append("               " & Server.HtmlEncode(ds.Tables(0).Rows(i)("level").ToString.Trim) & "                                                                                                                                                                                                                                                                           ")
            sb.Append("				　</td>                                                                                                                                                                                                                                                                    ")
            sb.Append("    <td valign='top' style='border-left: medium none; border-right: 1.0pt solid black; border-top: 1.0pt solid black; border-bottom: 1.0pt solid black; padding-left: 5.4pt; padding-right: 5.4pt; padding-top: 0cm; padding-bottom: 0cm; height: 18px;' width='19%'>                     ")
            sb.Append("                         " & Server.HtmlEncode(ds.Tables(0).Rows(i)("summark").ToString.Trim) & "                                                                                                                                                                                                                                                                 ")
            sb.Append("				　</td>                                                                                                                                                                                                                                                                    ")
            sb.Append("                                                                                                                                                                                                                                                                                          ")
            sb.Append("	</tr>                                                                                                                                                                                                                                                                                  ")
        Next
        sb.Append("</table>                                                                                                                                                                                                                                                                       ")

        ' td3 is replaced on every load, just like td1 and td2.
        td3.InnerHtml = sb.ToString.Trim

        ' The same CInt rounding applies to this total: 4.5 adds 4, and 5.5 adds 6.
        DblSum += CInt(CommonInfo.getCommonInfosSum(strNum, strStart, strTerm, 14)) '参加并获奖

    End Sub

    '获取班主任评分
    Private Sub getTeacherMark()
        ' Label2 starts at "0", since the Integer 0 is converted to text. The later CInt then
        ' still has a number to parse when the category 20 query returns no rows.
        Label2.Text = 0
        Dim ds As DataSet
        ' Only the first returned row is used; any further rows are ignored.
        ds = CommonInfo.getCommonInfos(strNum, strStart, strTerm, 20)
        If ds.Tables(0).Rows.Count > 0 Then
            ' IIf evaluates both branches before choosing, which is harmless here because both are
            ' plain reads. A DBNull summark shows as 0; a value of 85.5 shows as "85.5".
            Label2.Text = IIf(IsDBNull(ds.Tables(0).Rows(0)("summark")), 0, ds.Tables(0).Rows(0)("summark"))
        End If

        ' CInt parses the label text and rounds it. "85.5" adds 86 while Label2 still shows 85.5,
        ' and "84.5" adds 84 because ties go to even. Text that is not a number throws
        ' InvalidCastException, and Label1 is never set.
        DblSum += CInt(Label2.Text.Trim)
    End Sub


    '获取品行表现奖励分
    Private Sub getSum()
        ' This calls the three-argument overload, with no category code, and assigns its result
        ' directly to lblsum. The value is shown as returned, without CInt rounding, and it does
        ' not feed DblSum, so lblsum and Label1 are independent figures.
        lblsum.Text = CommonInfo.getCommonInfosSum(strNum, strStart, strTerm)
    End Sub
End Class
