' Stand-in for the AjaxControlToolkit package, which no registry here serves.
' CalendarExtender keeps the two settings the markup gives it and renders nothing:
' dates are typed into the text box it names.
Namespace AjaxControlToolkit
    Public Class CalendarExtender
        Inherits System.Web.UI.Control

        Public Property TargetControlID As String
        Public Property Format As String

        Protected Overrides Sub Render(ByVal writer As System.Web.UI.HtmlTextWriter)
        End Sub
    End Class
End Namespace
