Imports System
Imports System.Data
Imports System.Data.SqlClient
Imports Telerik.Web.UI
Imports Passwordstate

Partial Class admin_sitelocations_agentinstaller
    Inherits System.Web.UI.Page


    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

        If Not Page.IsPostBack Then

            Common.QuerySessionStatus(Page.Request.Url.AbsolutePath)

            'Write out the style tag as required if they download a file as Microsoft's update now clears the "cache-headers" values required (I don't like this bit at all)
            litHead.Text = Environment.NewLine & Common.ReturnCSSStyling()

            ' Added so default value is set to the current FIPS setting for the environment
            If Session("FIPSMode") = "True" Then
                ' This must run before PopulateFields, which reads the selected value. A missing
                ' session value selects No.
                FIPMode.SelectedValue = "True"
            Else
                FIPMode.SelectedValue = "False"
            End If

            PopulateFields()

        End If

    End Sub

    Sub PopulateFields()

        Dim dt As DataTable = SiteLocation.QuerySiteLocations(New String() {CStr(Session("SiteID"))})

        If dt.Rows.Count = 0 Then
            HttpContext.Current.Session("FunctionCall") = "Page = " + Page.Request.Url.AbsolutePath + ", Method = " + System.Reflection.MethodInfo.GetCurrentMethod.Name
            ' Passing False keeps the request running rather than aborting the thread, and the
            ' command box stays empty.
            Response.Redirect("/error/recordnotfound.aspx", False)
        Else
            For Each dr As DataRow In dt.Rows
                Dim OurPath As String = Request.Url.Scheme & "://" & Request.Url.Authority & Request.ApplicationPath.TrimEnd("/"c)
                ' Each row overwrites the text, so the last row returned wins.
                MSILabel.Text = "passwordstateagent.exe /s SiteID=" + dr("SiteID").ToString() + " InTransitKey=" + dr("InTransitKey").ToString() + " URL=" + OurPath + " FIPSMode=" + FIPMode.SelectedValue
            Next
        End If

        dt.Dispose()

    End Sub

    ''' <summary>
    ''' Page_Load builds the command only on first load, so a change of FIPS choice rebuilds it
    ''' here.
    ''' </summary>
    Private Sub FIPMode_SelectedIndexChanged(sender As Object, e As EventArgs) Handles FIPMode.SelectedIndexChanged

        PopulateFields()

    End Sub

End Class
