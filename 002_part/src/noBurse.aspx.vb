Imports System.Data
Imports System.Web
Imports System.Web.HttpApplication
Imports System.Web.HttpContext

Imports System.Web.HttpServerUtility
Imports System.Web.UI

Imports System.Web.UI.Page
Imports System.Web.UI.WebControls
Imports System.Text

Partial Class noBurse

    Inherits System.Web.UI.Page

    ''' <summary>
    ''' Page-level state is filled by Page_Load and read by getNoBurse. A new page instance serves
    ''' each request, so these values start empty every time, and getNoBurse must only run after
    ''' they are set.
    ''' </summary>
    Dim strClassid = ""
    Dim strstart = ""
    Dim strterm = ""

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' The roster is built only on the first request. On a postback nothing in this block runs,
        ' so no query is repeated.
        If Not IsPostBack Then


            ' Without a start year in the session, the handler returns at once. All labels and the
            ' table stay unset, and the login check below is skipped.
            If Session("startyear") Is Nothing Then Exit Sub
            strstart = Session("startyear").ToString().Trim()
            ' The term is read without a null check, so it must be in the session whenever
            ' startyear is.
            strterm = Session("term").ToString().Trim()


            ' Session("class") holds the HttpCookie object stored at login, and the implicit
            ' conversion from Object relies on that type.
            Dim classcookie As System.Web.HttpCookie = Session("class")
            ' Response.Redirect with one argument ends the request. Execution therefore never
            ' reaches classcookie.Value when the entry is missing.
            If classcookie Is Nothing Then Response.Redirect("login.aspx")
            ' A class id of "0" is not copied, so strClassid stays "" for both queries below. Any
            ' other value, including an empty one, is passed through.
            If Not (classcookie.Value = "0") Then
                strClassid = classcookie.Value
            End If

            lbltitle.Text = ""
            '绑定班级学生情况
            Dim classnamecookie As System.Web.HttpCookie = Session("classname")
            Dim gradecookie As System.Web.HttpCookie = Session("gradename")
            Dim specialtycookie As System.Web.HttpCookie = Session("specialname")
            lblclass.Text = HttpUtility.HtmlEncode(Server.UrlDecode(specialtycookie.Value)) & HttpUtility.HtmlEncode(Server.UrlDecode(gradecookie.Value)) & "年级-" & HttpUtility.HtmlEncode(Server.UrlDecode(classnamecookie.Value())) & "班"

            lbltitle.Text = "未享受奖学金、生活补助费名册"
            '查询班级总人数
            Dim dss As DataSet
            ' getGradeInfo returns a DataSet, and studentnum from the first row of its first table
            ' is shown as the class total. With no rows, lblAll is left unchanged.
            dss = ClsPublic.getGradeInfo(strClassid)
            If dss.Tables(0).Rows.Count > 0 Then
                lblAll.Text = dss.Tables(0).Rows(0).Item("studentnum").ToString.Trim()

            End If

            ' This runs last, so strstart, strterm and strClassid are already filled.
            getNoBurse()


        End If

    End Sub

    ''' <summary>
    ''' Renders the students returned by getNoBurses into an HTML table with two students per row
    ''' and puts it into the td element. Each student gets a name cell and a reason cell, and the
    ''' reason cell is always written empty. The header holds two name/reason pairs with column
    ''' spans 2, 3, 3 and 2. Every data row repeats those spans, so its cells line up under the
    ''' header.
    ''' </summary>
    Private Sub getNoBurse()
        Dim sb As New StringBuilder

        Dim i As Integer
        Dim ds As DataSet
        ' Declared without a type, no is an Object that holds the row count. The comparisons with
        ' the Integer i and the assignment to lblNo.Text rely on late-bound conversion.
        Dim no
        no = 0


        i = 0
        ' Rows come from the first table of the returned DataSet, and each row must have a name
        ' column.
        ds = ClsPublic.getNoBurses(strstart, strterm, strClassid)
        no = ds.Tables(0).Rows.Count
        ' The number of listed students is shown here, and the same value bounds the loop below.
        lblNo.Text = no


        sb.Append("<table  border='0' cellspacing='0' cellpadding='0' width='100%' style='border-style:solid; border-width:1px; border-right: 1.0pt solid black; border-left: 1.0pt solid black; border-top: 1.0pt solid black; border-collapse: collapse; padding-left:4px; padding-right:4px; padding-top:1px; padding-bottom:1px' >                                                                                                                                                                                                                       ")
        sb.Append("	<tr>                                                                                                                                                                                                                                                                                ")
        sb.Append("		<td width='142' colspan='2' valign='top' style='width: 106.5pt; border: 1.0pt solid black; padding-left: 5.4pt; padding-right: 5.4pt; padding-top: 0cm; padding-bottom: 0cm'>                                                                                                   ")
        sb.Append("		<p class='MsoNormal' align='center' style='text-align: center'><b>                                                                                                                                                                                                              ")
        sb.Append("		<span style='font-size: 14.0pt; font-family: 宋体'>姓名</span></b></td>                                                                                                                                                                                                         ")
        sb.Append("		<td width='142' colspan='3' valign='top' style='width: 106.5pt; border-left: medium none; border-right: 1.0pt solid black; border-top: 1.0pt solid black; border-bottom: 1.0pt solid black; padding-left: 5.4pt; padding-right: 5.4pt; padding-top: 0cm; padding-bottom: 0cm'>  ")
        sb.Append("		<p class='MsoNormal' align='center' style='text-align: center'><b>                                                                                                                                                                                                              ")
        sb.Append("		<span style='font-size: 14.0pt; font-family: 宋体'>原因</span></b></td>                                                                                                                                                                                                         ")
        sb.Append("		<td width='142' colspan='3' valign='top' style='width: 106.55pt; border-left: medium none; border-right: 1.0pt solid black; border-top: 1.0pt solid black; border-bottom: 1.0pt solid black; padding-left: 5.4pt; padding-right: 5.4pt; padding-top: 0cm; padding-bottom: 0cm'> ")
        sb.Append("		<p class='MsoNormal' align='center' style='text-align: center'><b>                                                                                                                                                                                                              ")
        sb.Append("		<span style='font-size: 14.0pt; font-family: 宋体'>姓名</span></b></td>                                                                                                                                                                                                         ")
        sb.Append("		<td width='142' colspan='2' valign='top' style='width: 106.55pt; border-left: medium none; border-right: 1.0pt solid black; border-top: 1.0pt solid black; border-bottom: 1.0pt solid black; padding-left: 5.4pt; padding-right: 5.4pt; padding-top: 0cm; padding-bottom: 0cm'> ")
        sb.Append("		<p class='MsoNormal' align='center' style='text-align: center'><b>                                                                                                                                                                                                              ")
        sb.Append("		<span style='font-size: 14.0pt; font-family: 宋体'>原因</span></b></td>                                                                                                                                                                                                         ")
        sb.Append("	</tr>                                                                                                                                                                                                                                                                               ")

        ' Each pass uses one or two rows: student i goes in the left pair, i is advanced, and the
        ' right pair holds either the next student or blanks. With 3 rows, pass one writes rows 0
        ' and 1 and leaves i at 2. Pass two writes row 2, reaches i = 3 = no, and fills the right
        ' pair with empty cells, giving two table rows. With 0 rows the loop never runs and only
        ' the header is output. With 4 rows both table rows are full.
        Do While i < no


            sb.Append("	<tr>                                                                                                                                                                                                                                                                                ")
            sb.Append("		<td width='142' colspan='2' valign='top' style='width: 106.5pt; border: 1.0pt solid black; padding-left: 5.4pt; padding-right: 5.4pt; padding-top: 0cm; padding-bottom: 0cm'>                                                                                                   ")
            sb.Append("		<p class='MsoNormal' align='center' style='text-align: center'><b>                                                                                                                                                                                                              ")
            ' Names are trimmed and HTML-encoded before being joined into the markup.
            sb.Append("		<span style='font-size: 14.0pt; font-family: 宋体'>" + HttpUtility.HtmlEncode(ds.Tables(0).Rows(i).Item("name").ToString.Trim()) + "</span></b></td>                                                                                                                                                                                                         ")
            sb.Append("		<td width='142' colspan='3' valign='top' style='width: 106.5pt; border-left: medium none; border-right: 1.0pt solid black; border-top: 1.0pt solid black; border-bottom: 1.0pt solid black; padding-left: 5.4pt; padding-right: 5.4pt; padding-top: 0cm; padding-bottom: 0cm'>  ")
            sb.Append("		<p class='MsoNormal' align='center' style='text-align: center'><b>                                                                                                                                                                                                              ")
            ' The reason cell is left without content for every student.
            sb.Append("		<span style='font-size: 14.0pt; font-family: 宋体'></span></b></td>                                                                                                                                                                                                         ")

            i = i + 1

            ' This is true only when the count is odd and the left cell held the last student. The
            ' row is then closed with an empty name cell and an empty reason cell, so it still has
            ' all four cells.
            If i = no Then
                sb.Append("		<td width='142' colspan='3' valign='top' style='width: 106.55pt; border-left: medium none; border-right: 1.0pt solid black; border-top: 1.0pt solid black; border-bottom: 1.0pt solid black; padding-left: 5.4pt; padding-right: 5.4pt; padding-top: 0cm; padding-bottom: 0cm'> ")
                sb.Append("		<p class='MsoNormal' align='center' style='text-align: center'><b>                                                                                                                                                                                                              ")
                sb.Append("		<span style='font-size: 14.0pt; font-family: 宋体'></span></b></td>                                                                                                                                                                                                         ")
                sb.Append("		<td width='142' colspan='2' valign='top' style='width: 106.55pt; border-left: medium none; border-right: 1.0pt solid black; border-top: 1.0pt solid black; border-bottom: 1.0pt solid black; padding-left: 5.4pt; padding-right: 5.4pt; padding-top: 0cm; padding-bottom: 0cm'> ")
                sb.Append("		<p class='MsoNormal' align='center' style='text-align: center'><b>                                                                                                                                                                                                              ")
                sb.Append("		<span style='font-size: 14.0pt; font-family: 宋体'></span></b></td>                                                                                                                                                                                                         ")
                sb.Append("	</tr>                                                                                                                                                                                                                                                                               ")
            Else
                ' Otherwise row i is the second student of the pair. After it is written, i is
                ' advanced a second time so the next pass starts a new pair.
                sb.Append("		<td width='142' colspan='3' valign='top' style='width: 106.55pt; border-left: medium none; border-right: 1.0pt solid black; border-top: 1.0pt solid black; border-bottom: 1.0pt solid black; padding-left: 5.4pt; padding-right: 5.4pt; padding-top: 0cm; padding-bottom: 0cm'> ")
                sb.Append("		<p class='MsoNormal' align='center' style='text-align: center'><b>                                                                                                                                                                                                              ")
                sb.Append("		<span style='font-size: 14.0pt; font-family: 宋体'>" + HttpUtility.HtmlEncode(ds.Tables(0).Rows(i).Item("name").ToString.Trim()) + "</span></b></td>                                                                                                                                                                                                         ")
                sb.Append("		<td width='142' colspan='2' valign='top' style='width: 106.55pt; border-left: medium none; border-right: 1.0pt solid black; border-top: 1.0pt solid black; border-bottom: 1.0pt solid black; padding-left: 5.4pt; padding-right: 5.4pt; padding-top: 0cm; padding-bottom: 0cm'> ")
                sb.Append("		<p class='MsoNormal' align='center' style='text-align: center'><b>                                                                                                                                                                                                              ")
                sb.Append("		<span style='font-size: 14.0pt; font-family: 宋体'></span></b></td>                                                                                                                                                                                                         ")
                sb.Append("	</tr>                                                                                                                                                                                                                                                                               ")
                i = i + 1

            End If

        Loop


        ' The table is closed once, after all data rows, and the header row is always present.
        sb.Append("</table> ")

        ' td is a server-side element whose InnerHtml is replaced entirely by the generated
        ' markup. Trim drops the trailing space after the closing tag.
        td.InnerHtml = sb.ToString.Trim
    End Sub

End Class
