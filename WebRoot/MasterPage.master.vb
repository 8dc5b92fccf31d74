Partial Class MasterPage_master
    Inherits System.Web.UI.MasterPage

End Class
