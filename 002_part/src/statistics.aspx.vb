Imports System.Data
Imports System.Text
Imports System.Web

Partial Class statistics
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' Per-request values set in Page_Load and read by getStatistic. strstudentnum and strTeacher
    ''' stay empty when getGradeInfo returns no row for the class.
    ''' </summary>
    Dim strschool = "", strClassid = "", strstart = "", strterm = "", strend = "", strstudentnum = ""
    Dim strTeacher As String = ""
    ''' <summary>
    ''' Does everything on the first load only. It reads the session, builds the two labels, then
    ''' fills the table. A postback rebuilds nothing.
    ''' </summary>
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

        If IsPostBack = False Then
            ' Fetched before the session check; it is used only in the title built below.
            strschool = ClsPublic.getSchool()

            ' Without a start year in session the method returns, leaving the labels and the table
            ' unset. Term and the cookie entries are read afterwards with no null check, so they
            ' must be present whenever startyear is.
            If Session("startyear") Is Nothing Then Exit Sub
            strstart = Session("startyear").ToString().Trim()
            strterm = Session("term").ToString().Trim()

            Dim cookclassid As HttpCookie = Session("class")
            ' The one-argument Response.Redirect ends the response, so cookclassid is not
            ' dereferenced as Nothing below.
            If cookclassid Is Nothing Then Response.Redirect("login.aspx")

            ' A value of "0" leaves strClassid as the empty string. That string is then passed
            ' both to getGradeInfo and to getStatistics.
            If cookclassid.Value <> "0" Then
                strClassid = cookclassid.Value

            End If

            ' End year is the start year plus one. For example, "2019" becomes "2020". A
            ' non-integer start year makes CType throw.
            strend = (CType(strstart, Integer) + 1).ToString().Trim()

            ' The title reads year range, term, then school. With start 2019 it begins
            ' "2019--2020学年" followed by the term text. Unlike lblClass, these pieces are not
            ' HTML-encoded.
            lblSchool.Text = strstart & "--" & strend & "学年" & strterm & strschool & "综合测评成绩公示表"

            ' Class details come from a separate query. Only the first row is read, and only when
            ' at least one row exists, so an unknown class leaves head count and teacher empty
            ' instead of throwing.
            Dim dsgrade As DataSet = ClsPublic.getGradeInfo(strClassid)
            If dsgrade.Tables(0).Rows.Count > 0 Then
                ' Head count is kept as text exactly as stored, trimmed, and only shown in the
                ' label.
                strstudentnum = dsgrade.Tables(0).Rows(0).Item("studentnum").ToString().Trim()
                strTeacher = dsgrade.Tables(0).Rows(0).Item("teacher").ToString().Trim()
            End If


            ''获取班级名称       
            Dim cookclass As HttpCookie = Session("classname")
            ' These cookies hold URL-encoded text and are dereferenced without a null check, so
            ' each must be in session.
            Dim cookgrade As HttpCookie = Session("gradename")
            Dim cookspecial As HttpCookie = Session("specialname")

            ' Cookie values are URL-decoded to recover the stored text, then HTML-encoded together
            ' with head count and teacher. Database and session content therefore appear in the
            ' label only as plain text.
            lblClass.Text = HttpUtility.HtmlEncode(Server.UrlDecode(cookspecial.Value)) & HttpUtility.HtmlEncode(Server.UrlDecode(cookgrade.Value)) & "年级-" & HttpUtility.HtmlEncode(Server.UrlDecode(cookclass.Value)) & "班  人数：" & HttpUtility.HtmlEncode(strstudentnum) & "  班主任：" & HttpUtility.HtmlEncode(strTeacher)

            ' Must run after strstart, strterm and strClassid are set, since it queries with them.
            getStatistic()

        End If

    End Sub

    ''' <summary>
    ''' Builds the published score table as one HTML string. A header row of eleven columns comes
    ''' first, then one row per record in the first table from getStatistics. The string is then
    ''' assigned to td.InnerHtml. Data rows follow the order in which records arrive, numbered from
    ''' 1. With no records, only the header row is produced.
    ''' </summary>
    Private Sub getStatistic()

        Dim record As StringBuilder = New StringBuilder()

        ' Only Tables(0) is used, so the result must contain at least one table or the loop below
        ' throws.
        Dim ds As DataSet = ClsPublic.getStatistics(strstart, strterm, strClassid)

        ' Padding spaces inside each literal are sent to the browser as written; only the two ends
        ' of the final string are trimmed.
        record.Append("<table class='MsoNormalTable' border='0' cellspacing='0' cellpadding='0' style='border-collapse: collapse; border: medium none' id='table2'>                                                                                                                     ")
        record.Append("  <tr>                                                                                                                                                                                                                                                           ")
        ' Header cells define the column order. The loop below must append data cells in exactly
        ' this order: number, name, student number, four weighted marks, bonus, study grade,
        ' total, remark.
        record.Append("	<td  style='width: 25pt; border: 1.0pt solid black; padding-left: 5.4pt; padding-right: 5.4pt; padding-top: 0cm; padding-bottom: 0cm; height: 31px;'>                                                                                                         ")
        record.Append("	<p class='MsoNormal'><span style='font-family: 宋体; font-size: 10pt;'>序号</span></td>                                                                                                                                                                       ")
        record.Append("	<td  style='width: 46pt; border-left: medium none; border-right: 1.0pt solid black; border-top: 1.0pt solid black; border-bottom: 1.0pt solid black; padding-left: 5.4pt; padding-right: 5.4pt; padding-top: 0cm; padding-bottom: 0cm; height: 31px;'>        ")
        record.Append("	<p class='MsoNormal'><span style='font-family: 宋体; font-size: 10pt;'>姓名</span></td>                                                                                                                                                                       ")
        record.Append("			<td  style='width: 46pt; border-left: medium none; border-right: 1.0pt solid black; border-top: 1.0pt solid black; border-bottom: 1.0pt solid black; padding-left: 5.4pt; padding-right: 5.4pt; padding-top: 0cm; padding-bottom: 0cm; height: 31px;'>")
        record.Append("	<p class='MsoNormal'><span style='font-family: 宋体; font-size: 10pt;'>学号</span></td>                                                                                                                                                                       ")
        record.Append("	<td  style='width: 65pt; border-left: medium none; border-right: 1.0pt solid black; border-top: 1.0pt solid black; border-bottom: 1.0pt solid black; padding-left: 5.4pt; padding-right: 5.4pt; padding-top: 0cm; padding-bottom: 0cm; height: 31px;'>        ")
        record.Append("	<p class='MsoNormal'>                                                                                                                                                                                                                                         ")
        ' The percentages in these four headers are display text only. The 20, 50, 15 and 15
        ' weights sum to 100, but nothing on this page applies them; the total shown per row is
        ' read from the data.
        record.Append("           <span style='font-size: 10pt'><span style='font-family: 宋体'>德育素质(</span><span lang='EN-US'>20%)</span></span>                                                                                                                                   ")
        record.Append("       </td>                                                                                                                                                                                                                                                     ")
        record.Append("	<td  style='width: 67pt; border-left: medium none; border-right: 1.0pt solid black; border-top: 1.0pt solid black; border-bottom: 1.0pt solid black; padding-left: 5.4pt; padding-right: 5.4pt; padding-top: 0cm; padding-bottom: 0cm; height: 31px;'>        ")
        record.Append("	<p class='MsoNormal'>                                                                                                                                                                                                                                         ")
        record.Append("           <span style='font-size: 10pt'><span style='font-family: 宋体'>智育素质(</span><span lang='EN-US'>50%)</span></span>                                                                                                                                   ")
        record.Append("       </td>                                                                                                                                                                                                                                                     ")
        record.Append("	<td  style='width: 65pt; border-left: medium none; border-right: 1.0pt solid black; border-top: 1.0pt solid black; border-bottom: 1.0pt solid black; padding-left: 5.4pt; padding-right: 5.4pt; padding-top: 0cm; padding-bottom: 0cm; height: 31px;'>        ")
        record.Append("	<p class='MsoNormal'>                                                                                                                                                                                                                                         ")
        record.Append("           <span style='font-size: 10pt'><span style='font-family: 宋体'>身心素质(</span><span lang='EN-US'>15%)</span></span>                                                                                                                                   ")
        record.Append("       </td>                                                                                                                                                                                                                                                     ")
        record.Append("	<td  style='width: 63pt; border-left: medium none; border-right: 1.0pt solid black; border-top: 1.0pt solid black; border-bottom: 1.0pt solid black; padding-left: 5.4pt; padding-right: 5.4pt; padding-top: 0cm; padding-bottom: 0cm; height: 31px;'>        ")
        record.Append("	<p class='MsoNormal'>                                                                                                                                                                                                                                         ")
        record.Append("           <span style='font-size: 10pt'><span style='font-family: 宋体'>能力素质</span><span lang='EN-US'>(15%)</span></span>                                                                                                                                   ")
        record.Append("       </td>                                                                                                                                                                                                                                                     ")
        ' Bonus points header; its data cell is filled from mark5.
        record.Append("	<td  style='width: 31pt; border-left: medium none; border-right: 1.0pt solid black; border-top: 1.0pt solid black; border-bottom: 1.0pt solid black; padding-left: 5.4pt; padding-right: 5.4pt; padding-top: 0cm; padding-bottom: 0cm; height: 31px;'>        ")
        record.Append("	<p class='MsoNormal'><span style='font-family: 宋体; font-size: 10pt;'>附加分</span></td>                                                                                                                                                                     ")
        ' Study grade header; its data cell is filled from avggrade.
        record.Append("	<td  style='width: 43pt; border-left: medium none; border-right: 1.0pt solid black; border-top: 1.0pt solid black; border-bottom: 1.0pt solid black; padding-left: 5.4pt; padding-right: 5.4pt; padding-top: 0cm; padding-bottom: 0cm; height: 31px;'>        ")
        record.Append("	<p class='MsoNormal'><span style='font-family: 宋体; font-size: 10pt;'>学习成绩</span></td>                                                                                                                                                                   ")
        ' Comprehensive score header; its value comes from the total column, not from the marks on
        ' this row.
        record.Append("	<td  style='width: 62pt; border-left: medium none; border-right: 1.0pt solid black; border-top: 1.0pt solid black; border-bottom: 1.0pt solid black; padding-left: 5.4pt; padding-right: 5.4pt; padding-top: 0cm; padding-bottom: 0cm; height: 31px;'>        ")
        record.Append("	<p class='MsoNormal'><span style='font-family: 宋体; font-size: 10pt;'>综合素质分数</span></td>                                                                                                                                                               ")
        ' The remark column has a header, but its data cell is always empty.
        record.Append("	<td  style='width: 65pt; border-left: medium none; border-right: 1.0pt solid black; border-top: 1.0pt solid black; border-bottom: 1.0pt solid black; padding-left: 5.4pt; padding-right: 5.4pt; padding-top: 0cm; padding-bottom: 0cm; height: 31px;'>        ")
        record.Append("	<p class='MsoNormal'><span style='font-family: 宋体; font-size: 10pt;'>备注</span></td>                                                                                                                                                                       ")
        record.Append("</tr>                                                                                                                                                                                                                                          ")


        ' i runs from 0 to Count - 1, one row per record. When Count is 0 the body never runs.
        For i As Integer = 0 To ds.Tables(0).Rows.Count - 1

            record.Append("  <tr>                                                                                                                                                                                                                                                           ")
            record.Append("	<td  style='width: 25pt; border: 1.0pt solid black; padding-left: 5.4pt; padding-right: 5.4pt; padding-top: 0cm; padding-bottom: 0cm; height: 31px;'>                                                                                                         ")
            ' The sequence number is the zero-based index plus one, so the first record shows 1
            ' and the tenth shows 10. It is an integer joined with &, so it needs no encoding.
            record.Append("	<p class='MsoNormal'><span style='font-family: 宋体; font-size: 10pt;'>" & (i + 1) & "</span></td>                                                                                                                                                                       ")
            record.Append("	<td  style='width: 46pt; border-left: medium none; border-right: 1.0pt solid black; border-top: 1.0pt solid black; border-bottom: 1.0pt solid black; padding-left: 5.4pt; padding-right: 5.4pt; padding-top: 0cm; padding-bottom: 0cm; height: 31px;'>        ")
            ' Names and other database text are HTML-encoded because InnerHtml inserts the string
            ' as markup.
            record.Append("	<p class='MsoNormal'><span style='font-family: 宋体; font-size: 10pt;'>" + HttpUtility.HtmlEncode(ds.Tables(0).Rows(i).Item("name").ToString().Trim()) + "</span></td>                                                                                                                                                                       ")
            record.Append("			<td  style='width: 46pt; border-left: medium none; border-right: 1.0pt solid black; border-top: 1.0pt solid black; border-bottom: 1.0pt solid black; padding-left: 5.4pt; padding-right: 5.4pt; padding-top: 0cm; padding-bottom: 0cm; height: 31px;'>")
            record.Append("	<p class='MsoNormal'><span style='font-family: 宋体; font-size: 10pt;'>" + HttpUtility.HtmlEncode(ds.Tables(0).Rows(i).Item("studynum").ToString().Trim()) + "</span></td>                                                                                                                                                                       ")
            record.Append("	<td  style='width: 65pt; border-left: medium none; border-right: 1.0pt solid black; border-top: 1.0pt solid black; border-bottom: 1.0pt solid black; padding-left: 5.4pt; padding-right: 5.4pt; padding-top: 0cm; padding-bottom: 0cm; height: 31px;'>        ")
            record.Append("	<p class='MsoNormal'>                                                                                                                                                                                                                                         ")
            ' mark1 fills the 20% column.
            record.Append("           <span style='font-size: 10pt'><span style='font-family: 宋体'>" + HttpUtility.HtmlEncode(ds.Tables(0).Rows(i).Item("mark1").ToString().Trim()) + "</span></span>                                                                                                                                   ")
            record.Append("       </td>                                                                                                                                                                                                                                                     ")
            record.Append("	<td  style='width: 67pt; border-left: medium none; border-right: 1.0pt solid black; border-top: 1.0pt solid black; border-bottom: 1.0pt solid black; padding-left: 5.4pt; padding-right: 5.4pt; padding-top: 0cm; padding-bottom: 0cm; height: 31px;'>        ")
            record.Append("	<p class='MsoNormal'>                                                                                                                                                                                                                                         ")
            ' mark2 fills the 50% column.
            record.Append("           <span style='font-size: 10pt'><span style='font-family: 宋体'>" + HttpUtility.HtmlEncode(ds.Tables(0).Rows(i).Item("mark2").ToString().Trim()) + "</span></span>                                                                                                                                   ")
            record.Append("       </td>                                                                                                                                                                                                                                                     ")
            record.Append("	<td  style='width: 65pt; border-left: medium none; border-right: 1.0pt solid black; border-top: 1.0pt solid black; border-bottom: 1.0pt solid black; padding-left: 5.4pt; padding-right: 5.4pt; padding-top: 0cm; padding-bottom: 0cm; height: 31px;'>        ")
            record.Append("	<p class='MsoNormal'>                                                                                                                                                                                                                                         ")
            ' mark3 fills the first 15% column.
            record.Append("           <span style='font-size: 10pt'><span style='font-family: 宋体'>" + HttpUtility.HtmlEncode(ds.Tables(0).Rows(i).Item("mark3").ToString().Trim()) + "</span></span>                                                                                                                                   ")
            record.Append("       </td>                                                                                                                                                                                                                                                     ")
            record.Append("	<td  style='width: 63pt; border-left: medium none; border-right: 1.0pt solid black; border-top: 1.0pt solid black; border-bottom: 1.0pt solid black; padding-left: 5.4pt; padding-right: 5.4pt; padding-top: 0cm; padding-bottom: 0cm; height: 31px;'>        ")
            record.Append("	<p class='MsoNormal'>                                                                                                                                                                                                                                         ")
            ' mark4 fills the second 15% column. Together with mark1 to mark3 it must stay in the
            ' same order as the four weighted headers.
            record.Append("           <span style='font-size: 10pt'><span style='font-family: 宋体'>" + HttpUtility.HtmlEncode(ds.Tables(0).Rows(i).Item("mark4").ToString().Trim()) + "</span></span>                                                                                                                                   ")
            record.Append("       </td>                                                                                                                                                                                                                                                     ")
            record.Append("	<td  style='width: 31pt; border-left: medium none; border-right: 1.0pt solid black; border-top: 1.0pt solid black; border-bottom: 1.0pt solid black; padding-left: 5.4pt; padding-right: 5.4pt; padding-top: 0cm; padding-bottom: 0cm; height: 31px;'>        ")
            ' mark5 goes under the bonus header.
            record.Append("	<p class='MsoNormal'><span style='font-family: 宋体; font-size: 10pt;'>" + HttpUtility.HtmlEncode(ds.Tables(0).Rows(i).Item("mark5").ToString().Trim()) + "</span></td>                                                                                                                                                                     ")
            record.Append("	<td  style='width: 43pt; border-left: medium none; border-right: 1.0pt solid black; border-top: 1.0pt solid black; border-bottom: 1.0pt solid black; padding-left: 5.4pt; padding-right: 5.4pt; padding-top: 0cm; padding-bottom: 0cm; height: 31px;'>        ")
            ' avggrade is shown as stored, trimmed, with no rounding or formatting applied here.
            record.Append("	<p class='MsoNormal'><span style='font-family: 宋体; font-size: 10pt;'>" + HttpUtility.HtmlEncode(ds.Tables(0).Rows(i).Item("avggrade").ToString().Trim()) + "</span></td>                                                                                                                                                                   ")
            record.Append("	<td  style='width: 62pt; border-left: medium none; border-right: 1.0pt solid black; border-top: 1.0pt solid black; border-bottom: 1.0pt solid black; padding-left: 5.4pt; padding-right: 5.4pt; padding-top: 0cm; padding-bottom: 0cm; height: 31px;'>        ")
            ' total is shown as stored. It is not checked against the marks on the same row.
            record.Append("	<p class='MsoNormal'><span style='font-family: 宋体; font-size: 10pt;'>" + HttpUtility.HtmlEncode(ds.Tables(0).Rows(i).Item("total").ToString().Trim()) + "</span></td>                                                                                                                                                               ")
            ' The remark cell stays empty, keeping each data row at the same eleven cells as the
            ' header.
            record.Append("	<td  style='width: 65pt; border-left: medium none; border-right: 1.0pt solid black; border-top: 1.0pt solid black; border-bottom: 1.0pt solid black; padding-left: 5.4pt; padding-right: 5.4pt; padding-top: 0cm; padding-bottom: 0cm; height: 31px;'>        ")
            record.Append("	</td>                                                                                                                                                                       ")
            record.Append("</tr>                                                                                                                                                                                                                                          ")

        Next

        record.Append("</table> ")

        ' The finished markup replaces the contents of td. Because no encoding happens at this
        ' step, each data value was already encoded when it was appended above.
        Me.td.InnerHtml = record.ToString().Trim()

    End Sub

End Class
