Imports Npgsql

Namespace Passwordstate

    Public Class SiteLocation

        ''' <summary>
        ''' The site location whose SiteID is Params(0); a missing or unknown SiteID gives no rows.
        ''' </summary>
        Public Shared Function QuerySiteLocations(ByVal Params As String()) As DataTable

            Dim SiteID As Integer
            Integer.TryParse(Params(0), SiteID)

            Dim dt As New DataTable()
            Using conn As New NpgsqlConnection(ConfigurationManager.ConnectionStrings("Database").ConnectionString)
                Dim da As New NpgsqlDataAdapter("SELECT SiteID, InTransitKey FROM SiteLocations WHERE SiteID = @SiteID", conn)
                da.SelectCommand.Parameters.AddWithValue("SiteID", SiteID)
                da.Fill(dt)
            End Using
            Return dt

        End Function

    End Class

End Namespace
