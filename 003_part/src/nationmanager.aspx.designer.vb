Option Strict On
Option Explicit On

Partial Public Class nationManager

    '''<summary>
    '''txtNation 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''修改前请将字段声明从设计器文件移到代码文件。
    '''</remarks>
    Protected WithEvents txtNation As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''btnSave 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''修改前请将字段声明从设计器文件移到代码文件。
    '''</remarks>
    Protected WithEvents btnSave As Global.System.Web.UI.WebControls.Button

    '''<summary>
    '''RequiredFieldValidator1 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''修改前请将字段声明从设计器文件移到代码文件。
    '''</remarks>
    Protected WithEvents RequiredFieldValidator1 As Global.System.Web.UI.WebControls.RequiredFieldValidator

    '''<summary>
    '''Lblts 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''修改前请将字段声明从设计器文件移到代码文件。
    '''</remarks>
    Protected WithEvents Lblts As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''GridViewNations 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''修改前请将字段声明从设计器文件移到代码文件。
    '''</remarks>
    Protected WithEvents GridViewNations As Global.System.Web.UI.WebControls.GridView

    '''<summary>
    '''Profile 属性。
    '''</summary>
    '''<remarks>
    '''自动生成。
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
    '''</remarks>
    Protected ReadOnly Property ApplicationInstance() As Global.System.Web.HttpApplication
        Get
            Return Me.Context.ApplicationInstance
        End Get
    End Property
End Class
