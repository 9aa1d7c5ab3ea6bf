Option Strict On
Option Explicit On


Partial Public Class leaveSchool

    '''<summary>
    '''ScriptManager1 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''要进行修改，请将控件声明从设计器文件移动到代码隐藏文件。
    '''</remarks>
    Protected WithEvents ScriptManager1 As Global.System.Web.UI.ScriptManager

    '''<summary>
    '''txtstudynum 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''要进行修改，请将控件声明从设计器文件移动到代码隐藏文件。
    '''</remarks>
    Protected WithEvents txtstudynum As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''txtstarttime 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''要进行修改，请将控件声明从设计器文件移动到代码隐藏文件。
    '''</remarks>
    Protected WithEvents txtstarttime As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''RequiredFieldValidator1 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''要进行修改，请将控件声明从设计器文件移动到代码隐藏文件。
    '''</remarks>
    Protected WithEvents RequiredFieldValidator1 As Global.System.Web.UI.WebControls.RequiredFieldValidator

    '''<summary>
    '''CompareValidator1 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''要进行修改，请将控件声明从设计器文件移动到代码隐藏文件。
    '''</remarks>
    Protected WithEvents CompareValidator1 As Global.System.Web.UI.WebControls.CompareValidator

    '''<summary>
    '''ceExamDate 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''要进行修改，请将控件声明从设计器文件移动到代码隐藏文件。
    '''</remarks>
    Protected WithEvents ceExamDate As Global.AjaxControlToolkit.CalendarExtender

    '''<summary>
    '''txtendtime 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''要进行修改，请将控件声明从设计器文件移动到代码隐藏文件。
    '''</remarks>
    Protected WithEvents txtendtime As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''RequiredFieldValidator2 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''要进行修改，请将控件声明从设计器文件移动到代码隐藏文件。
    '''</remarks>
    Protected WithEvents RequiredFieldValidator2 As Global.System.Web.UI.WebControls.RequiredFieldValidator

    '''<summary>
    '''CompareValidator2 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''要进行修改，请将控件声明从设计器文件移动到代码隐藏文件。
    '''</remarks>
    Protected WithEvents CompareValidator2 As Global.System.Web.UI.WebControls.CompareValidator

    '''<summary>
    '''CalendarExtender2 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''要进行修改，请将控件声明从设计器文件移动到代码隐藏文件。
    '''</remarks>
    Protected WithEvents CalendarExtender2 As Global.AjaxControlToolkit.CalendarExtender

    '''<summary>
    '''txtreason 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''要进行修改，请将控件声明从设计器文件移动到代码隐藏文件。
    '''</remarks>
    Protected WithEvents txtreason As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''RequiredFieldValidator3 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''要进行修改，请将控件声明从设计器文件移动到代码隐藏文件。
    '''</remarks>
    Protected WithEvents RequiredFieldValidator3 As Global.System.Web.UI.WebControls.RequiredFieldValidator

    '''<summary>
    '''btnOk 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''要进行修改，请将控件声明从设计器文件移动到代码隐藏文件。
    '''</remarks>
    Protected WithEvents btnOk As Global.System.Web.UI.WebControls.Button

    '''<summary>
    '''lblts 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''要进行修改，请将控件声明从设计器文件移动到代码隐藏文件。
    '''</remarks>
    Protected WithEvents lblts As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Profile 属性。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''</remarks>
    Protected ReadOnly Property Profile() As Global.System.Web.Profile.DefaultProfile
        Get
            Return CType(Me.Context.Profile,Global.System.Web.Profile.DefaultProfile)
        End Get
    End Property

    '''<summary>
    '''ApplicationInstance 属性。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''</remarks>
    Protected ReadOnly Property ApplicationInstance() As Global.System.Web.HttpApplication
        Get
            Return CType(Me.Context.ApplicationInstance,Global.System.Web.HttpApplication)
        End Get
    End Property
End Class
