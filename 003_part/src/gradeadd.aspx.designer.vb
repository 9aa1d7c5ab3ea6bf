Option Strict On
Option Explicit On


Partial Public Class gradeAdd

    '''<summary>
    '''txtstudyNum 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents txtstudyNum As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''GridViewCourse 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents GridViewCourse As Global.System.Web.UI.WebControls.GridView

    '''<summary>
    '''btnsave 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents btnsave As Global.System.Web.UI.WebControls.Button

    '''<summary>
    '''lblts 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents lblts As Global.System.Web.UI.WebControls.Label
End Class
