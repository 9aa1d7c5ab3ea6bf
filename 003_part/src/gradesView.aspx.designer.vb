Option Strict On
Option Explicit On


Partial Public Class gradesView

    '''<summary>
    '''GridViewGrades control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents GridViewGrades As Global.System.Web.UI.WebControls.GridView

    '''<summary>
    '''Profile property.
    '''</summary>
    '''<remarks>
    '''Auto-generated property.
    '''</remarks>
    Protected ReadOnly Property Profile() As Global.System.Web.Profile.DefaultProfile
        Get
            Return CType(MyBase.Context.Profile, Global.System.Web.Profile.DefaultProfile)
        End Get
    End Property

    '''<summary>
    '''ApplicationInstance property.
    '''</summary>
    '''<remarks>
    '''Auto-generated property.
    '''</remarks>
    Protected ReadOnly Property ApplicationInstance() As Global.System.Web.HttpApplication
        Get
            Return CType(MyBase.Context.ApplicationInstance, Global.System.Web.HttpApplication)
        End Get
    End Property
End Class
