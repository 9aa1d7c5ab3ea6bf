' Shows one student's health and sign-in record for the term held in session. Page_Load copies the
' session values into the page fields. The helper methods then query the data layer with those
' fields and either fill labels or build an HTML table. Finally the labels are summed into a
' total. The helpers must run before the sum, because the sum parses the text they leave in Label5
' to Label7. All of this happens only on the first request, and postbacks recompute nothing.
Imports System.Web
Imports System.Data

Partial Public Class health
    Inherits System.Web.UI.Page
    ''' <summary>
    ''' These are the query keys shared by every helper. They stay empty until Page_Load fills them,
    ''' so the helpers depend on being called after that.
    ''' </summary>
    Protected strNum As String = ""
    Protected strStart As String = ""
    Protected strTerm As String = ""
    Protected strEnd As String = ""

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ''获取实际结束年份
        If Not Page.IsPostBack Then
            ' Without a student number in session the page stops here, and every label and the
            ' sign-in area stay as the markup sets them. Only studynum is checked; startyear and
            ' term are expected to be present alongside it.
            If Session("studynum") Is Nothing Then
                Exit Sub
            End If
            strNum = Session("studynum").ToString.Trim
            strStart = Session("startyear").ToString.Trim
            strTerm = Session("term").ToString.Trim
            ' This is the year after the start year, so "2020" gives "2021". A start year that is
            ' not numeric throws here.
            strEnd = (CType(strStart, Integer) + 1).ToString.Trim
            getHealthInfo()
            getSignInMorning()
            getStudyDo()
            getHealthDo()

            ' The total is a base of 75 plus the three summark values. Each label holds either a
            ' database value or the 0 its helper wrote, so its text must parse as an integer. For
            ' example, 5, 3 and 2 give 85.
            Label8.Text = 75 + CType(Label7.Text.Trim, Integer) + CType(Label6.Text.Trim, Integer) + CType(Label5.Text.Trim, Integer)
            ' An Integer times 0.1 yields a Double, so 85 is shown as 8.5.
            Label9.Text = CType(Label8.Text.Trim, Integer) * 0.1

        End If


    End Sub


    Private Sub getHealthInfo()
        ' This fetches the category 19 record for this student and term, and only the first row is
        ' read.
        Dim datas As DataSet = CommonInfo.getCommonInfos(strNum, strStart, strTerm, 19)
        If (datas.Tables(0).Rows.Count > 0) Then
            ' The free-text content and prover fields are HTML-encoded before display, while the
            ' mark columns are shown as stored.
            Label1.Text = Server.HtmlEncode(datas.Tables(0).Rows(0)("content").ToString.Trim)
            Label2.Text = Server.HtmlEncode(datas.Tables(0).Rows(0)("prover").ToString.Trim)
            Label3.Text = datas.Tables(0).Rows(0)("addmark").ToString.Trim
            Label4.Text = datas.Tables(0).Rows(0)("submark").ToString.Trim
            Label5.Text = datas.Tables(0).Rows(0)("summark").ToString.Trim
        Else
            ' With no record, the text labels are cleared and the marks become 0, so the total in
            ' Page_Load still parses.
            Label1.Text = ""
            Label2.Text = ""
            Label3.Text = 0
            Label4.Text = 0
            Label5.Text = 0
        End If


    End Sub

    Private Sub getStudyDo()

        ' Only summark of the first category 18 row is used, and a missing row counts as 0 in the
        ' total.
        Dim datas As DataSet = CommonInfo.getCommonInfos(strNum, strStart, strTerm, 18)
        If (datas.Tables(0).Rows.Count > 0) Then
            Label6.Text = datas.Tables(0).Rows(0)("summark").ToString.Trim

        Else
            Label6.Text = 0
        End If


    End Sub

    Private Sub getHealthDo()

        ' This follows the same pattern as getStudyDo but uses category 8, and its result feeds
        ' Label7.
        Dim datas As DataSet = CommonInfo.getCommonInfos(strNum, strStart, strTerm, 8)
        If (datas.Tables(0).Rows.Count > 0) Then
            Label7.Text = datas.Tables(0).Rows(0)("summark").ToString.Trim
        Else
            Label7.Text = 0
        End If


    End Sub

    Private Sub getSignInMorning()
        ' Morning and class records are fetched separately; each morning row is paired with the class
        ' row of the same signweek.
        Dim morningDatas As DataSet = SigninInfo.getSignIns(strNum, "早操", strStart, strTerm)
        ' Both queries use the same student, start year and term; only the sign-in kind differs.
        Dim classDatas As DataSet = SigninInfo.getSignIns(strNum, "上课", strStart, strTerm)
        Dim sw As String = ""
        ' The header row holds the week, morning and class columns followed by four blank columns.
        ' Each data row repeats the same seven cells, so the columns line up.
        sw = "<table width='100%' class='MsoNormalTable' border='1' cellspacing='0' cellpadding='0' style='border-style:solid; border-width:1px; border-collapse: collapse; padding-left:4px; padding-right:4px; padding-top:1px; padding-bottom:1px' id='table2' bordercolor='#000000'>"
        sw = sw & "	<tr>"
        sw = sw & "		    <td valign='top' style='width: 10%; border: 1.0pt solid black; padding-left: 5.4pt; padding-right: 5.4pt; padding-top: 0cm; padding-bottom: 0cm'>"
        sw = sw & "			周次</td>"
        sw = sw & "			<td valign='top' style='width: 11%; border-left: medium none; border-right: 1.0pt solid black; border-top: 1.0pt solid black; border-bottom: 1.0pt solid black; padding-left: 5.4pt; padding-right: 5.4pt; padding-top: 0cm; padding-bottom: 0cm'>"
        sw = sw & "			早操</td>"
        sw = sw & "			<td valign='top' style='width: 10%; border-left: medium none; border-right: 1.0pt solid black; border-top: 1.0pt solid black; border-bottom: 1.0pt solid black; padding-left: 5.4pt; padding-right: 5.4pt; padding-top: 0cm; padding-bottom: 0cm'>"
        sw = sw & "			上课</td>"
        sw = sw & "			<td valign='top' style='width: 10%; border-left: medium none; border-right: 1.0pt solid black; border-top: 1.0pt solid black; border-bottom: 1.0pt solid black; padding-left: 5.4pt; padding-right: 5.4pt; padding-top: 0cm; padding-bottom: 0cm'>"
        sw = sw & "	            &nbsp;</td>"
        sw = sw & "			<td valign='top' style='width: 10%; border-left: medium none; border-right: 1.0pt solid black; border-top: 1.0pt solid black; border-bottom: 1.0pt solid black; padding-left: 5.4pt; padding-right: 5.4pt; padding-top: 0cm; padding-bottom: 0cm'>"
        sw = sw & "	            &nbsp;</td>"
        sw = sw & "			<td valign='top' style='width: 11%; border-left: medium none; border-right: 1.0pt solid black; border-top: 1.0pt solid black; border-bottom: 1.0pt solid black; padding-left: 5.4pt; padding-right: 5.4pt; padding-top: 0cm; padding-bottom: 0cm'>"
        sw = sw & "	            &nbsp;</td>"
        sw = sw & "			<td valign='top' style='width: 8%; border-left: medium none; border-right: 1.0pt solid black; border-top: 1.0pt solid black; border-bottom: 1.0pt solid black; padding-left: 5.4pt; padding-right: 5.4pt; padding-top: 0cm; padding-bottom: 0cm'>"
        sw = sw & "	             &nbsp;</td>"
        sw = sw & "	</tr>"
        ' Rows follow the morning weeks; a week with no class row shows an empty class cell.
        For i As Integer = 0 To morningDatas.Tables(0).Rows.Count - 1
            ' Single quotes in the week value are doubled so the DataTable filter string stays
            ' well formed. The week is matched untrimmed, although it is displayed trimmed. Class
            ' weeks that have no morning row never appear.
            Dim classRows() As DataRow = classDatas.Tables(0).Select("signweek='" & morningDatas.Tables(0).Rows(i)("signweek").ToString.Replace("'", "''") & "'")
            sw = sw & "	<tr>"
            sw = sw & "		    <td valign='top' style='width: 10%; border: 1.0pt solid black; padding-left: 5.4pt; padding-right: 5.4pt; padding-top: 0cm; padding-bottom: 0cm'>"
            sw = sw & "			" & morningDatas.Tables(0).Rows(i)("signweek").ToString.Trim & "</td>"
            sw = sw & "			<td align='center' valign='top' style='width: 11%; border-left: medium none; border-right: 1.0pt solid black; border-top: 1.0pt solid black; border-bottom: 1.0pt solid black; padding-left: 5.4pt; padding-right: 5.4pt; padding-top: 0cm; padding-bottom: 0cm'>"
            sw = sw & "			" & morningDatas.Tables(0).Rows(i)("mark").ToString.Trim & "</td>"
            sw = sw & "			<td align='center' valign='top' style='width: 10%; border-left: medium none; border-right: 1.0pt solid black; border-top: 1.0pt solid black; border-bottom: 1.0pt solid black; padding-left: 5.4pt; padding-right: 5.4pt; padding-top: 0cm; padding-bottom: 0cm'>"
            ' Only the first matching class row is shown; any further rows for the same week are
            ' ignored.
            sw = sw & "			" & If(classRows.Length > 0, classRows(0)("mark").ToString.Trim, "") & "</td>"
            sw = sw & "			<td valign='top' style='width: 10%; border-left: medium none; border-right: 1.0pt solid black; border-top: 1.0pt solid black; border-bottom: 1.0pt solid black; padding-left: 5.4pt; padding-right: 5.4pt; padding-top: 0cm; padding-bottom: 0cm'>"
            sw = sw & "	            &nbsp;</td>"
            sw = sw & "			<td valign='top' style='width: 10%; border-left: medium none; border-right: 1.0pt solid black; border-top: 1.0pt solid black; border-bottom: 1.0pt solid black; padding-left: 5.4pt; padding-right: 5.4pt; padding-top: 0cm; padding-bottom: 0cm'>"
            sw = sw & "	            &nbsp;</td>"
            sw = sw & "			<td valign='top' style='width: 11%; border-left: medium none; border-right: 1.0pt solid black; border-top: 1.0pt solid black; border-bottom: 1.0pt solid black; padding-left: 5.4pt; padding-right: 5.4pt; padding-top: 0cm; padding-bottom: 0cm'>"
            sw = sw & "	            &nbsp;</td>"
            sw = sw & "			<td valign='top' style='width: 8%; border-left: medium none; border-right: 1.0pt solid black; border-top: 1.0pt solid black; border-bottom: 1.0pt solid black; padding-left: 5.4pt; padding-right: 5.4pt; padding-top: 0cm; padding-bottom: 0cm'>"
            sw = sw & "	             &nbsp;</td>"
            sw = sw & "	</tr>"
        Next
        ' With no morning rows the table holds only the header. The finished markup replaces the
        ' whole content of the SignInMorning element.
        sw = sw & "</table>"
        SignInMorning.InnerHtml = sw
    End Sub
End Class
