''' <summary>
''' Stands in for sign-in and the site list: puts the chosen site and the environment's FIPS
''' setting into the session that the Agent Installer reads.
''' </summary>
Public Class _default
    Inherits System.Web.UI.Page

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

        Session("SiteID") = Request.QueryString("SiteID")
        Session("FIPSMode") = ConfigurationManager.AppSettings("FIPSMode")

    End Sub

End Class
