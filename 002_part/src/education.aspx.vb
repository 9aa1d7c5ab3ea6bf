Imports System.Text
Imports System.Data

Partial Public Class education
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' Builds one student's per-term evaluation report from session state. Page_Load copies the
    ''' student number, start year and term into these Protected fields. It then runs the fill
    ''' methods, which load grades, category 15, 16 and 17 records and two kinds of attendance, and
    ''' write them into labels and three generated HTML tables. Four of those labels (Label1,
    ''' Label7, Label3, Label4) then serve as shared state: Page_Load reads them back to compute a
    ''' total and a 0.55-weighted score. Every database value placed into a generated table passes
    ''' through Server.HtmlEncode.
    ''' </summary>
    Protected strNum As String = ""
    Protected strStart As String = ""
    Protected strTerm As String = ""
    Protected strEnd As String = ""
    ''' <summary>
    ''' Without a studynum in session the method returns at once, so every label and container keeps
    ''' its markup content. Only studynum is checked, so startyear and term must also be in session
    ''' whenever studynum is, or ToString on Nothing throws before anything is filled.
    ''' </summary>
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        If Session("studynum") Is Nothing Then
            Exit Sub
        End If
        strNum = Session("studynum").ToString().Trim()
        strStart = Session("startyear").ToString().Trim()
        strTerm = Session("term").ToString().Trim()
        ' The end year is the start year plus one, so a start of "2010" gives "2011". A
        ' non-numeric start year makes CInt throw before any data is loaded.
        strEnd = (CInt(strStart) + 1).ToString().Trim()

        ' Order matters here. The methods that set Label1, Label7, Label3 and Label4 must all run
        ' before the total below reads those labels back as numbers. The two attendance methods
        ' write only their own containers and could sit anywhere in the sequence.
        getAvgGrade()
        getNoPassNum()
        getStudentGradeInfo()
        getRagePass()
        getSignEvening()
        getSignStudy()
        getStudySelf()

        ' The total adds the average grade (Label1), the category 16 subtotal (Label7), the
        ' category 15 sum (Label3) and the category 17 subtotal (Label4). Label2, the
        ' failed-subject count, is displayed but not added. CInt on text rounds half to even, so
        ' an average of "85.5" counts as 86, while empty or non-numeric text throws.
        Label5.Text = CStr(CInt(Label1.Text.Trim()) + CInt(Label7.Text.Trim()) + CInt(Label3.Text.Trim()) + CInt(Label4.Text.Trim()))
        ' The integer total is multiplied by the Double 0.55, so the result is a Double and keeps
        ' its fraction. A total of 90 is shown as 49.5, not rounded to a whole number.
        Label6.Text = CStr(CInt(Label5.Text.Trim()) * 0.55)
    End Sub

    ''' <summary>
    ''' 平均成绩
    ''' </summary>
    Private Sub getAvgGrade()
        ' The average grade is written unencoded because the total parses it with CInt. The
        ' argument order here is number, term, start year, whereas the CommonInfo calls pass the
        ' start year before the term.
        Label1.Text = StudentGrades.getAvgGrade(strNum, strTerm, strStart)
    End Sub

    ''' <summary>
    ''' 不及格科目数
    ''' </summary>
    Private Sub getNoPassNum()
        ' The failed-subject count uses the same number, term, start year argument order as the
        ' average. It is only displayed and never enters the total.
        Label2.Text = StudentGrades.getNoPassNum(strNum, strTerm, strStart)
    End Sub

    ''' <summary>
    ''' 获取学生其他成绩信息
    ''' </summary>
    Private Sub getStudentGradeInfo()
        ' Category 16 supplies one summary record. Only the first row is read, and any further
        ' rows are ignored.
        Dim dt As System.Data.DataSet = CommonInfo.getCommonInfos(strNum, strStart, strTerm, 16)
        If dt.Tables(0).Rows.Count > 0 Then
            ' The prover, added and subtracted values are display-only, so they are HtmlEncoded
            ' before going into the labels.
            Label8.Text = Server.HtmlEncode(dt.Tables(0).Rows(0)("prover").ToString().Trim())
            Label9.Text = Server.HtmlEncode(dt.Tables(0).Rows(0)("addmark").ToString().Trim())
            Label10.Text = Server.HtmlEncode(dt.Tables(0).Rows(0)("submark").ToString().Trim())
            ' The summark value is left unencoded because Page_Load parses it with CInt into the
            ' total.
            Label7.Text = dt.Tables(0).Rows(0)("summark").ToString().Trim()
        Else
            ' With no record, implicit conversion turns the integer 0 into the text "0". Label7 in
            ' particular must hold a number here, or the total's CInt throws.
            Label9.Text = 0
            Label10.Text = 0
            Label8.Text = ""
            Label7.Text = 0
        End If
    End Sub

    ''' <summary>
    ''' 学生自主学习成绩
    ''' </summary>
    Private Sub getStudySelf()
        ' Category 17 gives the self-study subtotal. As with category 16, only the first returned
        ' row counts.
        Dim dt As System.Data.DataSet = CommonInfo.getCommonInfos(strNum, strStart, strTerm, 17)
        If dt.Tables(0).Rows.Count > 0 Then
            Label4.Text = dt.Tables(0).Rows(0)("summark").ToString().Trim()
        Else
            ' Defaulting to "0" keeps the total's CInt from failing when the student has no
            ' self-study record.
            Label4.Text = 0
        End If
    End Sub

    ''' <summary>
    ''' 晚自习考勤
    ''' </summary>
    Private Sub getSignEvening()
        ' SigninInfo takes the attendance kind between the student number and the start year. It
        ' also takes the start year before the term, as CommonInfo does.
        Dim sign As DataSet = SigninInfo.getSignIns(strNum, "晚自习", strStart, strTerm)
        Dim html As String = ""
        ' The table opens with a fixed two-column header row of week and attendance rate. The
        ' header is emitted even when no records exist.
        html = "<table width='100%' class='MsoNormalTable' border='1' cellspacing='0' cellpadding='0' style='border-style:solid; border-width:1px; border-collapse: collapse; padding-left:0px; padding-right:0px; padding-top:0px; padding-bottom:0px' id='table3' bordercolor='#000000'>"
        html += "<tr>"
        html += "		<td valign='top' style='width: 50%; border-left: medium none; border-right: 1.0pt solid black; border-top: 1.0pt solid black; border-bottom: 1.0pt solid black; padding-top: 0cm; padding-bottom: 0cm' align='center'>"
        html += "		<p class='MsoNormal' align='center' style='text-align:center'>"
        html += "		周次</td>"
        html += "		<td valign='top' style='width: 50%; border-left: medium none; border-right: 1.0pt solid black; border-top: 1.0pt solid black; border-bottom: 1.0pt solid black; padding-top: 0cm; padding-bottom: 0cm'>"
        html += "		<p class='MsoNormal' align='center'>出席率</td>"
        html += "</tr>"

        Dim i As Integer
        ' Each attendance record becomes one row, with the week first and then the rate. With zero
        ' records the loop body never runs, and the output is a header-only table.
        For i = 0 To sign.Tables(0).Rows.Count - 1
            html += "<tr>"
            html += "		<td valign='top' style='width: 50%; border-left: medium none; border-right: 1.0pt solid black; border-top: 1.0pt solid black; border-bottom: 1.0pt solid black; padding-top: 0cm; padding-bottom: 0cm' align='center'>"
            html += "		<p class='MsoNormal' align='center' style='text-align:center'>"
            ' Values are HtmlEncoded because they are concatenated straight into raw markup.
            html += "		" & Server.HtmlEncode(sign.Tables(0).Rows(i)("signweek").ToString().Trim()) & "</td>"
            html += "		<td align='center' valign='top' style='width: 50%; border-left: medium none; border-right: 1.0pt solid black; border-top: 1.0pt solid black; border-bottom: 1.0pt solid black; padding-top: 0cm; padding-bottom: 0cm'>"
            html += "		" & Server.HtmlEncode(sign.Tables(0).Rows(i)("mark").ToString().Trim()) & "</td>"
            html += "</tr>"
        Next

        html += "</table>"
        ' Assigning InnerHtml replaces whatever the SignInEvening container held in the page
        ' markup.
        SignInEvening.InnerHtml = html
    End Sub

    ''' <summary>
    ''' 上课自习考勤
    ''' </summary>
    Private Sub getSignStudy()
        ' This layout matches the evening attendance table exactly. Only the kind string and the
        ' target container differ, so a layout change to one table usually belongs in both.
        Dim sign As DataSet = SigninInfo.getSignIns(strNum, "上课自习", strStart, strTerm)
        Dim html As String = ""
        html = "<table width='100%' class='MsoNormalTable' border='1' cellspacing='0' cellpadding='0' style='border-style:solid; border-width:1px; border-collapse: collapse; padding-left:0px; padding-right:0px; padding-top:0px; padding-bottom:0px' id='table3' bordercolor='#000000'>"
        html += "<tr>"
        html += "		<td valign='top' style='width: 50%; border-left: medium none; border-right: 1.0pt solid black; border-top: 1.0pt solid black; border-bottom: 1.0pt solid black; padding-top: 0cm; padding-bottom: 0cm' align='center'>"
        html += "		<p class='MsoNormal' align='center' style='text-align:center'>"
        html += "		周次</td>"
        html += "		<td valign='top' style='width: 50%; border-left: medium none; border-right: 1.0pt solid black; border-top: 1.0pt solid black; border-bottom: 1.0pt solid black; padding-top: 0cm; padding-bottom: 0cm'>"
        html += "		<p class='MsoNormal' align='center'>出席率</td>"
        html += "</tr>"

        Dim i As Integer
        ' There is one row per class self-study record. An empty result leaves only the header
        ' row, as in the evening table.
        For i = 0 To sign.Tables(0).Rows.Count - 1
            html += "<tr>"
            html += "		<td valign='top' style='width: 50%; border-left: medium none; border-right: 1.0pt solid black; border-top: 1.0pt solid black; border-bottom: 1.0pt solid black; padding-top: 0cm; padding-bottom: 0cm' align='center'>"
            html += "		<p class='MsoNormal' align='center' style='text-align:center'>"
            html += "		" & Server.HtmlEncode(sign.Tables(0).Rows(i)("signweek").ToString().Trim()) & "</td>"
            html += "		<td align='center'  valign='top' style='width: 50%; border-left: medium none; border-right: 1.0pt solid black; border-top: 1.0pt solid black; border-bottom: 1.0pt solid black; padding-top: 0cm; padding-bottom: 0cm'>"
            ' The rate is encoded for the same reason as the week, since both are concatenated
            ' into markup.
            html += "		" & Server.HtmlEncode(sign.Tables(0).Rows(i)("mark").ToString().Trim()) & "</td>"
            html += "</tr>"
        Next

        html += "</table>"
        ' The finished table replaces the current content of the signStudy container.
        signStudy.InnerHtml = html
    End Sub

    ''' <summary>
    ''' 社会工作成绩
    ''' </summary>
    Private Sub getRagePass()
        ' A StringBuilder accumulates this table. Category 15 can return many rows, one per
        ' activity, unlike the single-record categories 16 and 17.
        Dim strHtml As New System.Text.StringBuilder()

        ' The arguments are student number, start year, term and category 15, in the same order as
        ' the other CommonInfo calls.
        Dim dt As System.Data.DataSet = CommonInfo.getCommonInfos(strNum, strStart, strTerm, 15)
        strHtml.Append("<table width='100%' class='MsoNormalTable' border='1' cellspacing='0' cellpadding='0' style='border-style:solid; border-width:1px; border-collapse: collapse; padding-left:0px; padding-right:0px; padding-top:0px; padding-bottom:0px' bordercolor='#000000'>")
        ' The padded literals carry trailing spaces, which HTML collapses when rendering. The
        ' final Trim only strips the ends of the whole string, not the padding inside it.
        strHtml.Append("		<tr>                                                                                                                                                                                                                                                               ")
        strHtml.Append("			<td valign='top' style='width: 16%; border-left: medium none; border-right: 1.0pt solid black; border-top: 1.0pt solid black; border-bottom: 1.0pt solid black; padding-top: 0cm; padding-bottom: 0cm'>                                                        ")
        strHtml.Append("				<p class='MsoNormal' align='center' style='text-align:center'>                                                                                                                                                                                             ")
        strHtml.Append("				时间</td>                                                                                                                                                                                                                                                  ")
        strHtml.Append("				<td valign='top' style='width: 15%; border-left: medium none; border-right: 1.0pt solid black; border-top: 1.0pt solid black; border-bottom: 1.0pt solid black; padding-top: 0cm; padding-bottom: 0cm'>                                                    ")
        strHtml.Append("				<p class='MsoNormal' align='center' style='text-align:center'>                                                                                                                                                                                             ")
        strHtml.Append("				科目</td>                                                                                                                                                                                                                                                  ")
        strHtml.Append("			<td valign='top' style='width: 16%; border-left: medium none; border-right: 1.0pt solid black; border-top: 1.0pt solid black; border-bottom: 1.0pt solid black; padding-top: 0cm; padding-bottom: 0cm'>                                                        ")
        strHtml.Append("				<p class='MsoNormal' align='center' style='text-align:center'>                                                                                                                                                                                             ")
        strHtml.Append("				级别</td>                                                                                                                                                                                                                                                  ")
        strHtml.Append("			<td valign='top' style='width: 18%; border-left: medium none; border-right: 1.0pt solid black; border-top: 1.0pt solid black; border-bottom: 1.0pt solid black; padding-left: padding-top: 0cm; padding-bottom: 0cm'>                                          ")
        strHtml.Append("				<p class='MsoNormal' align='center' style='text-align:center'>                                                                                                                                                                                             ")
        strHtml.Append("				证明人</td>                                                                                                                                                                                                                                                ")
        strHtml.Append("			<td valign='top' style='width: 13%; border-left: medium none; border-right: 1.0pt solid black; border-top: 1.0pt solid black; border-bottom: 1.0pt solid black;  padding-top: 0cm; padding-bottom: 0cm'>                                                       ")
        strHtml.Append("				<p class='MsoNormal' align='center' style='text-align:center'>                                                                                                                                                                                             ")
        strHtml.Append("				加分</td>                                                                                                                                                                                                                                                  ")
        strHtml.Append("			<td valign='top' style='width: 11%; border-left: medium none; border-right: 1.0pt solid black; border-top: 1.0pt solid black; border-bottom: 1.0pt solid black; padding-top: 0cm; padding-bottom: 0cm'>                                                        ")
        strHtml.Append("				<p class='MsoNormal' align='center' style='text-align:center'>                                                                                                                                                                                             ")
        strHtml.Append("				减分</td>                                                                                                                                                                                                                                                  ")
        strHtml.Append("			<td valign='top' style='width: 10%; border-left: medium none; border-right: 1.0pt solid black; border-top: 1.0pt solid black; border-bottom: 1.0pt solid black; padding-top: 0cm; padding-bottom: 0cm'>                                                        ")
        strHtml.Append("				<p class='MsoNormal' align='center' style='text-align:center'>                                                                                                                                                                                             ")
        strHtml.Append("				小计</td>                                                                                                                                                                                                                                                  ")
        strHtml.Append("		</tr>                                                                                                                                                                                                                                                              ")

        Dim i As Integer
        ' Each record becomes one seven-cell row, and its column order must match the header:
        ' date, content, level, prover, added, subtracted, subtotal. Reordering one without the
        ' other misaligns the columns.
        For i = 0 To dt.Tables(0).Rows.Count - 1
            strHtml.Append("		<tr>                                                                                                                                                                                                                                                               ")
            strHtml.Append("			<td valign='top' style='width: 16%; border-left: medium none; border-right: 1.0pt solid black; border-top: 1.0pt solid black; border-bottom: 1.0pt solid black; padding-top: 0cm; padding-bottom: 0cm'>                                                        ")
            strHtml.Append("				<p class='MsoNormal' align='center' style='text-align:center'>                                                                                                                                                                                             ")
            ' Every cell value is trimmed and HtmlEncoded before being appended, because the row
            ' is built as raw markup.
            strHtml.Append("				" & Server.HtmlEncode(dt.Tables(0).Rows(i)("datedo").ToString().Trim()) & "</td>                                                                                                                                                                                                                                                  ")
            strHtml.Append("				<td valign='top' style='width: 15%; border-left: medium none; border-right: 1.0pt solid black; border-top: 1.0pt solid black; border-bottom: 1.0pt solid black; padding-top: 0cm; padding-bottom: 0cm'>                                                    ")
            strHtml.Append("				<p class='MsoNormal' align='center' style='text-align:center'>                                                                                                                                                                                             ")
            strHtml.Append("				" & Server.HtmlEncode(dt.Tables(0).Rows(i)("content").ToString().Trim()) & "</td>                                                                                                                                                                                                                                                  ")
            strHtml.Append("			<td valign='top' style='width: 16%; border-left: medium none; border-right: 1.0pt solid black; border-top: 1.0pt solid black; border-bottom: 1.0pt solid black; padding-top: 0cm; padding-bottom: 0cm'>                                                        ")
            strHtml.Append("				<p class='MsoNormal' align='center' style='text-align:center'>                                                                                                                                                                                             ")
            strHtml.Append("				" & Server.HtmlEncode(dt.Tables(0).Rows(i)("level").ToString().Trim()) & "</td>                                                                                                                                                                                                                                                  ")
            strHtml.Append("			<td valign='top' style='width: 18%; border-left: medium none; border-right: 1.0pt solid black; border-top: 1.0pt solid black; border-bottom: 1.0pt solid black; padding-left: padding-top: 0cm; padding-bottom: 0cm'>                                          ")
            strHtml.Append("				<p class='MsoNormal' align='center' style='text-align:center'>                                                                                                                                                                                             ")
            strHtml.Append("				" & Server.HtmlEncode(dt.Tables(0).Rows(i)("prover").ToString().Trim) & "</td>                                                                                                                                                                                                                                                ")
            strHtml.Append("			<td valign='top' style='width: 13%; border-left: medium none; border-right: 1.0pt solid black; border-top: 1.0pt solid black; border-bottom: 1.0pt solid black;  padding-top: 0cm; padding-bottom: 0cm'>                                                       ")
            strHtml.Append("				<p class='MsoNormal' align='center' style='text-align:center'>                                                                                                                                                                                             ")
            strHtml.Append("				" & Server.HtmlEncode(dt.Tables(0).Rows(i)("addmark").ToString().Trim()) & "</td>                                                                                                                                                                                                                                                  ")
            strHtml.Append("			<td valign='top' style='width: 11%; border-left: medium none; border-right: 1.0pt solid black; border-top: 1.0pt solid black; border-bottom: 1.0pt solid black; padding-top: 0cm; padding-bottom: 0cm'>                                                        ")
            strHtml.Append("				<p class='MsoNormal' align='center' style='text-align:center'>                                                                                                                                                                                             ")
            strHtml.Append("				" & Server.HtmlEncode(dt.Tables(0).Rows(i)("submark").ToString().Trim()) & "</td>                                                                                                                                                                                                                                                  ")
            strHtml.Append("			<td valign='top' style='width: 10%; border-left: medium none; border-right: 1.0pt solid black; border-top: 1.0pt solid black; border-bottom: 1.0pt solid black; padding-top: 0cm; padding-bottom: 0cm'>                                                        ")
            strHtml.Append("				<p class='MsoNormal' align='center' style='text-align:center'>                                                                                                                                                                                             ")
            strHtml.Append("				" & Server.HtmlEncode(dt.Tables(0).Rows(i)("summark").ToString().Trim()) & "</td>                                                                                                                                                                                                                                                  ")
            strHtml.Append("		</tr>                                                                                                                                                                                                                                                              ")
        Next
        strHtml.Append("</table>")
        ' The header and data rows are published together by setting the td container's InnerHtml.
        td.InnerHtml = strHtml.ToString().Trim()

        ' Label3 comes from a separate category 15 sum query. It is not computed by adding the
        ' summark cells appended above.
        Dim summark As String = CommonInfo.getCommonInfosSum(strNum, strStart, strTerm, 15)
        ' An empty result is replaced by 0, which implicit conversion stores in the string as "0".
        ' That keeps the CInt below from throwing.
        If summark = "" Then
            summark = 0
        End If
        ' CInt rounds half to even, so "12.5" becomes 12 and "13.5" becomes 14. The rounded value
        ' is stored back as text, and Page_Load parses it again for the total.
        Label3.Text = CInt(summark)
    End Sub
End Class
