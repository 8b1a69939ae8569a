''' <summary>
''' The application's navigation: plain links to its pages, shown at the top of each page.
''' </summary>
Public Class ctr_header
    Inherits System.Web.UI.UserControl

End Class
