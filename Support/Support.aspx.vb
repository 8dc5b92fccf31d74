Partial Class Support_Support
    Inherits System.Web.UI.Page

End Class
