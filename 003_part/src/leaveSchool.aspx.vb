Imports Microsoft.VisualBasic
Imports System
Imports System.Data.SqlClient
Imports System.Web
Imports System.Web.Mail
Imports System.Web.Security
Imports System.Web.UI
Imports System.Web.UI.WebControls

Partial Class leaveSchool
    Inherits System.Web.UI.Page
    ''' <summary>
    ''' A new instance is created on each click, so no values carry over between saves.
    ''' </summary>
    Dim cls As LeavesSchoolInfo
    Protected Sub btnOk_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnOk.Click
        cls = New LeavesSchoolInfo
        cls.studynum = txtstudynum.Text.Trim()
        ' The start and end texts must parse as dates; they are converted before the Try, so only
        ' errors raised by saveLeave are shown in lblts.
        cls.starttime = CType(txtstarttime.Text.Trim(), Date)
        cls.endtime = CType(txtendtime.Text.Trim(), Date)
        cls.reason = txtreason.Text.Trim()
        Try
            cls.saveLeave()
            lblts.Text = "保存成功"
        Catch ex As Exception
            lblts.Text = ex.Message.Trim()
        End Try
    End Sub

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        If Not IsPostBack Then
            ' Prefills the study number from the "snum" request value on the first load only, so
            ' it does not overwrite an edited value on postback.
            If Not Request("snum") Is Nothing Then
                txtstudynum.Text = Request("snum").ToString().Trim()
            End If
        End If
    End Sub
End Class
