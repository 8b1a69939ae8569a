''' <summary>
''' The closing line shown at the bottom of each page.
''' </summary>
Public Class ctr_footer
    Inherits System.Web.UI.UserControl

End Class
