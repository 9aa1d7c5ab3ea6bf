Option Strict On
Option Explicit On


Partial Public Class paras

    '''<summary>
    '''txtschool 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''修改它请移到代码隐藏文件中。
    '''</remarks>
    Protected WithEvents txtschool As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''RequiredFieldValidator1 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''修改它请移到代码隐藏文件中。
    '''</remarks>
    Protected WithEvents RequiredFieldValidator1 As Global.System.Web.UI.WebControls.RequiredFieldValidator

    '''<summary>
    '''btnSave 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''修改它请移到代码隐藏文件中。
    '''</remarks>
    Protected WithEvents btnSave As Global.System.Web.UI.WebControls.Button

    '''<summary>
    '''btnClear 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''修改它请移到代码隐藏文件中。
    '''</remarks>
    Protected WithEvents btnClear As Global.System.Web.UI.WebControls.Button

    '''<summary>
    '''lblts 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''修改它请移到代码隐藏文件中。
    '''</remarks>
    Protected WithEvents lblts As Global.System.Web.UI.WebControls.Label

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
