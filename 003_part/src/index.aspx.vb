Imports Microsoft.VisualBasic
Imports System
Imports System.Web
Imports System.Web.UI

Partial Public Class index
    Inherits System.Web.UI.Page

End Class
