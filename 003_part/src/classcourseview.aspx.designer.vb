Option Strict On
Option Explicit On


Partial Public Class ClassCourseView

    '''<summary>
    '''ScriptManager1 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''要进行修改，请将控件声明从设计器文件移动到代码隐藏文件。
    '''</remarks>
    Protected WithEvents ScriptManager1 As Global.System.Web.UI.ScriptManager

    '''<summary>
    '''ddlspecial 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''要进行修改，请将控件声明从设计器文件移动到代码隐藏文件。
    '''</remarks>
    Protected WithEvents ddlspecial As Global.System.Web.UI.WebControls.DropDownList

    '''<summary>
    '''ddlgrade 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''要进行修改，请将控件声明从设计器文件移动到代码隐藏文件。
    '''</remarks>
    Protected WithEvents ddlgrade As Global.System.Web.UI.WebControls.DropDownList

    '''<summary>
    '''UpdatePanel1 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''要进行修改，请将控件声明从设计器文件移动到代码隐藏文件。
    '''</remarks>
    Protected WithEvents UpdatePanel1 As Global.System.Web.UI.UpdatePanel

    '''<summary>
    '''ddlclass 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''要进行修改，请将控件声明从设计器文件移动到代码隐藏文件。
    '''</remarks>
    Protected WithEvents ddlclass As Global.System.Web.UI.WebControls.DropDownList

    '''<summary>
    '''UpdatePanel2 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''要进行修改，请将控件声明从设计器文件移动到代码隐藏文件。
    '''</remarks>
    Protected WithEvents UpdatePanel2 As Global.System.Web.UI.UpdatePanel

    '''<summary>
    '''lblts 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''要进行修改，请将控件声明从设计器文件移动到代码隐藏文件。
    '''</remarks>
    Protected WithEvents lblts As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''btnSearch 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''要进行修改，请将控件声明从设计器文件移动到代码隐藏文件。
    '''</remarks>
    Protected WithEvents btnSearch As Global.System.Web.UI.WebControls.Button

    '''<summary>
    '''GridViewCourses 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''要进行修改，请将控件声明从设计器文件移动到代码隐藏文件。
    '''</remarks>
    Protected WithEvents GridViewCourses As Global.System.Web.UI.WebControls.GridView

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
