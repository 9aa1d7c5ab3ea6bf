Option Strict On
Option Explicit On


Partial Public Class StudentView

    '''<summary>
    '''ScriptManager1 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''修改它请移到代码隐藏文件中。
    '''</remarks>
    Protected WithEvents ScriptManager1 As Global.System.Web.UI.ScriptManager

    '''<summary>
    '''Label1 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''修改它请移到代码隐藏文件中。
    '''</remarks>
    Protected WithEvents Label1 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''ddlspecial 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''修改它请移到代码隐藏文件中。
    '''</remarks>
    Protected WithEvents ddlspecial As Global.System.Web.UI.WebControls.DropDownList

    '''<summary>
    '''Label2 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''修改它请移到代码隐藏文件中。
    '''</remarks>
    Protected WithEvents Label2 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''ddlgrade 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''修改它请移到代码隐藏文件中。
    '''</remarks>
    Protected WithEvents ddlgrade As Global.System.Web.UI.WebControls.DropDownList

    '''<summary>
    '''UpdatePanel1 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''修改它请移到代码隐藏文件中。
    '''</remarks>
    Protected WithEvents UpdatePanel1 As Global.System.Web.UI.UpdatePanel

    '''<summary>
    '''Label3 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''修改它请移到代码隐藏文件中。
    '''</remarks>
    Protected WithEvents Label3 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''ddlclass 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''修改它请移到代码隐藏文件中。
    '''</remarks>
    Protected WithEvents ddlclass As Global.System.Web.UI.WebControls.DropDownList

    '''<summary>
    '''UpdatePanel2 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''修改它请移到代码隐藏文件中。
    '''</remarks>
    Protected WithEvents UpdatePanel2 As Global.System.Web.UI.UpdatePanel

    '''<summary>
    '''btnSearch 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''修改它请移到代码隐藏文件中。
    '''</remarks>
    Protected WithEvents btnSearch As Global.System.Web.UI.WebControls.Button

    '''<summary>
    '''GridViewUsers 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''修改它请移到代码隐藏文件中。
    '''</remarks>
    Protected WithEvents GridViewUsers As Global.System.Web.UI.WebControls.GridView

    '''<summary>
    '''Profile 属性。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''修改它请移到代码隐藏文件中。
    '''</remarks>
    Protected ReadOnly Property Profile() As Global.System.Web.Profile.DefaultProfile
        Get
            Return CType(Me.Context.Profile, Global.System.Web.Profile.DefaultProfile)
        End Get
    End Property

    '''<summary>
    '''ApplicationInstance 属性。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''修改它请移到代码隐藏文件中。
    '''</remarks>
    Protected ReadOnly Property ApplicationInstance() As Global.System.Web.HttpApplication
        Get
            Return Me.Context.ApplicationInstance
        End Get
    End Property
End Class
