Partial Class _Default
    Inherits System.Web.UI.Page

    Protected Sub Page_Init(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Init

        ' A Nothing setting equals empty here, so it does not redirect.
        If Global_Settings._app_path <> String.Empty Then

            Response.Redirect("Server.aspx")
        End If
    End Sub

End Class
