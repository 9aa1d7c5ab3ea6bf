Imports System.Data
Imports System.Text
Imports System.Web

Partial Class burse
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' Per-request values filled by Page_Load and then read by getStatistic. A new page object is
    ''' built for each request, so these values only exist during the first, non-postback load that
    ''' sets them. strend is derived from strstart. strClassid stays empty unless the session's
    ''' class cookie holds something other than "0".
    ''' </summary>
    Dim strschool = "", strClassid = "", strstart = "", strterm = "", strend = ""
    ''' <summary>
    ''' All work happens inside the IsPostBack check. On a postback the labels and the table are not
    ''' rebuilt from session or the database.
    ''' </summary>
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

        If IsPostBack = False Then
            ' The school name is fetched before the session check, but it is only used in the
            ' title set further down.
            strschool = ClsPublic.getSchool()

            ' If the session has no start year, the page returns silently and leaves the labels
            ' and the table unset. The reads that follow assume login stored term, class and the
            ' three name cookies alongside startyear.
            If Session("startyear") Is Nothing Then Exit Sub
            strstart = Session("startyear").ToString().Trim()
            ' Term is read with no null check, so it must be in session whenever startyear is.
            strterm = Session("term").ToString().Trim()

            ' The session stores HttpCookie objects rather than plain strings. A missing class
            ' entry sends the user to login.aspx, and the one-argument Response.Redirect ends the
            ' response, so cookclassid.Value below is not reached with Nothing.
            Dim cookclassid As HttpCookie = Session("class")
            If cookclassid Is Nothing Then Response.Redirect("login.aspx")

            ' A class value of "0" leaves strClassid as the empty string, and that empty string is
            ' what getBurses receives as the class argument.
            If cookclassid.Value <> "0" Then
                strClassid = cookclassid.Value

            End If

            ''获取班级名称       
            Dim cookclass As HttpCookie = Session("classname")
            ' These cookies hold URL-encoded text that is decoded when the label is built. They
            ' are dereferenced without a null check, so each must exist in session.
            Dim cookgrade As HttpCookie = Session("gradename")
            Dim cookspecial As HttpCookie = Session("specialname")

            ' The academic year ends one after the start year. For example, startyear "2019" gives
            ' strend "2020" and the heading text "2019--2020学年" followed by the term. A start year
            ' that is not an integer string makes CType throw here.
            strend = (CType(strstart, Integer) + 1).ToString().Trim()

            lblSchool.Text = strschool & "专业奖学金、生活补助费审批表"
            ' Each cookie value is URL-decoded to recover the stored text, then HTML-encoded, as
            ' is the year and term text. As a result, session content can only appear as plain
            ' text in the label.
            lblClass.Text = HttpUtility.HtmlEncode(Server.UrlDecode(cookspecial.Value)) & HttpUtility.HtmlEncode(Server.UrlDecode(cookgrade.Value)) & "年级-" & HttpUtility.HtmlEncode(Server.UrlDecode(cookclass.Value)) & "班   " & HttpUtility.HtmlEncode(strstart & "--" & strend & "学年" & strterm)

            ' Must run after the fields above are set, because it reads strstart, strterm and
            ' strClassid to query the records.
            getStatistic()

        End If

    End Sub

    ''' <summary>
    ''' Builds the approval form as one HTML string. It writes a header row of seven columns, then
    ''' one row per record in the first table from getBurses, and finally assigns the string to
    ''' tb.InnerHtml. Only name, student number and total score come from the data; the level,
    ''' amount, tuition and approval cells are left blank. With no records, the result is a table
    ''' holding only the header row.
    ''' </summary>
    Private Sub getStatistic()

        Dim record As StringBuilder = New StringBuilder()

        ' Only Tables(0) of the result is used, so the returned DataSet must contain at least one
        ' table or the loop below throws.
        Dim ds As DataSet = ClsPublic.getBurses(strstart, strterm, strClassid)

        ' The padding spaces inside each literal go into the output unchanged; the final Trim
        ' removes whitespace only from the two ends of the whole string.
        record.Append("<table class='MsoNormalTable' border='0' cellspacing='0' cellpadding='0' style='border-collapse: collapse; border: medium none' id='table2'>                                                                                                                             ")
        record.Append("    <tr>                                                                                                                                                                                                                                                                 ")
        ' The order of these header cells fixes the column order. The data row in the loop appends
        ' its cells in the same order, so adding or moving a column means editing both blocks
        ' together.
        record.Append("		<td width='96' valign='top' style='width: 71.75pt; border: 1.0pt solid black; padding-left: 5.4pt; padding-right: 5.4pt; padding-top: 0cm; padding-bottom: 0cm'>                                                                                                  ")
        record.Append("		<p class='MsoNormal'><span style='font-family: 宋体'>姓名</span></td>                                                                                                                                                                                             ")
        record.Append("				<td width='96' valign='top' style='width: 71.75pt; border: 1.0pt solid black; padding-left: 5.4pt; padding-right: 5.4pt; padding-top: 0cm; padding-bottom: 0cm'>                                                                                          ")
        record.Append("		<p class='MsoNormal'><span style='font-family: 宋体'>学号</span></td>                                                                                                                                                                                             ")
        record.Append("		<td width='96' valign='top' style='width: 71.7pt; border-left: medium none; border-right: 1.0pt solid black; border-top: 1.0pt solid black; border-bottom: 1.0pt solid black; padding-left: 5.4pt; padding-right: 5.4pt; padding-top: 0cm; padding-bottom: 0cm'>  ")
        record.Append("		<p class='MsoNormal'><span style='font-family: 宋体'>综合素质分</span></td>                                                                                                                                                                                       ")
        record.Append("		<td width='96' valign='top' style='width: 71.7pt; border-left: medium none; border-right: 1.0pt solid black; border-top: 1.0pt solid black; border-bottom: 1.0pt solid black; padding-left: 5.4pt; padding-right: 5.4pt; padding-top: 0cm; padding-bottom: 0cm'>  ")
        record.Append("		<p class='MsoNormal'><span style='font-family: 宋体'>奖学金等级</span></td>                                                                                                                                                                                       ")
        record.Append("		<td width='96' valign='top' style='width: 71.75pt; border-left: medium none; border-right: 1.0pt solid black; border-top: 1.0pt solid black; border-bottom: 1.0pt solid black; padding-left: 5.4pt; padding-right: 5.4pt; padding-top: 0cm; padding-bottom: 0cm'> ")
        record.Append("		<p class='MsoNormal'><span style='font-family: 宋体'>金额</span></td>                                                                                                                                                                                             ")
        record.Append("		<td width='93' valign='top' style='width: 69.6pt; border-left: medium none; border-right: 1.0pt solid black; border-top: 1.0pt solid black; border-bottom: 1.0pt solid black; padding-left: 5.4pt; padding-right: 5.4pt; padding-top: 0cm; padding-bottom: 0cm'>  ")
        record.Append("		<p class='MsoNormal'><span style='font-family: 宋体'>是否交学费</span></td>                                                                                                                                                                                       ")
        record.Append("		<td width='93' valign='top' style='width: 69.6pt; border-left: medium none; border-right: 1.0pt solid black; border-top: 1.0pt solid black; border-bottom: 1.0pt solid black; padding-left: 5.4pt; padding-right: 5.4pt; padding-top: 0cm; padding-bottom: 0cm'>  ")
        record.Append("		<p class='MsoNormal'><span style='font-family: 宋体'>是否核发</span></td>                                                                                                                                                                                         ")
        record.Append("	</tr>                                                                                                                                                                                                                                                                 ")


        ' i runs from 0 to Count - 1, one table row per record. When Count is 0 the range is empty
        ' and the body never runs.
        For i As Integer = 0 To ds.Tables(0).Rows.Count - 1

            record.Append("    <tr>                                                                                                                                                                                                                                                                 ")
            record.Append("		<td width='96' valign='top' style='width: 71.75pt; border: 1.0pt solid black; padding-left: 5.4pt; padding-right: 5.4pt; padding-top: 0cm; padding-bottom: 0cm'>                                                                                                  ")
            ' Database text is HTML-encoded because InnerHtml writes the string into the page
            ' verbatim.
            record.Append("		<p class='MsoNormal'><span style='font-family: 宋体'>" + HttpUtility.HtmlEncode(ds.Tables(0).Rows(i).Item("name").ToString().Trim()) + "</span></td>                                                                                                                                                                                             ")
            record.Append("				<td width='96' valign='top' style='width: 71.75pt; border: 1.0pt solid black; padding-left: 5.4pt; padding-right: 5.4pt; padding-top: 0cm; padding-bottom: 0cm'>                                                                                          ")
            record.Append("		<p class='MsoNormal'><span style='font-family: 宋体'>" + HttpUtility.HtmlEncode(ds.Tables(0).Rows(i).Item("studynum").ToString().Trim()) + "</span></td>                                                                                                                                                                                             ")
            record.Append("		<td width='96' valign='top' style='width: 71.7pt; border-left: medium none; border-right: 1.0pt solid black; border-top: 1.0pt solid black; border-bottom: 1.0pt solid black; padding-left: 5.4pt; padding-right: 5.4pt; padding-top: 0cm; padding-bottom: 0cm'>  ")
            ' The total column fills the third cell, under the comprehensive-score header.
            record.Append("		" + HttpUtility.HtmlEncode(ds.Tables(0).Rows(i).Item("total").ToString().Trim()) + "</td>                                                                                                                                                                                       ")
            record.Append("		<td width='96' valign='top' style='width: 71.7pt; border-left: medium none; border-right: 1.0pt solid black; border-top: 1.0pt solid black; border-bottom: 1.0pt solid black; padding-left: 5.4pt; padding-right: 5.4pt; padding-top: 0cm; padding-bottom: 0cm'>  ")
            ' The four remaining cells stay empty to keep the row aligned with the seven header
            ' cells.
            record.Append("		</td>                                                                                                                                                                                       ")
            record.Append("		<td width='96' valign='top' style='width: 71.75pt; border-left: medium none; border-right: 1.0pt solid black; border-top: 1.0pt solid black; border-bottom: 1.0pt solid black; padding-left: 5.4pt; padding-right: 5.4pt; padding-top: 0cm; padding-bottom: 0cm'> ")
            record.Append("		</td>                                                                                                                                                                                             ")
            record.Append("		<td width='93' valign='top' style='width: 69.6pt; border-left: medium none; border-right: 1.0pt solid black; border-top: 1.0pt solid black; border-bottom: 1.0pt solid black; padding-left: 5.4pt; padding-right: 5.4pt; padding-top: 0cm; padding-bottom: 0cm'>  ")
            record.Append("		</td>                                                                                                                                                                                       ")
            record.Append("		<td width='93' valign='top' style='width: 69.6pt; border-left: medium none; border-right: 1.0pt solid black; border-top: 1.0pt solid black; border-bottom: 1.0pt solid black; padding-left: 5.4pt; padding-right: 5.4pt; padding-top: 0cm; padding-bottom: 0cm'>  ")
            record.Append("		</td>                                                                                                                                                                                         ")
            record.Append("	</tr>                                                                                                                                                                                                                                                                 ")

        Next

        record.Append("</table> ")

        ' The assembled markup replaces whatever tb held before. Nothing is encoded at this point,
        ' which is why every data value was encoded as it was appended.
        Me.tb.InnerHtml = record.ToString().Trim()

    End Sub

End Class
